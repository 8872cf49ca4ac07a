''' <summary>
''' The wizard: shows one page at a time in pnlPage (welcome, summary, progress) and, on the
''' progress page, removes what installInfo says is installed.
''' </summary>
Public Class frmMain
    Friend info As installInfo
    Friend ReadOnly welcome As New WelcomeScreen
    Friend ReadOnly summary As New frmSummary
    Friend ReadOnly progress As New frmProgress

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        info = New installInfo
        showPage(welcome)
    End Sub

    Private Sub showPage(ByVal page As UserControl)
        pnlPage.Controls.Clear()
        pnlPage.Controls.Add(page)
        btnBack.Enabled = page Is summary
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        showPage(welcome)
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        If pnlPage.Controls.Contains(welcome) Then
            showPage(summary)
            summary.tbSummary.Text = "Program folder: " & info.installFolder & vbCrLf & _
                "Look for the SQL Server Express instance: " & If(info.installSQL, "Yes", "No")
        ElseIf pnlPage.Controls.Contains(summary) Then
            showPage(progress)
            removeProgram()
            btnNext.Text = "Finish"
        Else
            Close()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    ''' <summary>
    ''' Unshares and deletes the program folder, then looks for the SQL Server Express instance.
    ''' Each step is logged; an error is logged, kept in installErrors, and the removal goes on.
    ''' </summary>
    Private Sub removeProgram()
        progress.log("Removing the share of " & info.installFolder)
        Try
            shares.RemoveSharingFromAFolder(info.installFolder)
        Catch ex As ApplicationException
            logError(ex)
        End Try
        If System.IO.Directory.Exists(info.installFolder) Then
            progress.log("Deleting " & info.installFolder)
            Try
                System.IO.Directory.Delete(info.installFolder, True)
            Catch ex As Exception
                logError(ex)
            End Try
        End If
        If info.installSQL Then
            progress.log("SQL Server Express instance found: " & WMIsample.isExpressInstalled(progress))
        End If
        If info.installErrors = "" Then
            progress.log("The removal has finished.")
        Else
            progress.log("The removal has finished with errors:" & vbCrLf & info.installErrors)
        End If
    End Sub

    Private Sub logError(ByVal ex As Exception)
        progress.log("Error: " & ex.Message)
        info.installErrors &= ex.Message & vbCrLf
    End Sub
End Class
