Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>
''' One SiteFixture, and so one running site, is shared by every test here, while each test takes
''' its own browser so cookies never carry between tests.
''' </summary>
Public Class PageTests
    Implements IClassFixture(Of SiteFixture)

    <Fact>
    Public Sub QueryStringNCookie_ShowsTheEncodedNameAndSetsTheCookie()
        Dim client As HttpClient = SiteFixture.NewBrowser()
        ' Escaping turns the ampersand into %26, so the page gets the whole name as one UName
        ' value instead of a second query field.
        Dim response As HttpResponseMessage = client.GetAsync("QueryStringNCookie.aspx?UName=" & Uri.EscapeDataString("Tom & Jerry")).Result
        Assert.StartsWith("Tom &amp; Jerry", response.Content.ReadAsStringAsync().Result)
        Assert.Contains(response.Headers.GetValues("Set-Cookie"), Function(c) c.StartsWith("UPrefs=English"))
    End Sub

    <Fact>
    Public Sub QueryStringNCookie_Button1RedirectsToWombat()
        Dim client As HttpClient = SiteFixture.NewBrowser()
        Dim html As String = client.GetStringAsync("QueryStringNCookie.aspx").Result
        Dim response As HttpResponseMessage = SiteFixture.PostBack(client, "QueryStringNCookie.aspx", html, New Dictionary(Of String, String) From {{"Button1", "Button"}})
        ' The client follows the redirect, so the request message is the final one, and its query
        ' shows where Button1 sent the browser.
        Assert.Equal("?UName=Wombat", response.RequestMessage.RequestUri.Query)
        Assert.StartsWith("Wombat", response.Content.ReadAsStringAsync().Result)
    End Sub

    <Fact>
    Public Sub ViewState_ListsEachEntryFromTheNextPostOn()
        Dim client As HttpClient = SiteFixture.NewBrowser()
        Dim html As String = client.GetStringAsync("ViewState.aspx").Result
        ' The last entry only makes one more post: the table lists what the posts before it stored.
        For Each entry As String In {"apple", "pear & a < b", "", "last"}
            ' Each post is built from the previous response, so its view state carries the entries
            ' stored so far.
            html = SiteFixture.PostBack(client, "ViewState.aspx", html, New Dictionary(Of String, String) From {{"TextBox1", entry}, {"Button1", "Button"}}).Content.ReadAsStringAsync().Result
            Assert.StartsWith("Wombat", html)
        Next
        ' The lazy match yields one value per cell, and an empty entry yields an empty string.
        Dim cells = Regex.Matches(html, "<td>(.*?)</td>").Select(Function(m) m.Groups(1).Value)
        Assert.Equal({"apple", "pear &amp; a &lt; b", ""}, cells)
    End Sub
End Class
