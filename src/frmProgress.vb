''' <summary>
''' Last wizard page: shows each step of the removal in the read-only log box.
''' </summary>
Public Class frmProgress

    ''' <summary>
    ''' Adds the text to the log as a new line and shows it at once.
    ''' </summary>
    Public Sub log(ByVal text As String)
        tbLog.AppendText(text & vbCrLf)
        tbLog.Refresh()
    End Sub
End Class
