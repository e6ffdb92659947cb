' Stand-in for the SQL Server 2000 DTS COM library (DTS.Package / DTS.Package2; not the real
' thing). 006 and 015 only declare and create these in module fields and never use a member, so
' the types exist and construct, nothing more.
Namespace Global.DTS

    Public Class Package
    End Class

    Public Class Package2
        Inherits Package
    End Class

End Namespace
