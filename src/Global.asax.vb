Namespace ASP

    Public Class global_asax
        Inherits System.Web.HttpApplication

        ' Hand an unhandled error of a request with session state to the custom error page.
        Protected Sub Application_Error(ByVal sender As Object, ByVal e As System.EventArgs)

            If Context.Session IsNot Nothing Then
                Dim ex As Exception = Server.GetLastError().GetBaseException()
                Session("ErrorCode") = ex.Message
                Session("stacktrace") = ex.StackTrace
                Server.Transfer("~/customerror.aspx")
            End If

        End Sub

    End Class

End Namespace
