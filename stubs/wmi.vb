' Stand-in for the WMI classes of System.Management that WMIsample and shares call, for machines
' without Windows. Its store is the folder that the environment variable WMI_STORE names (else
' wmistore beside this assembly): one DataSet XML file for each WMI namespace, one table for each
' class, one row for each instance. A server other than this machine has a subfolder of its own.

Public Enum ManagementStatus
    NotFound = &H80041002
    InvalidNamespace = &H8004100E
    InvalidQuery = &H80041017
End Enum

Public Class ManagementException
    Inherits Exception
    Public ReadOnly ErrorCode As ManagementStatus

    Sub New(ByVal status As ManagementStatus)
        MyBase.New(status.ToString())
        ErrorCode = status
    End Sub
End Class

Public Class ManagementPath
    Public Server As String = "."
    Public NamespacePath As String = "root\CIMV2"
    Public RelativePath As String
End Class

Public Class ConnectionOptions
    Public Username, Password, Authority As String
End Class

Public Class ManagementScope
    Public ReadOnly Path As ManagementPath

    Sub New(ByVal path As ManagementPath, ByVal options As ConnectionOptions)
        ' The options are ignored, so no user name or password is ever checked, unlike WMI, which
        ' uses them to connect.
        Me.Path = path
    End Sub
End Class

Friend Module Store
    ''' <summary>The store file of a namespace on a server.</summary>
    Function FileOf(ByVal server As String, ByVal namespacePath As String) As String
        Dim folder As String = Environment.GetEnvironmentVariable("WMI_STORE")
        If String.IsNullOrEmpty(folder) Then folder = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Store).Assembly.Location), "wmistore")
        If Not (server = "" OrElse server = "." OrElse LCase(server) = "localhost" OrElse LCase(server) = LCase(Environment.MachineName)) Then
            folder = IO.Path.Combine(folder, server)
        End If
        Return IO.Path.Combine(folder, LCase(namespacePath.Replace("\", ".")) & ".xml")
    End Function

    ''' <summary>Reads a namespace; root\CIMV2 of this machine always exists, empty at first.</summary>
    Function Load(ByVal file As String) As DataSet
        Dim ds As New DataSet("WMI")
        If IO.File.Exists(file) Then
            ds.ReadXml(file)
        ElseIf file <> FileOf(".", "root\CIMV2") Then
            Throw New ManagementException(ManagementStatus.InvalidNamespace)
        End If
        Return ds
    End Function

    ''' <summary>The out-parameters of a method that answers returnValue.</summary>
    Function Answer(ByVal returnValue As Integer) As ManagementBaseObject
        Dim result As New ManagementBaseObject
        result("ReturnValue") = returnValue
        Return result
    End Function

    ''' <summary>
    ''' Writes a namespace back, through a file of its own that then takes the store file's place so
    ''' that no reader sees it half written, and gives the ReturnValue: 0, or 2 (access denied).
    ''' </summary>
    Function Save(ByVal ds As DataSet, ByVal file As String) As ManagementBaseObject
        If IO.File.Exists(file) AndAlso New IO.FileInfo(file).IsReadOnly Then Return Answer(2)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(file))
        ds.WriteXml(file & ".new", XmlWriteMode.WriteSchema)
        If IO.File.Exists(file) Then IO.File.Replace(file & ".new", file, Nothing) Else IO.File.Move(file & ".new", file)
        Return Answer(0)
    End Function
End Module

Public Class PropertyData
    Public Value As Object
End Class

Public Class ManagementBaseObject
    Friend ReadOnly values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

    Default Public Property Item(ByVal propertyName As String) As Object
        Get
            If Not values.ContainsKey(propertyName) Then Throw New ManagementException(ManagementStatus.NotFound)
            Return values(propertyName)
        End Get
        Set(ByVal value As Object)
            values(propertyName) = value
        End Set
    End Property

    Public ReadOnly Property Properties(ByVal propertyName As String) As PropertyData
        Get
            Return New PropertyData With {.Value = Me(propertyName)}
        End Get
    End Property
End Class

Public Class ManagementObject
    Inherits ManagementBaseObject
    Protected file, className As String

    Friend Sub New(ByVal file As String, ByVal className As String)
        Me.file = file
        Me.className = className
    End Sub

    ''' <summary>Only "delete" (of a Win32_Share) is served: it removes the instance's row.</summary>
    Public Overridable Function InvokeMethod(ByVal methodName As String, ByVal inParameters As ManagementBaseObject, ByVal options As Object) As ManagementBaseObject
        ' Any method but delete throws NotSupportedException here, while WMI runs every method
        ' that the instance's class defines.
        If LCase(methodName) <> "delete" Then Throw New NotSupportedException(methodName)
        Dim ds As DataSet = Load(file)
        For Each row As DataRow In ds.Tables(className).Select()
            If LCase(row("Name")) = LCase(Me("Name")) Then row.Delete()
        Next
        Return Save(ds, file)
    End Function
