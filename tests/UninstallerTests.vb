<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the wizard, WMIsample and shares on a WMI store of the stand-in in stubs/ made for each
''' test, with a program folder in it.
''' </summary>
Public Class UninstallerTests
    Implements IDisposable
    ''' <summary>
    ''' Each test gets a store under a random temp name, and the program folder sits inside it, so
    ''' Dispose removes both at once.
    ''' </summary>
    ReadOnly store As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ReadOnly folder As String = Path.Combine(store, "program")

    Shared Sub New()
        ' The static constructor puts the stubs folder on PATH ahead of the rest, so a net command
        ' started by shares finds the net stub, not a real net.exe.
        Dim stubs As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs"))
        Environment.SetEnvironmentVariable("PATH", stubs & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    Sub New()
        Directory.CreateDirectory(Path.Combine(folder, "data"))
        File.WriteAllText(Path.Combine(folder, "data", "prices.txt"), "1")
        ' WMI_STORE is process-wide, which is why test parallelization is switched off for the
        ' assembly; a file in a subfolder makes the wizard's delete need its recursive flag.
        Environment.SetEnvironmentVariable("WMI_STORE", store)
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(store, True)
    End Sub

    ''' <summary>Writes one class of a WMI namespace into the store, one row for each instance.</summary>
    Private Sub writeClass(ByVal namespaceFile As String, ByVal className As String, ByVal columns() As String, ByVal ParamArray rows()() As Object)
        Dim ds As New DataSet("WMI")
        Dim table As DataTable = ds.Tables.Add(className)
        For i As Integer = 0 To columns.Length - 1
            ' Each column's type comes from the first row, so rows must not be empty, and every
            ' row must give values of those same types.
            table.Columns.Add(columns(i), rows(0)(i).GetType())
        Next
        For Each row As Object() In rows
            table.Rows.Add(row)
        Next
        ' The file is written with its schema, the same form that the stub's Save writes, and any
        ' file of that namespace already in the store is replaced.
        ds.WriteXml(Path.Combine(store, namespaceFile), XmlWriteMode.WriteSchema)
    End Sub

    <Fact>
    Public Sub WelcomePageShowsBothPictures()
        Dim page As New WelcomeScreen
        Assert.Equal(New Drawing.Size(214, 43), page.PictureBox2.Image.Size)
        Assert.Equal(New Drawing.Size(213, 116), page.PictureBox1.Image.Size)
    End Sub

    <Fact>
    Public Sub WizardRemovesTheSharedProgramFolder()
        ' Zero is the ReturnValue of a share that was created.
        Assert.Equal(0, shares.addShare(".", "program", folder, "program folder", Nothing, Nothing))
        Dim wizard As New frmMain
        wizard.Show()
        ' The folder is set only after Show, because Show raises Load, which replaces info with a
        ' new installInfo.
        wizard.info.installFolder = folder
        Assert.True(wizard.pnlPage.Controls.Contains(wizard.welcome))
        wizard.btnNext.PerformClick()
        Assert.Contains(folder, wizard.summary.tbSummary.Text)
        wizard.btnBack.PerformClick()
        Assert.True(wizard.pnlPage.Controls.Contains(wizard.welcome))
        ' The first Next goes from welcome to summary again; the second shows the progress page
        ' and runs the whole removal before it returns.
        wizard.btnNext.PerformClick()
        wizard.btnNext.PerformClick()

        Dim log As String = wizard.progress.tbLog.Text
        Assert.False(Directory.Exists(folder))
        Assert.Empty(shares.GetSharedFolders())
        ' The store has no SQL Server namespace file, so the stub's Load throws InvalidNamespace;
        ' the test expects WMIsample to log this itself, since installSQL is left at its default.
        Assert.Contains("Error WMIsample: " & &H8004100E & ", InvalidNamespace", log)
        Assert.Contains("SQL Server Express instance found: False", log)
        ' The InvalidNamespace error never reaches installErrors, so the removal still finishes
        ' without errors.
        Assert.EndsWith("The removal has finished." & vbCrLf, log)
        Assert.False(wizard.btnBack.Enabled)
        Assert.Equal("Finish", wizard.btnNext.Text)
        wizard.btnNext.PerformClick()
        Assert.True(wizard.IsDisposed)
    End Sub

    <Fact>
    Public Sub RemovalGoesOnWhenUnsharingFails()
        shares.addShare(".", "program", folder, "program folder", Nothing, Nothing)
        ' A read-only namespace file makes the stub's Save answer 2 (access denied), so unsharing
        ' fails while deleting the folder still works.
        File.SetAttributes(Path.Combine(store, "root.cimv2.xml"), FileAttributes.ReadOnly)
        Dim wizard As New frmMain
        wizard.Show()
        wizard.info.installFolder = folder
        wizard.info.installSQL = False
        wizard.btnNext.PerformClick()
        wizard.btnNext.PerformClick()

        Assert.False(Directory.Exists(folder))
        Assert.Equal("Unable to unshare directory. Access denied" & vbCrLf, wizard.info.installErrors)
        Assert.Contains("Error: Unable to unshare directory. Access denied", wizard.progress.tbLog.Text)
        Assert.DoesNotContain("SQL Server", wizard.progress.tbLog.Text)
        ' installErrors already ends with a line break and log adds another, so the log ends with
        ' two.
        Assert.EndsWith("with errors:" & vbCrLf & wizard.info.installErrors & vbCrLf, wizard.progress.tbLog.Text)
        wizard.Close()
    End Sub

    <Theory>
    <InlineData(1, True)>
    <InlineData(0, False)>
    Public Sub ExpressInstanceNeedsServicePackOne(ByVal spLevel As Integer, ByVal expected As Boolean)
        ' Only MSSQL$STOCKWIZARD rows vary with spLevel; the MSSQL$OTHER row at level 3 must not
        ' make the result true when spLevel is 0.
        writeClass("root.microsoft.sqlserver.computermanagement.xml", "SqlServiceAdvancedProperty",
                   {"ServiceName", "SQLServiceType", "PropertyName", "PropertyStrValue", "PropertyNumValue"},
                   New Object() {"MSSQL$STOCKWIZARD", 1, "SKUNAME", "Express Edition (64-bit)", 0},
                   New Object() {"MSSQL$STOCKWIZARD", 1, "SPLEVEL", "", spLevel},
                   New Object() {"MSSQL$OTHER", 1, "SPLEVEL", "", 3})
        Assert.Equal(expected, WMIsample.isExpressInstalled(New frmProgress))
    End Sub

    <Fact>
    Public Sub SharedFoldersAreTheDiskSharesOnly()
        ' The printer share has Type 1 (print queue), not 0 (disk), so it must be left out; the
        ' values are Long to match the columns that the stub's Create makes.
        writeClass("root.cimv2.xml", "Win32_Share", {"Name", "Path", "Type", "Description", "Caption", "MaximumAllowed"},
                   New Object() {"printer", "printer1", 1L, "", "", 10L})
        Assert.Equal(0, shares.addShare(".", "program", folder, "program folder", Nothing, Nothing))
        Assert.Equal(New Object() {folder}, shares.GetSharedFolders())
    End Sub

    <Fact>
    Public Sub UnsharingMatchesARelativePath()
        shares.addShare(".", "program", folder, "program folder", Nothing, Nothing)
        Dim before As String = Environment.CurrentDirectory
        ' With the current directory at the store, the relative path "program" resolves to the
        ' shared folder.
        Environment.CurrentDirectory = store
        Try
            Assert.True(shares.RemoveSharingFromAFolder("program"))
            Assert.Empty(shares.GetSharedFolders())
            ' The test expects true even when nothing is left to unshare.
            Assert.True(shares.RemoveSharingFromAFolder("program"))
        Finally
            Environment.CurrentDirectory = before
        End Try
    End Sub

    <Fact>
    Public Sub CreateAndShareDirectoryMakesAndSharesTheFolder()
        Dim newFolder As String = Path.Combine(store, "shared")
        ' The trailing backslash and the quotes in the remark test that the listed path comes back
        ' without the separator.
        shares.CreateAndShareDirectory(newFolder & "\", "shared", "new ""folder""")
        Assert.True(Directory.Exists(newFolder))
        waitForShare("shared")
        Assert.Equal(New Object() {newFolder}, shares.GetSharedFolders())
        shares.CreateAndShareDirectory(newFolder, "again", "the same folder")
        ' Sharing the folder again is expected to drop the old share at once; net makes the new
        ' one later, so the list is empty until waitForShare sees it.
        Assert.Empty(shares.GetSharedFolders())
        waitForShare("again")
        Assert.Equal(New Object() {newFolder}, shares.GetSharedFolders())
    End Sub

    ''' <summary>Waits up to 20 s for net.exe, which CreateAndShareDirectory leaves running, to make the share.</summary>
    Private Sub waitForShare(ByVal name As String)
        Dim waited As Integer = 0
        ' The loop polls every 200 ms and stops after 20000 ms without failing, so a share that
        ' never appears is reported by the next assert.
        While Not New System.Management.ManagementObjectSearcher("select * from Win32_Share").Get().Cast(Of Object)().Any(Function(share) share("Name") = name) AndAlso waited < 20000
            Threading.Thread.Sleep(200)
            waited += 200
        End While
    End Sub
End Class
