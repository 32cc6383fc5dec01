' Shows WelcomeToCyneNia modally, then StockInfo, then the same WelcomeToCyneNia instance once
' more.
Namespace MainModule
Module MainModule

    Sub Main()
        Dim frmWelcome As New WelcomeToCyneNia()
        Dim frmStockInfo As New StockInfo()

        frmWelcome.ShowDialog()
        frmStockInfo.ShowDialog()
        frmWelcome.ShowDialog()

    End Sub

End Module
End Namespace
