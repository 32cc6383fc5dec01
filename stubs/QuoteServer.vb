' Stand-in for the quote service that clsStockQuote asks (finance.yahoo.com/d/quotes.csv), which
' no longer exists. It listens on 127.0.0.1 at the port it is given and answers the request that
' comes through the http_proxy setting with one CSV line built from quotes.csv, field by field
' in the order of the f= tags; a symbol that quotes.csv doesn't hold gets "N/A" fields.

Public Module QuoteServer

    ' Tags whose values the service sends as quoted text.
    Private ReadOnly TextTags As String() = {"s", "d1", "t1", "p2", "n"}

    Sub Main(ByVal args As String())
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Serve(listener)
    End Sub

    Public Sub Serve(ByVal listener As TcpListener)
        Do
            Using client As TcpClient = listener.AcceptTcpClient(), stream As NetworkStream = client.GetStream()
                Dim reader As New StreamReader(stream)
                Dim requestLine As String = reader.ReadLine()
                Do While reader.ReadLine() <> ""
                Loop
                Dim body As String = Answer(requestLine) & vbCrLf
                Dim reply As Byte() = Text.Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & _
                    "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf & body)
                stream.Write(reply, 0, reply.Length)
            End Using
        Loop
    End Sub

    ' GET http://finance.yahoo.com/d/quotes.csv?s=MSFT&f=sl1d1t1c1p2ohgbavn HTTP/1.1
    Private Function Answer(ByVal requestLine As String) As String
        Dim url As New Uri(requestLine.Split(" "c)(1))
        Dim symbol As String = Regex.Match(url.Query, "[?&]s=([^&]*)").Groups(1).Value
        Dim tags As MatchCollection = Regex.Matches(Regex.Match(url.Query, "[?&]f=([^&]*)").Groups(1).Value, "[a-z]\d?")
        Dim lines As String() = File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "quotes.csv"))
        Dim columns As String() = lines(0).Split(","c)
        Dim quote As String() = Nothing
        For row As Integer = 1 To lines.Length - 1
            If lines(row).Split(","c)(0).Equals(symbol, StringComparison.OrdinalIgnoreCase) Then quote = lines(row).Split(","c)
        Next
        Dim fields As New List(Of String)
        For Each tag As Match In tags
            Dim value As String = "N/A"
            If tag.Value = "s" Then
                value = symbol.ToUpperInvariant()
            ElseIf quote IsNot Nothing AndAlso Array.IndexOf(columns, tag.Value) >= 0 Then
                value = quote(Array.IndexOf(columns, tag.Value))
            End If
            If Array.IndexOf(TextTags, tag.Value) >= 0 Then value = """" & value & """"
            fields.Add(value)
        Next
        Return String.Join(",", fields)
    End Function

End Module
