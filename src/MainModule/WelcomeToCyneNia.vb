' Closes itself on the first WelcomeTimer tick, ending its display.
Namespace MainModule
Public Class WelcomeToCyneNia

    Private Sub WelcomeTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WelcomeTimer.Tick
        Me.Close()
    End Sub
End Class
End Namespace
