' Test-only page: stores the session values from its query string, then throws the message it is given.
Public Class ThrowPage
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Session("UserID") = Request("user")
        Session("PaneWidth") = Request("width")
        Throw New Exception(Request("msg"))
    End Sub

End Class
