' Reads a ticker symbol from txtSymbol, assigns it to a clsStockQuote, and copies that object's
' string properties into the form's text boxes. The change fields are coloured by the sign of
' Change, and the exit button ends the program.
Option Strict On
Option Explicit On

Namespace StockQuote
Friend Class Form1

    Private Sub cmdGetQuote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetQuote.Click

        Dim objStockQuote As New clsStockQuote

        ' Selecting the symbol first leaves it highlighted, so the user can type the next symbol
        ' straight over it.
        txtSymbol.SelectAll()

        If txtSymbol.Text = "" Then Return

        objStockQuote.Symbol = txtSymbol.Text

        ' "N/A" in Change is read as an unknown symbol; returning here also keeps CDbl below from
        ' parsing that text.
        If objStockQuote.Change = "N/A" Then
            MsgBox("Not a valid symbol", MsgBoxStyle.Critical, "Symbol Not Found")
            Return
        End If

        With Me

            .txtPrice.Text = objStockQuote.Quote
            .txtLastTrade.Text = objStockQuote.LastTradeDate _
                       & " " & objStockQuote.LastTradeTime
            .txtChange.Text = objStockQuote.Change
            .txtPercentChange.Text = objStockQuote.PercentageChange
            .txtBid.Text = objStockQuote.Bid
            .txtAsk.Text = objStockQuote.Ask
            .txtOpening.Text = objStockQuote.Opening
            .txtHigh.Text = objStockQuote.DayHigh
            .txtLow.Text = objStockQuote.DayLow
            .txtVolume.Text = objStockQuote.Volume
            .txtCompany.Text = objStockQuote.Company

            ' Change is parsed twice with CDbl: "1.25" gives green, "-0.40" red, and "0.00" black.
            If CDbl(objStockQuote.Change) > 0.0 Then
                .txtChange.ForeColor = Color.Green
                .txtPercentChange.ForeColor = Color.Green
            ElseIf CDbl(objStockQuote.Change) < 0.0 Then
                .txtChange.ForeColor = Color.Red
                .txtPercentChange.ForeColor = Color.Red
            Else
                .txtChange.ForeColor = Color.Black
                .txtPercentChange.ForeColor = Color.Black
            End If

        End With

        objStockQuote = Nothing

        txtSymbol.Focus()

    End Sub


    ''' <summary>
    ''' End stops the whole application at once, not just this form.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        End
    End Sub

End Class
End Namespace
