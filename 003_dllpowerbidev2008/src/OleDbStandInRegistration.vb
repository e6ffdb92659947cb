' Joins the OLE DB provider stand-in: Mono's own System.Data.OleDb cannot open a connection, and
' app.config cannot replace a framework provider, so the classes that ask DbProviderFactories for
' "System.Data.OleDb" install the stand-in first.
Partial Class sqlexec
    Shared Sub New()
        OleDbStandIn.OleDbStandInFactory.Register()
    End Sub
End Class

Partial Class AppHelper
    Shared Sub New()
        OleDbStandIn.OleDbStandInFactory.Register()
    End Sub
End Class

Partial Class ComClasstoOlap
    Shared Sub New()
        OleDbStandIn.OleDbStandInFactory.Register()
    End Sub
End Class
