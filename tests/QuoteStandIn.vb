' Proxy settings for the tests: the quote stand-in, started once in this process on a free
' loopback port, and a loopback port where nothing listens.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module QuoteStandIn

    Public ReadOnly Property Running As String = Start()

    Public ReadOnly Property Unreachable As String
        Get
            Dim listener As New TcpListener(IPAddress.Loopback, 0)
            listener.Start()
            listener.Stop()
            Return "http://127.0.0.1:" & CType(listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Private Function Start() As String
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim server As New Threading.Thread(Sub() QuoteServer.Serve(listener)) With {.IsBackground = True}
        server.Start()
        Return "http://127.0.0.1:" & CType(listener.LocalEndpoint, IPEndPoint).Port
    End Function

End Module
