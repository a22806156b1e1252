Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports System.Threading

''' <summary>
''' Starts the site with start.sh, as a user would, and ends start.sh's process tree when the tests are done.
''' </summary>
Public Class SiteFixture
    Implements IDisposable

    Public Const Root As String = "http://127.0.0.1:8080/"
    Private ReadOnly mSite As Process

    Public Sub New()
        Dim dir As String = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "..", "..", "..", ".."))
        mSite = Process.Start("sh", Path.Combine(dir, "start.sh"))
        Dim client As HttpClient = NewBrowser()
        For i As Integer = 1 To 120
            Try
                If client.GetAsync("QueryStringNCookie.aspx").Result.IsSuccessStatusCode Then Return
            Catch ex As AggregateException
            End Try
            Thread.Sleep(1000)
        Next
        Dispose()
        Throw New TimeoutException("The site did not answer at " & Root)
    End Sub

    ' Keeps its cookies and names a current browser, from which the runtime decides cookie support.
    Public Shared Function NewBrowser() As HttpClient
        Dim client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})
        client.BaseAddress = New Uri(Root)
        client.DefaultRequestHeaders.Add("User-Agent", "Mozilla/5.0 (X11; Linux x86_64) AppleWebKit/537.36 (KHTML, like Gecko) Chrome/131.0 Safari/537.36")
        Return client
    End Function

    ' Posts a page's form back as a browser does: its hidden fields, with the fields typed.
    Public Shared Function PostBack(client As HttpClient, url As String, html As String, typed As Dictionary(Of String, String)) As HttpResponseMessage
        Dim fields As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(html, "name=""(__\w+)"" id=""\w+"" value=""([^""]*)""")
            fields(m.Groups(1).Value) = m.Groups(2).Value
        Next
        For Each pair In typed
            fields(pair.Key) = pair.Value
        Next
        Return client.PostAsync(url, New FormUrlEncodedContent(fields)).Result
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        mSite.Kill(True)
        mSite.WaitForExit()
    End Sub
End Class
