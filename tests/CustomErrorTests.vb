Imports System.Net
Imports System.Net.Http
Imports Xunit

Public Class CustomErrorTests
    Implements IClassFixture(Of Site)

    ''' <summary>
    ''' Text of the generic error page; the tests check for its absence as well as its presence.
    ''' </summary>
    Private Const General As String = "An unexpected error has occurred"
    Private Const SqlClient As String = "SQL Server Native Client 11"

    Private ReadOnly site As Site

    Public Sub New(site As Site)
        Me.site = site
    End Sub

    <Fact>
    Public Sub SqlClientErrorShowsItsMessageAndStylingThenIsCleared()
        Dim client As HttpClient = site.NewClient()
        ' Reusing this client keeps one session cookie, so the stored user and width belong to the
        ' same session that raises the provider message.
        Dim shown As String = client.GetAsync("throw.aspx?user=1&width=200&msg=Provider SQLNCLI11 is not registered").Result.Content.ReadAsStringAsync().Result
        Assert.Contains(SqlClient, shown)
        Assert.DoesNotContain(General, shown)
        Assert.Matches("<head>(?s:.)*<style", shown)

        ' A later plain request on that session must show the generic text, so the earlier message
        ' must not stay in the session.
        Dim later As HttpResponseMessage = client.GetAsync("customerror.aspx").Result
        Assert.Equal(HttpStatusCode.OK, later.StatusCode)
        Assert.Contains(General, later.Content.ReadAsStringAsync().Result)
    End Sub

    <Fact>
    Public Sub DroppedSessionIsRedirectedUnlessTheServerCannotBeReached()
        ' A fresh client's session has no UserID, so this error is expected to redirect.
        Dim dropped As HttpResponseMessage = site.NewClient().GetAsync("throw.aspx?msg=Object reference not set").Result
        Assert.Equal("/sessionendprep.aspx", dropped.Headers.Location.OriginalString)

        ' A server-unreachable message must not redirect, even without a user.
        Dim unreachable As HttpResponseMessage = site.NewClient().GetAsync("throw.aspx?msg=SQL Server does not exist or access denied.").Result
        Assert.Null(unreachable.Headers.Location)
        Assert.Contains(General, unreachable.Content.ReadAsStringAsync().Result)
    End Sub

    <Fact>
    Public Sub MissingPageIsNotSentToTheErrorPage()
        ' The missing page is expected to keep its 404 instead of being transferred to
        ' customerror.aspx.
        Dim missing As HttpResponseMessage = site.NewClient().GetAsync("nothing-here.aspx").Result
        Assert.Equal(HttpStatusCode.NotFound, missing.StatusCode)
        Assert.DoesNotContain(General, missing.Content.ReadAsStringAsync().Result)
    End Sub

End Class
