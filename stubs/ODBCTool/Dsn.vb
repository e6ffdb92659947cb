' Stand-in for the COM ODBC DSN helper library ODBCTool (not the real thing). 006 and 015 only
' create a Dsn in a module field and never use a member, so the types exist and construct.
Namespace Global.ODBCTool

    Public Class Dsn
    End Class

    Public Class DsnClass
        Inherits Dsn
    End Class

End Namespace
