' Fetches a stock quote as comma-separated text from a Yahoo Finance URL and exposes its columns
' as string properties. Setting Symbol runs Lookup, which downloads the response through OpenURL
' and the wininet calls. Lookup then splits the response into thirteen columns, strips double
' quotes and stores each column in a private field. A response with fewer than twelve commas goes
' to NA, which fills placeholders instead. The read-only properties return only what the last
' Lookup stored, so Symbol must be set first.
Imports System.Runtime.InteropServices

Namespace MainModule

Public Class clsStockQuote

    Private Const URL = "http://finance.yahoo.com/d/quotes.csv?s="
    ''' <summary>
    ''' Lookup reads the response by column position, so the field letters after f= and the array
    ''' indexes in Lookup must change together.
    ''' </summary>
    Private Const QUERY_STRING = "&f=sl1d1t1c1p2ohgbavn"

    'APIs for Internet access
    Private Const INTERNET_OPEN_TYPE_PRECONFIG As Short = 0   ' use registry configuration
    Private Const INTERNET_OPEN_TYPE_DIRECT As Short = 1   ' direct to net
    Private Const INTERNET_OPEN_TYPE_PROXY As Short = 3   ' via named proxy
    Private Const scUserAgent = "" ' Name used when accessing web site
    ''' <summary>
    ''' Passed to InternetOpenUrl so that wininet fetches the data from the server instead of
    ''' returning a cached copy, and each lookup gets a current quote.
    ''' </summary>
    Private Const INTERNET_FLAG_RELOAD = &H80000000

    Private Declare Ansi Function InternetOpen Lib "wininet.dll" Alias "InternetOpenA" _
        (ByVal sAgent As String, ByVal lAccessType As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal sProxyName As String, _
         <MarshalAs(UnmanagedType.LPStr)> ByVal sProxyBypass As String, ByVal lFlags As Integer) As Integer

    '//Syntax://
    'InternetOpenUrl( HINternet, sUrl, 'sHeaders,'lHeadersLength,'lFlags, lContext )
    Private Declare Ansi Function InternetOpenUrl Lib "wininet.dll" _
       Alias "InternetOpenUrlA" (ByVal hOpen As Integer, _
                                 ByVal sURL As String, _
                                 <MarshalAs(UnmanagedType.LPStr)> ByVal sHeaders As String, _
                                 ByVal lLength As Integer, _
                                 ByVal lFlags As Integer, _
                                 ByVal lContext As Integer) As Integer

    '//Syntax://
    'InternetReadFile( hFile, 'sBuffer, lNumBytesToRead,'lNumberOfBytesRead )
    Private Declare Ansi Function InternetReadFile Lib "wininet.dll" (ByVal hFile As Integer, _
                                     ByVal sBuffer As String, _
                                   ByVal lNumBytesToRead As Integer, _
                                   ByRef lNumberOfBytesRead As Integer) As Short

    Private Declare Ansi Function InternetCloseHandle Lib "wininet.dll" (ByVal hInet As Integer) As Integer


    'Private members - place to *store* variable values
    Private psSymbol As String
    Private psQuote As String
    Private psLastTradeDate As String
    Private psLastTradeTime As String
    Private psChange As String
    Private psPercentageChange As String
    Private psOpen As String
    Private psHigh As String
    Private psLow As String
    Private psBid As String
    Private psAsk As String
    Private psVolume As String
    Private psCompany As String

    Public Property Symbol() As String
        Get
            Symbol = psSymbol
        End Get

        Set(ByVal Value As String)
            psSymbol = Value
            ' Each assignment runs a blocking network request. A successful Lookup then replaces
            ' psSymbol with the symbol column returned by the server.
            Lookup()
        End Set
    End Property

    Public ReadOnly Property Quote() As String
        Get
            Quote = psQuote
        End Get
    End Property

    Public ReadOnly Property LastTradeDate() As String
        Get
            LastTradeDate = psLastTradeDate
        End Get
    End Property

    Public ReadOnly Property LastTradeTime() As String
        Get
            LastTradeTime = psLastTradeTime
        End Get
    End Property

    'read-write property
    Public Property Change() As String
        Get
            Change = psChange
        End Get

        Set(ByVal Value As String)
            psChange = Value
        End Set
    End Property

    Public ReadOnly Property Opening() As String
        Get
            Opening = psOpen
        End Get
    End Property

    Public ReadOnly Property DayHigh() As String
        Get
            DayHigh = psHigh
        End Get
    End Property

    Public ReadOnly Property DayLow() As String
        Get
            DayLow = psLow
        End Get
    End Property

    Public ReadOnly Property Bid() As String
        Get
            Bid = psBid
        End Get
    End Property

    Public ReadOnly Property Ask() As String
        Get
            Ask = psAsk
        End Get
    End Property

    Public ReadOnly Property Volume() As String
        Get
            Volume = psVolume
        End Get
    End Property

    Public ReadOnly Property PercentageChange() As String
        Get
            PercentageChange = psPercentageChange
        End Get
    End Property

    Public ReadOnly Property Company() As String
        Get
            Company = psCompany
        End Get
    End Property

    Private Sub Lookup()
        Dim sStockQuote As String, sStockArray() As String

        'get stock quote from Web site
        sStockQuote = OpenURL(URL & psSymbol & QUERY_STRING)

        ' Thirteen columns need at least twelve separators. An empty or error response has fewer
        ' and falls back to placeholders.
        If NumberofOccurrences(sStockQuote, ",") < 12 Then
            Call NA()
        Else
            ' The limit of 13 leaves every comma after the twelfth inside element 12, so a company
            ' name that contains commas stays in one piece.
            sStockArray = Split(sStockQuote, ",", 13)

            ' Get yahoo option companies sometimes have a crlf so trim it
            psSymbol = StripQuote(sStockArray(0))
            psQuote = StripQuote(sStockArray(1))
            psLastTradeDate = StripQuote(sStockArray(2))
            psLastTradeTime = StripQuote(sStockArray(3))
            psChange = StripQuote(sStockArray(4))
            psPercentageChange = StripQuote(sStockArray(5))
            psOpen = StripQuote(sStockArray(6))
            psHigh = StripQuote(sStockArray(7))
            psLow = StripQuote(sStockArray(8))
            psBid = StripQuote(sStockArray(9))
            psAsk = StripQuote(sStockArray(10))
            ' The test runs on the unstripped text, so a quoted volume counts as non-numeric and
            ' is stored as is. A plain 1234567 is formatted with no decimals and grouped digits,
            ' giving 1,234,567 under comma grouping.
            If IsNumeric(sStockArray(11)) Then
                psVolume = FormatNumber(StripQuote(sStockArray(11)), 0, , , -1)
            Else
                psVolume = StripQuote(sStockArray(11))
            End If
            psCompany = StripQuote(sStockArray(12)).TrimEnd
            ' Element 12 holds everything after the twelfth comma, so CR or LF characters anywhere
            ' inside it are removed here, not only those at its end.
            psCompany = Replace(psCompany, vbLf, "")
            psCompany = Replace(psCompany, vbCr, "")
            If psCompany = vbNullString Then psCompany = "Company not provided"
        End If
    End Sub

    Private Function OpenURL(ByVal sURL As String) As String
        Dim iNumRead As Integer, hOpen As Integer, hUrl As Integer
        Dim bDoLoop As Boolean, bRet As Boolean, sReadBuff As String = Space(2048)

        OpenURL = ""          'initialize

        hOpen = InternetOpen(scUserAgent, INTERNET_OPEN_TYPE_PRECONFIG, vbNullString, vbNullString, 0)

        hUrl = InternetOpenUrl(hOpen, sURL, vbNullString, 0, INTERNET_FLAG_RELOAD, 0)


        bDoLoop = True
        Do While bDoLoop
            ' The buffer is refilled with 2048 spaces before each read because the native call
            ' writes into it. Left then keeps only the iNumRead characters that the call filled.
            sReadBuff = Space$(2048)
            bRet = InternetReadFile(hUrl, sReadBuff, Len(sReadBuff), iNumRead)
            OpenURL = OpenURL & Left(sReadBuff, iNumRead)
            ' A read of zero bytes marks the end of the response and is the only way out of this
            ' loop.
            If iNumRead = 0 Then bDoLoop = False
        Loop

        ' The URL handle is closed before the session handle it was opened from. A zero handle
        ' means that open failed, and it is skipped.
        If hUrl <> 0 Then InternetCloseHandle(hUrl)
        If hOpen <> 0 Then InternetCloseHandle(hOpen)

    End Function

    ''' <summary>
    ''' Sets placeholders for the quote fields only. psSymbol and psCompany keep whatever they held
    ''' before, so Company can still show an earlier lookup's result.
    ''' </summary>
    Private Sub NA()
        psQuote = "0.00"
        psLastTradeDate = "N/A"
        psLastTradeTime = "N/A"
        psChange = "N/A"
        psOpen = "N/A"
        psHigh = "N/A"
        psLow = "N/A"
        psBid = "N/A"
        psAsk = "N/A"
        psVolume = "N/A"
        psPercentageChange = "N/A"
    End Sub

    'This Function Finds number of occurrences - expanded from MSKB
    Private Function NumberofOccurrences(ByVal StringToSearch As String, _
                             ByVal StringToFind As String) As Integer
        Dim iCnt As Integer

        ' Split yields one more piece than there are separators, so UBound equals the count:
        ' "a,b,c" gives three pieces and UBound 2. An empty search string leaves the count at 0.
        If Len(StringToFind) Then iCnt = UBound(Split(StringToSearch, StringToFind))

        NumberofOccurrences = iCnt
    End Function

    Private Function StripQuote(ByVal sIN As String) As String
        ' Removes every double quote character, so a CSV field such as "ABC" with its surrounding
        ' quotes becomes ABC.
        StripQuote = Replace(sIN, """", "")
    End Function

End Class

End Namespace
