Imports Passwordstate

Partial Class error_customerror
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Not Page.IsPostBack Then

            litHead.Text = Environment.NewLine & Common.ReturnCSSStyling()

            ' Case-sensitive substring match on the stored error text. A missing ErrorCode shows
            ' the general message.
            If HttpContext.Current.Session("ErrorCode") IsNot Nothing AndAlso HttpContext.Current.Session("ErrorCode").ToString.Contains("SQLNCLI11") Then
                NormalErrorMessage.Visible = False
                SQLClientError.Visible = True
            Else
                NormalErrorMessage.Visible = True
                SQLClientError.Visible = False
            End If

            If Session("ErrorCode") IsNot Nothing Then
                ' Connection failures never redirect. Response.Redirect ends the response, so when
                ' the session has dropped, the removals below do not run and ErrorCode stays set.
                If InStr(Session("ErrorCode").ToString(), "SQL Server does not exist or access denied") > 0 Then
                    ' do nothing
                ElseIf Session("UserID") = "" Or Session("PaneWidth") = "" Then
                    ' check if their Session variables dropped and force them back through the login code
                    Response.Redirect("/sessionendprep.aspx")
                End If

                ' Clear out the error condition, so to not confuse our error handler in Global.asax
                Session.Remove("ErrorCode")
                Session.Remove("stacktrace")
                Server.ClearError()

            End If

        End If

    End Sub

End Class
