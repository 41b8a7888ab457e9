Imports System.Net
Imports System.Text.RegularExpressions
Imports Xunit

Public Class DeleteAndSiteManagementTests
    ''' <summary>
    ''' Delete page for the CompanyApplicationServices table. The tests post key_m once for each
    ''' record, so one request can select several records.
    ''' </summary>
    Private Const DeletePage As String = "/Admin/CompanyApplicationServicesdelete.aspx"

    <Fact>
    Public Sub DeletePageShowsTwoRecordsAndDeletesThemOnConfirm()
        Dim s As New Site()
        s.SignIn("admin", "admin")
        ' Posting the keys without a_delete only renders the confirmation page. So the rows and
        ' their company name must appear in the HTML, and nothing is removed yet.
        Dim html = Site.Text(s.Post(DeletePage, "key_m", "4", "key_m", "5"))
        Assert.Contains("web@bluenile.example.com", html)
        Assert.Contains("android@atlas.example.com", html)
        Assert.Contains("Blue Nile Tours", html)
        ' Sending the same keys with t, a_delete=D and Action=Delete confirms the delete. Success
        ' answers with a redirect to the list page, not with HTML.
        Dim r = s.Post(DeletePage, "t", "CompanyApplicationServices", "a_delete", "D", "key_m", "4", "key_m", "5", "Action", "Delete")
        Assert.Equal(HttpStatusCode.Found, r.StatusCode)
        Assert.EndsWith("/Admin/CompanyApplicationServiceslist.aspx", r.Headers.Location.OriginalString)
        ' A deleted key no longer loads, so the delete page redirects instead of answering 200.
        ' Record 3 still opens, which shows only the selected records were removed.
        Assert.Equal(HttpStatusCode.Found, s.Get(DeletePage & "?CompanyApplicationServiceID=4").StatusCode)
        Assert.Equal(HttpStatusCode.Found, s.Get(DeletePage & "?CompanyApplicationServiceID=5").StatusCode)
        Assert.Contains("ios@desertstar.example.com", Site.Text(s.Get(DeletePage & "?CompanyApplicationServiceID=3")))
    End Sub

    <Fact>
    Public Sub DeletePageWithoutKeySendsToList()
        Dim s As New Site()
        s.SignIn("admin", "admin")
        Dim r = s.Get(DeletePage)
        Assert.Equal(HttpStatusCode.Found, r.StatusCode)
        Assert.EndsWith("/Admin/CompanyApplicationServiceslist.aspx", r.Headers.Location.OriginalString)
    End Sub

    <Fact>
    Public Sub SiteManagementListSortsByColumnBothWaysAndPages()
        Dim s As New Site()
        s.SignIn("admin", "admin")
        Dim html = Site.Text(s.Get("/Admin/SiteManagementlist.aspx?RecPerPage=2"))
        ' Each row's title is a div of letters and spaces followed by a cell holding only a
        ' number. The matches are joined with commas, so a page's row order compares as one
        ' string.
        Dim titles = Function(page As String) String.Join(",", Regex.Matches(page, "<div>([A-Za-z ]+)</div>\s*</td>\s*<td>\s*<div>\d+</div>").Select(Function(m) m.Groups(1).Value))
        ' The TitleEN sort link is taken from the ew_Sort handler. It is relative, hence the
        ' /Admin/ prefix. Following it twice flips the order, so the second pass shows the other
        ' end of the list.
        Dim sortUrl = Function(page As String) "/Admin/" & Regex.Match(page, "ew_Sort\(event,'([^']*order=TitleEN[^']*)'").Groups(1).Value
        html = Site.Text(s.Get(sortUrl(html)))
        Assert.Equal("About Us,Contact Us", titles(html))
        html = Site.Text(s.Get(sortUrl(html)))
        Assert.Equal("Privacy Policy,Offers", titles(html))
        ' The next-page link is the anchor wrapping next.gif. With two rows per page and 5
        ' records, page two holds records 3 and 4, as the summary below confirms.
        html = Site.Text(s.Get("/Admin/" & Regex.Match(html, "<a href=""([^""]*)""><img src=""aspximages/next.gif""").Groups(1).Value))
        Assert.Equal("FAQ,Contact Us", titles(html))
        Assert.Contains("Records&nbsp;3&nbsp;to&nbsp;4&nbsp;of&nbsp;5", html)
    End Sub
End Class
