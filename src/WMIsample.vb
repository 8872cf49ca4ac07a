' Checks through WMI whether the MSSQL$STOCKWIZARD SQL Server engine service is an Express Edition
' at service pack 1 or later. The query reads that service's SKUNAME and SPLEVEL rows from
' SqlServiceAdvancedProperty, and the loop turns each row into one of two flags. Both flags must
' be true for a true result. Every step is written to the passed progress form's log, and a
' ManagementException becomes false.
Imports System.Management
Public Class WMIsample
    Public Shared Function isExpressInstalled(ByVal frm As frmProgress) As Boolean
        'WMI see http://msdn.microsoft.com/en-us/library/ms179591.aspx 
        Dim fCheckEdition As Boolean = False
        Dim fCheckSpLevel As Boolean = False
        Try
            frm.log("Info: ManagementObjectSearcher")
            Dim searcher As New ManagementObjectSearcher( _
                "root\Microsoft\SqlServer\ComputerManagement", _
                "select * from SqlServiceAdvancedProperty where SQLServiceType = 1" _
                                                              & " and ServiceName = 'MSSQL$STOCKWIZARD'" _
                                                              & " and (PropertyName = 'SKUNAME' or PropertyName = 'SPLEVEL')")
            frm.log("Info: getCount")
            ' Get runs the query, and no rows means the service or its properties are absent, so
            ' false is returned at once; the loop below runs the query a second time.
            If searcher.Get().Count = 0 Then
                frm.log("Info: GetCount = 0")
                Return False
            End If
            frm.log("Info: Iterate sqlEngines")
            For Each sqlEngine As ManagementObject In searcher.Get()
                frm.log("SqlEngine " & sqlEngine("ServiceName").ToString)
                If sqlEngine("ServiceName").ToString.Equals("MSSQL$STOCKWIZARD") Then
                    frm.log("Check property name")
                    Select Case sqlEngine("PropertyName").ToString
                        Case "SKUNAME"
                            frm.log("SKUNAME")
                            fCheckEdition = sqlEngine("PropertyStrValue").ToString.Contains("Express Edition")
                            frm.log("Set fCheckEdition = " & fCheckEdition.ToString)
                        Case "SPLEVEL"
                            frm.log("SPLEVEL")
                            fCheckSpLevel = Integer.Parse(sqlEngine("PropertyNumValue").ToString) >= 1 'Service Pack 1 or higher installed
                            frm.log("Set fCheckSpLevel = " & fCheckSpLevel.ToString)
                    End Select
                End If
            Next
            frm.log("Set fCheckSpLevel = " & fCheckSpLevel.ToString)
            ' For example, a SKUNAME containing Express Edition with SPLEVEL 0 gives true and
            ' false, so the result is false.
            If fCheckEdition And fCheckSpLevel Then
                frm.log("Return true")
                Return True
            Else
                Return False
            End If
        Catch WmiExcept As ManagementException
            frm.log("Error WMIsample: " & WmiExcept.ErrorCode & ", " & WmiExcept.Message & " - returning false")
            Return False
        End Try
    End Function
End Class
