' Drives the admin client, currency, transport-company and booking-client pages over HTTP as a
' signed-in admin, and makes its checks on the raw HTML. Each test gets its own signed-in Site
' through SignedIn. Edit tests read a form first to copy its hidden fields, post changes, and then
' read the page again to check what was stored. Column and Pager scrape list cells and pager
' links, so the paging and sorting tests follow the links the page itself renders.
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Xunit

Public Class ClientCurrencyListTests
    Private Const TransportList As String = "/Admin/TransportCompanylist.aspx"

    ''' <summary>
    ''' Each call builds a new Site and signs in with the seeded admin account, so no test shares a
    ''' Site with another.
    ''' </summary>
    Private Shared Function SignedIn() As Site
        Dim s As New Site()
        s.SignIn("admin", "admin")
        Return s
    End Function

    ' Posts the edit form of client 1 or 4 with its hidden fields and seeded lookups, and name and e-mail given
    Private Shared Function PostClient(s As Site, id As String, name As String, mail As String) As HttpResponseMessage
        ' Reading the form first supplies the hidden t, a_edit and x_ClientID values that the post
        ' must send back. The lookups are fixed by id: "1" gets city 1 and user 1, and any other
        ' id gets city 4 and user 2.
        Dim form = Site.Text(s.Get("/Admin/Clientedit.aspx?ClientID=" & id))
        Return s.Post("/Admin/Clientedit.aspx", "t", Site.Field(form, "t"), "a_edit", Site.Field(form, "a_edit"), "x_RegisteredFromApplicationID", "1", "x_ClientName", name,
                      "x_ClientCityID", If(id = "1", "1", "4"), "x_ClientMail", mail, "x_UserID", If(id = "1", "1", "2"), "x_ClientID", Site.Field(form, "x_ClientID"))
    End Function

    ' The nth cell text of each list row
    Private Shared Function Column(html As String, n As Integer) As List(Of String)
        ' Splitting on "<tr onmouseover" and skipping the first piece leaves one chunk per data
        ' row. Within a chunk the nth "<div>text</div>" match is taken, so n is zero-based: 0 is
        ' the ID column and 1 is the name. A row with fewer than n+1 such divs throws.
        Return html.Split("<tr onmouseover").Skip(1).Select(Function(r) Regex.Matches(r, "<div>([^<]*)</div>")(n).Groups(1).Value).ToList()
    End Function

    ' Target of a pager button (first, prev, next, last) of a list page in /Admin/
    Private Shared Function Pager(html As String, button As String) As String
        ' The href is HTML-decoded because the page writes query-string ampersands as &amp;. If no
        ' image for that button is found, the group is empty and the result is just "/Admin/".
        Return "/Admin/" & WebUtility.HtmlDecode(Regex.Match(html, "<a href=""([^""]*)""><img src=""aspximages/" & button & ".gif""").Groups(1).Value)
    End Function

    <Fact>
    Public Sub ClientEditSavesNameAndMail()
        Dim s = SignedIn()
        ' Eight hex digits from a new GUID make each run's values differ from whatever is already
        ' stored, so a check can't pass on stale data.
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim r = PostClient(s, "1", "Omar Haddad " & tag, "omar." & tag & "@example.org")
        ' A 302 marks an accepted save, while a refused one re-renders the form with 200 and the
        ' error text.
        Assert.Equal(HttpStatusCode.Found, r.StatusCode)
        Dim html = Site.Text(s.Get("/Admin/Clientedit.aspx?ClientID=1"))
        Assert.Contains("Update succeeded", html)
        Assert.Equal("Omar Haddad " & tag, Site.Field(html, "x_ClientName"))
        Assert.Equal("omar." & tag & "@example.org", Site.Field(html, "x_ClientMail"))
        Assert.Matches("name=""x_ClientCityID"">\s*<option value="""">[^<]*</option>\s*<option value=""1"" selected", html) ' the lookup marks the saved city
        ' Fetching the same page again must drop the success message.
        Assert.DoesNotContain("Update succeeded", Site.Text(s.Get("/Admin/Clientedit.aspx?ClientID=1"))) ' a message is shown once
    End Sub

    <Fact>
    Public Sub ClientEditRefusesEmptyNameAndBadMail()
        Dim s = SignedIn()
        ' A refused post returns the form itself, so the error is read straight from the response
        ' and not from a redirect target.
        Dim html = Site.Text(PostClient(s, "4", "", "sara.khalil@example.com"))
        Assert.Contains("<p class=""ewErrorMessage"">Please enter required field - Client Name</p>", html)
        html = Site.Text(PostClient(s, "4", "Sara K", "sara.khalil@"))
        Assert.Contains("<p class=""ewErrorMessage"">Incorrect email - Client Mail</p>", html)
        ' The record still holds its seeded values, so neither refused post saved anything.
        html = Site.Text(s.Get("/Admin/Clientedit.aspx?ClientID=4"))
        Assert.Equal("Sara Khalil", Site.Field(html, "x_ClientName"))
        Assert.Equal("sara.khalil@example.com", Site.Field(html, "x_ClientMail"))
    End Sub

    <Fact>
    Public Sub CurrencyEditSavesShowUncheckedAndChecked()
        Dim s = SignedIn()
        Dim form = Site.Text(s.Get("/Admin/Currencyedit.aspx?CurrencyID=4"))
        ' The fields have no x_Show, and an unchecked box posts nothing, so this post clears Show.
        ' Appending "x_Show","1" sets it again. The show function reloads the page on every call
        ' and looks for "checked" in the x_Show input tag. The test ends with Show checked, as it
        ' started.
        Dim fields = {"a_edit", Site.Field(form, "a_edit"), "x_Name_Unused", "UAE Dirham", "x_ISO_Name", "AED", "x_Symbol", "د.إ", "x_CurrencyID", Site.Field(form, "x_CurrencyID")}
        Dim show = Function() Regex.Match(Site.Text(s.Get("/Admin/Currencyedit.aspx?CurrencyID=4")), "<input type=""checkbox"" name=""x_Show""[^>]*>").Value.Contains("checked")
        Assert.True(show())
        Assert.Equal(HttpStatusCode.Found, s.Post("/Admin/Currencyedit.aspx", fields).StatusCode)
        Assert.False(show())
        Assert.Equal(HttpStatusCode.Found, s.Post("/Admin/Currencyedit.aspx", fields.Concat({"x_Show", "1"}).ToArray()).StatusCode)
        Assert.True(show())
    End Sub

    <Fact>
    Public Sub TransportCompanyListPagesByTwenty()
        Dim s = SignedIn()
        Dim first = Site.Text(s.Get(TransportList))
        ' 27 seeded rows at 20 per page give two pages: rows 1–20, then 21–27.
        Assert.Contains("Records&nbsp;1&nbsp;to&nbsp;20&nbsp;of&nbsp;27", first)
        Assert.Equal(Enumerable.Range(1, 20).Select(Function(i) i.ToString()), Column(first, 0))
        ' With only two pages, next and last point at the same page; on page two, prev and first
        ' do.
        Assert.Equal(Pager(first, "next"), Pager(first, "last"))
        Dim second = Site.Text(s.Get(Pager(first, "next")))
        Assert.Equal(Enumerable.Range(21, 7).Select(Function(i) i.ToString()), Column(second, 0))
        Assert.Contains("aspximages/nextdisab.gif", second)
        Assert.Equal(Pager(second, "prev"), Pager(second, "first"))
        ' Going back through prev must reproduce page one's IDs exactly.
        Assert.Equal(Column(first, 0), Column(Site.Text(s.Get(Pager(second, "prev"))), 0))
    End Sub

    <Fact>
    Public Sub TransportCompanyListSortsByNameBothWays()
        Dim s = SignedIn()
        ' Column 1 is the company name. Comparing with an ordinal sort checks the whole order, not
        ' just the first row.
        Dim names = Column(Site.Text(s.Get(TransportList & "?order=TransportCompanyName&ordertype=ASC")), 1)
        Assert.Equal("Aegean Sea Link", names(0))
        Assert.Equal(names.OrderBy(Function(n) n, StringComparer.Ordinal), names)
        names = Column(Site.Text(s.Get(TransportList & "?order=TransportCompanyName&ordertype=DESC")), 1)
        Assert.Equal("Zanzibar Island Hops", names(0))
        Assert.Equal(names.OrderByDescending(Function(n) n, StringComparer.Ordinal), names)
    End Sub

    <Fact>
    Public Sub TransportCompanyListShowsAllRecords()
        ' RecPerPage=all lifts the 20-row page size, so all 27 rows come back in one page.
        Dim html = Site.Text(SignedIn().Get(TransportList & "?RecPerPage=all"))
        Assert.Equal(27, Column(html, 0).Count)
    End Sub

    <Fact>
    Public Sub TransportCompanyListPrintsRowsWithoutListOptions()
        ' The print export still stops at 20 rows but renders neither row links nor the pager
        ' form.
        Dim html = Site.Text(SignedIn().Get(TransportList & "?export=print"))
        Assert.Equal(20, Column(html, 0).Count)
        Assert.Contains("Nile Express Coaches", html)
        Assert.DoesNotContain("ewRowLink", html)
        Assert.DoesNotContain("ewpagerform", html)
    End Sub

    <Fact>
    Public Sub BookingClientsListShowsAndSortsMails()
        Dim s = SignedIn()
        ' Each mail is taken from the text of a link with target="_blank", in page order. The
        ' unsorted list must keep the seeded order, and the two sorted requests must match an
        ' ordinal sort in each direction.
        Dim mails = Function(q As String) Regex.Matches(Site.Text(s.Get("/Admin/BookingClientslist.aspx" & q)), "target=""_blank"">([^<]*)</a>").Select(Function(m) m.Groups(1).Value).ToList()
        Dim seeded = {"booking1@example.com", "amira.saleh@example.com", "jean.martin@example.com", "khaled.nasser@example.com", "zoe.lambert@example.com", "yousef.amin@example.com"}
        Assert.Equal(seeded, mails(""))
        Assert.Equal(seeded.OrderBy(Function(m) m, StringComparer.Ordinal), mails("?order=ClientMail&ordertype=ASC"))
        Assert.Equal(seeded.OrderByDescending(Function(m) m, StringComparer.Ordinal), mails("?order=ClientMail&ordertype=DESC"))
    End Sub
End Class
