' Stand-in for Windows' net.exe, for machines without Windows: "net share NAME=PATH /remark:TEXT"
' shares a folder and "net share NAME|PATH /delete" unshares it, through the WMI stand-in's store.
Module Net
    Function Main(ByVal args() As String) As Integer
        If args.Length < 2 OrElse LCase(args(0)) <> "share" Then
            Console.Error.WriteLine("usage: net share NAME=PATH [/remark:TEXT] | net share NAME|PATH /delete")
            Return 1
        End If
        Dim code As Integer = 2310 'This shared resource does not exist
        If args.Any(Function(arg) LCase(arg) = "/delete") Then
            For Each share As ManagementObject In New ManagementObjectSearcher("select * from Win32_Share").Get()
                If LCase(share("Name")) = LCase(args(1)) OrElse LCase(share("Path")) = LCase(args(1)) Then
                    code = share.InvokeMethod("delete", Nothing, Nothing).Properties("ReturnValue").Value
                End If
            Next
        Else
            Dim nameAndPath() As String = args(1).Split({"="c}, 2)
            Dim shareClass As New ManagementClass("Win32_Share")
            Dim inParams As ManagementBaseObject = shareClass.GetMethodParameters("Create")
            inParams("Name") = nameAndPath(0)
            inParams("Path") = nameAndPath(1)
            inParams("Type") = 0
            For Each arg As String In args
                If LCase(arg).StartsWith("/remark:") Then inParams("Description") = arg.Substring(8)
            Next
            code = shareClass.InvokeMethod("Create", inParams, Nothing).Properties("ReturnValue").Value
        End If
        Console.WriteLine(If(code = 0, "The command completed successfully.", "System error " & code & " has occurred."))
        Return code
    End Function
End Module
