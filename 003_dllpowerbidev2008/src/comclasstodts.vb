' The package executor that 005 and 015 create by name ("Dllexecutedts2008.comclasstodts",
' "Dllexecutedts.comclasstodts"): runs a .dtsx with the given variable values and connection strings.
Namespace Global.Dllexecutedts2008
    Public Class comclasstodts
        ''' <summary>
        ''' Loads the package at pkgpath, sets each "name::value" of vars (separated by "|") on its
        ''' variables and each "name::connection string" of conns on its connections, and runs it.
        ''' Returns "0" on success, otherwise "发生错误：" and the package's errors.
        ''' </summary>
        Public Function ExecutePackage(ByVal pkgpath As String, ByVal pkgname As String, ByVal vars As String, ByVal conns As String) As String
            Try
                Dim app As New Microsoft.SqlServer.Dts.Runtime.Application
                Dim pkg As Microsoft.SqlServer.Dts.Runtime.Package = app.LoadPackage(pkgpath, Nothing)
                For Each pair As String In Split(vars, "|")
                    If InStr(pair, "::") > 0 Then pkg.Variables(Split(pair, "::")(0)).Value = Mid(pair, InStr(pair, "::") + 2)
                Next
                For Each pair As String In Split(conns, "|")
                    If InStr(pair, "::") > 0 Then pkg.Connections(Split(pair, "::")(0)).ConnectionString = Mid(pair, InStr(pair, "::") + 2)
                Next
                If pkg.Execute() = Microsoft.SqlServer.Dts.Runtime.DTSExecResult.Success Then Return "0"
                Dim errorinfo As String = ""
                For i As Integer = 0 To pkg.Errors.Count - 1
                    errorinfo &= pkg.Errors(i).Description & vbLf
                Next
                Return "发生错误：" & pkgname & vbLf & errorinfo
            Catch ex As Exception
                Return "发生错误：" & pkgname & vbLf & ex.Message
            End Try
        End Function
    End Class
End Namespace

Namespace Global.Dllexecutedts
    ' The same executor under the name the SQL Server 2005 installations create.
    Public Class comclasstodts
        Inherits Global.Dllexecutedts2008.comclasstodts
    End Class
End Namespace

Namespace Global.dllpowerbidev
    ' The names that 005, 008 and 009 create when t_system's sqlversion is sql2005 (and for the
    ' licence flags): the same classes as dllpowerbidev2008's.
    Public Class ComClasstoOlap
        Inherits Global.dllpowerbidev2008.ComClasstoOlap
    End Class

    Public Class comclasstodtsx
        Inherits Global.dllpowerbidev2008.ComClasstodtsx
    End Class
End Namespace
