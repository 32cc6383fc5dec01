Public Class QuoteTests

    Private Shared Function Lookup(ByVal proxy As String, ByVal symbol As String) As clsStockQuote
        Environment.SetEnvironmentVariable("http_proxy", proxy)
        Dim quote As New clsStockQuote
        quote.Symbol = symbol
        Return quote
    End Function

    <Fact>
    Public Sub HeldSymbolFillsEveryProperty()
        Dim quote As clsStockQuote = Lookup(QuoteStandIn.Running, "msft")
        Assert.Equal({"MSFT", "415.20", "12/11/2026", "4:00pm", "+3.10", "+0.75%", "412.50", "416.00", "411.80", "415.10", "415.30", "21,350,400", "Microsoft Corporation"},
                     {quote.Symbol, quote.Quote, quote.LastTradeDate, quote.LastTradeTime, quote.Change, quote.PercentageChange, quote.Opening, quote.DayHigh, quote.DayLow, quote.Bid, quote.Ask, quote.Volume, quote.Company})
    End Sub

    <Fact>
    Public Sub UnknownSymbolAndUnreachableServerGivePlaceholders()
        Dim unknown As clsStockQuote = Lookup(QuoteStandIn.Running, "XYZ")
        Assert.Equal({"N/A", "N/A", "N/A"}, {unknown.Change, unknown.LastTradeDate, unknown.Volume})
        Dim unreachable As clsStockQuote = Lookup(QuoteStandIn.Unreachable, "MSFT")
        Assert.Equal({"0.00", "N/A", "N/A", "N/A"}, {unreachable.Quote, unreachable.Change, unreachable.LastTradeDate, unreachable.Volume})
    End Sub

    <Fact>
    Public Sub GetQuoteFillsTheScreenColoursTheChangeAndIgnoresAnEmptySymbol()
        Environment.SetEnvironmentVariable("http_proxy", QuoteStandIn.Running)
        Using screen As New Form1
            screen.Show()
            screen.txtSymbol.Text = "MSFT"
            screen.cmdGetQuote.PerformClick()
            Assert.Equal({"415.20", "12/11/2026 4:00pm", "21,350,400", "Microsoft Corporation"},
                         {screen.txtPrice.Text, screen.txtLastTrade.Text, screen.txtVolume.Text, screen.txtCompany.Text})
            Assert.Equal(Color.Green, screen.txtChange.ForeColor)
            screen.txtSymbol.Text = "IBM"
            screen.cmdGetQuote.PerformClick()
            Assert.Equal("-2.35", screen.txtChange.Text)
            Assert.Equal(Color.Red, screen.txtPercentChange.ForeColor)
            screen.txtSymbol.Text = "KO"
            screen.cmdGetQuote.PerformClick()
            Assert.Equal(Color.Black, screen.txtChange.ForeColor)
            screen.txtSymbol.Text = ""
            screen.cmdGetQuote.PerformClick()
            Assert.Equal("62.15", screen.txtPrice.Text)
        End Using
    End Sub

End Class
