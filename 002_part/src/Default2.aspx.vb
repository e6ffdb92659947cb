Imports System.Web.SessionState

Partial Class Default2
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

End Class