End Class

Public Class ManagementClass
    Inherits ManagementObject
    Shared ReadOnly shareColumns() As String = {"Name", "Path", "Type", "Description", "Caption", "MaximumAllowed"}

    Sub New(ByVal path As String)
        MyBase.New(FileOf(".", "root\CIMV2"), path)
    End Sub

    Sub New(ByVal scope As ManagementScope, ByVal path As ManagementPath, ByVal options As Object)
        MyBase.New(FileOf(scope.Path.Server, scope.Path.NamespacePath), path.RelativePath)
    End Sub

    ''' <summary>
    ''' The method name is ignored and Win32_Share's Create parameters are always returned, unlike
    ''' WMI, which gives the named method's own parameters.
    ''' </summary>
    Public Function GetMethodParameters(ByVal methodName As String) As ManagementBaseObject
        Dim inParameters As New ManagementBaseObject
        For Each name As String In {"Access", "Description", "MaximumAllowed", "Name", "Password", "Path", "Type"}
            inParameters(name) = Nothing
        Next
        Return inParameters
    End Function

    ''' <summary>Only Win32_Share's "Create" is served: 0, 22 (duplicate share) or 2 (access denied).</summary>
    Public Overrides Function InvokeMethod(ByVal methodName As String, ByVal inParameters As ManagementBaseObject, ByVal options As Object) As ManagementBaseObject
        If LCase(methodName) <> "create" OrElse LCase(className) <> "win32_share" Then Throw New NotSupportedException(methodName)
        Dim ds As DataSet = Load(file)
        Dim table As DataTable = ds.Tables(className)
        If table Is Nothing Then
            table = ds.Tables.Add("Win32_Share")
            For Each name As String In shareColumns
                table.Columns.Add(name, If(name = "Type" OrElse name = "MaximumAllowed", GetType(Long), GetType(String)))
            Next
        End If
        For Each row As DataRow In table.Select()
            If LCase(row("Name")) = LCase(inParameters("Name")) Then Return Answer(22)
        Next
        ' The path is not checked, so a share of a missing folder is stored and answers 0, where
        ' WMI answers 24 (unknown device or directory).
        Dim share As DataRow = table.NewRow()
        For Each name As String In shareColumns
            share(name) = If(inParameters(If(name = "Caption", "Description", name)), DBNull.Value)
        Next
        table.Rows.Add(share)
        Return Save(ds, file)
    End Function
End Class

Public Class ManagementObjectCollection
    Implements IEnumerable
    Friend ReadOnly items As New List(Of ManagementObject)

    Public ReadOnly Property Count() As Integer
        Get
            Return items.Count
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return items.GetEnumerator()
    End Function
End Class

Public Class ManagementObjectSearcher
    Private ReadOnly file, query As String

    Sub New(ByVal queryString As String)
        Me.New("root\CIMV2", queryString)
    End Sub

    Sub New(ByVal scope As String, ByVal queryString As String)
        ' The scope always names a namespace on this machine, so a scope that names another server
        ' is not handled as WMI handles it.
        file = FileOf(".", scope)
        query = queryString
    End Sub

    ''' <summary>Runs "select * from CLASS [where ...]"; the where clause goes to DataTable.Select.</summary>
    Public Function [Get]() As ManagementObjectCollection
        ' Only "select *" is accepted; a query that lists properties throws InvalidQuery here,
        ' though WMI accepts it.
        Dim wql As Match = Regex.Match(query, "^\s*select\s+\*\s+from\s+(\w+)(?:\s+where\s+(.*))?$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If Not wql.Success Then Throw New ManagementException(ManagementStatus.InvalidQuery)
        Dim table As DataTable = Load(file).Tables(wql.Groups(1).Value)
        Dim found As New ManagementObjectCollection
        ' A class with no table gives an empty collection here, where WMI reports an unknown class
        ' as invalid.
        If table IsNot Nothing Then
            For Each row As DataRow In table.Select(wql.Groups(2).Value)
                Dim instance As New ManagementObject(file, table.TableName)
                For Each column As DataColumn In table.Columns
                    instance(column.ColumnName) = If(IsDBNull(row(column)), Nothing, row(column))
                Next
                found.items.Add(instance)
            Next
        End If
        Return found
    End Function
End Class
