''' <summary>
''' Keeps one set of install settings. Each property reads and writes its own backing field with no
''' checks, so any value a caller sets is kept as given. The constructor fills in the defaults.
''' </summary>
Public Class installInfo
    Dim m_installType As Byte = 0
    Dim m_installFolder As String = Nothing
    Dim m_installErrors As String = ""
    Dim m_serverPath As String = Nothing
    Dim m_installSQL As Boolean = True
    Dim m_copyDatabaseFiles As Boolean = False
    ''' <summary>
    ''' Starts at -2, and the constructor leaves it alone, so it stays -2 until licId is set.
    ''' </summary>
    Dim m_licId As Long = -2
    Public Property licId() As Long
        Get
            Return m_licId
        End Get
        Set(ByVal value As Long)
            m_licId = value
        End Set
    End Property
    Public Property installSQL() As Boolean
        Get
            Return m_installSQL
        End Get
        Set(ByVal value As Boolean)
            m_installSQL = value
        End Set
    End Property
    Public Property copyDatabaseFiles() As Boolean
        Get
            Return m_copyDatabaseFiles
        End Get
        Set(ByVal value As Boolean)
            m_copyDatabaseFiles = value
        End Set
    End Property

    Public Property installType() As Byte
        Get
            Return m_installType
        End Get
        Set(ByVal value As Byte)
            m_installType = value
        End Set
    End Property
    Public Property installFolder() As String
        Get
            Return m_installFolder
        End Get
        Set(ByVal value As String)
            m_installFolder = value
        End Set
    End Property
    Public Property installErrors() As String
        Get
            Return m_installErrors
        End Get
        Set(ByVal value As String)
            m_installErrors = value
        End Set
    End Property
    Public Property serverPath() As String
        Get
            Return m_serverPath
        End Get
        Set(ByVal value As String)
            m_serverPath = value
        End Set
    End Property
    ''' <summary>
    ''' Type 0, empty errors and installSQL True repeat what the field initializers already set.
    ''' Only installFolder and serverPath get new values here. copyDatabaseFiles stays False.
    ''' </summary>
    Sub New()
        installType = 0
        ' Joins the local machine's Program Files path with a fixed subfolder by string
        ' concatenation, so the default differs between machines.
        installFolder = My.Computer.FileSystem.SpecialDirectories.ProgramFiles & "\Veltevia\StockWizard"
        serverPath = "\\server\sw"
        installErrors = ""
        installSQL = True
    End Sub
End Class
