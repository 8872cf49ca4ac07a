Imports System.Runtime.InteropServices
Imports NetFwTypeLib
Public Class shares
    ''' <summary>
    ''' Creates a disk share on the given server through WMI Win32_Share.Create and returns its
    ''' ReturnValue, where 0 means success. A nonzero code is passed back to the caller, not thrown.
    ''' </summary>
    Shared Function addShare(ByVal server As String, ByVal shareName As String, ByVal strPath As String, ByVal description As String, ByVal user As String, ByVal pass As String) As Integer
        Dim sPath As New System.Management.ManagementPath
        sPath.Server = server
        sPath.NamespacePath = "root\CIMV2"
        sPath.RelativePath = "Win32_Share"

        Dim opt As New System.Management.ConnectionOptions
        opt.Username = user
        opt.Password = pass
        opt.Authority = Nothing ' NTLM, in the domain that user names (DOMAIN\name)
        Dim scope As New System.Management.ManagementScope(sPath, opt)

        Dim classInstance As New System.Management.ManagementClass(scope, sPath, Nothing)

        Dim inParams As System.Management.ManagementBaseObject
        Dim outParams As System.Management.ManagementBaseObject

        ' Get an input parameters object for this method
        inParams = classInstance.GetMethodParameters("Create")

        ' Fill in input parameter values
        inParams("Name") = shareName
        inParams("Path") = strPath                ' Shared Path
        inParams("Type") = 0            'Disk Drive
        inParams("Access") = Nothing
        inParams("Description") = description ' local share description
        ' Allows at most 50 connections to the share at once.
        inParams("MaximumAllowed") = 50  ' Max connections

        ' Now Invoke create method of Win32_Share and catch  "out" parameters
        ' in object outParams
        outParams = classInstance.InvokeMethod("Create", inParams, Nothing)

        Dim errorCode As Integer = outParams.Properties("ReturnValue").Value

        Return errorCode
    End Function

    ''' <summary>
    ''' Returns the local path of every disk share (Type 0) on this machine as strings. Printer and
    ''' other share types are skipped, and the list is empty when there are none.
    ''' </summary>
    Shared Function GetSharedFolders() As IList
        Dim shares As IList = New ArrayList
        Dim searcher As New System.Management.ManagementObjectSearcher( _
            "select * from win32_share")

        For Each share As System.Management.ManagementObject In searcher.Get
            Dim drType As String = share("Type").ToString
            If drType = "0" Then 'Type 0 = Disk Drive
                Dim name As String = share("Name").ToString
                Dim path As String = share("Path").ToString
                Dim caption As String = share("Caption").ToString

                shares.Add(path)
            End If
        Next

        Return shares
    End Function

    ''' <summary>
    ''' Deletes the first disk share whose path matches the folder and returns True. It also returns
    ''' True when no share matches, and throws ApplicationException when the delete returns a
    ''' nonzero code.
    ''' </summary>
    Shared Function RemoveSharingFromAFolder(ByVal pRelativePath As String) As Boolean

        ' Get the File System Object for the specified folder (say, c:\stuff\sharethis)
        Dim dirToUnshare As String
        ' Resolving to the full path lets a relative argument match the absolute Path that WMI
        ' reports.
        dirToUnshare = My.Computer.FileSystem.GetDirectoryInfo(pRelativePath).FullName

        Dim searcher As New System.Management.ManagementObjectSearcher( _
            "select * from win32_share")

        For Each share As System.Management.ManagementObject In searcher.Get
            Dim drType As String = share("Type").ToString
            If drType = "0" Then 'Type 0 = Disk Drive
                Dim path As String = share("Path").ToString
                ' Both sides are lowercased because Windows paths ignore case.
                If LCase(path) = LCase(dirToUnshare) Then
                    Dim outParams As System.Management.ManagementBaseObject
                    outParams = share.InvokeMethod("delete", Nothing, Nothing)

                    Dim result As Integer = outParams.Properties("ReturnValue").Value
                    If result <> 0 Then
                        Dim errMessage As String = "Unable to unshare directory. "
                        ' Any code other than 2 or 22 keeps only the generic message.
                        Select Case result
                            Case 2
                                errMessage &= "Access denied"
                            Case 22 '21 it is written on msdn.microsoft.com
                                errMessage &= "Duplicate share"
                        End Select
                        Throw New ApplicationException(errMessage)
                    Else
                        Return True
                    End If
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' The existing share of the folder is removed before it is shared again. The net.exe call that
    ''' shares it is not awaited, and neither result is checked here.
    ''' </summary>
    Shared Sub CreateAndShareDirectory(ByVal directory As String, ByVal sharename As String, ByVal description As String)
        Dim directorycopy As String = directory
        ' For example, "C:\data\" becomes "C:\data".
        If Microsoft.VisualBasic.Right(directorycopy, 1) = "\" Then
            directorycopy = Microsoft.VisualBasic.Left(directorycopy, directorycopy.Length - 1) 'we don't want a DirectoryNotFoundException ;-)
        End If
        If Not System.IO.Directory.Exists(directorycopy) Then
            'create directory if it doesn't yet exist
            System.IO.Directory.CreateDirectory(directorycopy)
        Else
            'remove possible existing share (if directory already existed and was shared)
            Dim deleteinfo As New ProcessStartInfo("net.exe")
            deleteinfo.Arguments = "share """ & directorycopy & """ /delete"
            deleteinfo.WindowStyle = ProcessWindowStyle.Hidden
            Using deleteProcess As Process = Process.Start(deleteinfo)
                deleteProcess.WaitForExit()
            End Using
        End If

        'share directory
        Dim shareinfo As New ProcessStartInfo("net.exe")
        ' Quotes are stripped from the name and remark so they cannot end the quoted arguments
        ' early. For example, name Stock, folder C:\data and remark My files give: share
        ' "Stock"="C:\data" /remark:"My files"
        shareinfo.Arguments = "share """ & Replace(sharename, """", "") & """=""" & directorycopy & """ /remark:""" & Replace(description, """", "") & """"
        shareinfo.WindowStyle = ProcessWindowStyle.Hidden
        Process.Start(shareinfo).Dispose() ' releases the handle only: net.exe goes on

    End Sub

End Class
