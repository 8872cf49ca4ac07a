''' <summary>
''' Its Load handler is empty, so loading runs no added code.
''' </summary>
Public Class WelcomeScreen

    Private Sub WelcomeScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
