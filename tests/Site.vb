Imports System.Diagnostics
Imports System.IO
Imports System.Net.Http

' Serves a copy of the built site, plus the test-only throw.aspx, through ./run.
Public Class Site
    Implements IDisposable

    Private ReadOnly server As Process

    Public Sub New()
        ' Four levels up from the test output directory is taken as the folder holding src and the
        ' run script.
        Dim root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../.."))
        Dim copy As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        FileIO.FileSystem.CopyDirectory(Path.Combine(root, "src"), copy)
        ' The test assembly goes into the copy's bin so throw.aspx can resolve Tests.ThrowPage.
        File.Copy(GetType(ThrowPage).Assembly.Location, Path.Combine(copy, "bin", "Tests.dll"))
        File.WriteAllText(Path.Combine(copy, "throw.aspx"), "<%@ Page AutoEventWireup=""false"" Inherits=""Tests.ThrowPage"" %>")
        server = Process.Start(New ProcessStartInfo(Path.Combine(root, "run"), copy) With {.UseShellExecute = False})
        ' Polls once a second for up to 120 attempts; .Result wraps a refused connection in
        ' AggregateException, which counts as not ready yet.
        For attempt As Integer = 1 To 120
            Try
                If NewClient().GetAsync("customerror.aspx").Result.IsSuccessStatusCode Then Return
            Catch ex As AggregateException
            End Try
            Threading.Thread.Sleep(1000)
        Next
        ' Stops the server process before failing, so it does not outlive the fixture.
        Dispose()
        Throw New TimeoutException("the site did not start")
    End Sub

    ' A client with a session of its own, which does not follow redirects.
    Public Function NewClient() As HttpClient
        ' Each call builds its own handler, and so its own cookie store; redirects are not
        ' followed so tests can read Location.
        Return New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False}) With {.BaseAddress = New Uri("http://127.0.0.1:8080/")}
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Process.Start("kill", server.Id.ToString()).WaitForExit()
    End Sub

End Class
