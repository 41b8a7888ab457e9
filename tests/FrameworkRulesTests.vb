Imports System.Text.RegularExpressions
Imports Xunit

' Rules the list pages rest on: the sort toggles and resets, the start record is kept on a page boundary.
Public Class FrameworkRulesTests
    ''' <summary>
    ''' List with 27 records. start=21 and pageno=2 landing on the same page shows a default of 20
    ''' records per page.
    ''' </summary>
    Private Const List As String = "/Admin/TransportCompanylist.aspx"

    Private Shared Function SignedIn() As Site
        Dim s As New Site()
        s.SignIn("admin", "admin")
        Return s
    End Function

    Private Shared Function Records(html As String) As String
        ' Takes the record summary and turns its non-breaking spaces into spaces, so
        ' Records&nbsp;21&nbsp;to&nbsp;27&nbsp;of&nbsp;27 becomes Records 21 to 27 of 27.
        Return Regex.Match(html, "Records&nbsp;\d+&nbsp;to&nbsp;\d+&nbsp;of&nbsp;\d+").Value.Replace("&nbsp;", " ")
    End Function

    <Fact>
    Public Sub SortTogglesBetweenAscendingAndDescendingAndResets()
        Dim s = SignedIn()
        Dim html = Site.Text(s.Get(List & "?order=TransportCompanyName&ordertype=ASC"))
        Assert.Contains("sortup.gif", html)
        ' The header link of the sorted column always offers the opposite direction, so clicking
        ' it again toggles the sort.
        Assert.Contains("'TransportCompanylist.aspx?order=TransportCompanyName&ordertype=DESC'", html)
        html = Site.Text(s.Get(List & "?order=TransportCompanyName&ordertype=DESC"))
        Assert.Contains("sortdown.gif", html)
        Assert.Contains("'TransportCompanylist.aspx?order=TransportCompanyName&ordertype=ASC'", html)
        ' resetsort drops the saved order, and RecPerPage=all puts every row on one page so two
        ' names can be compared by position. In the default order, the name that sorts later
        ' alphabetically comes first.
        html = Site.Text(s.Get(List & "?cmd=resetsort&RecPerPage=all"))
        Assert.DoesNotContain("sortdown.gif", html)
        Assert.True(html.IndexOf("<div>Nile Express Coaches</div>") < html.IndexOf("<div>Aegean Sea Link</div>"))
    End Sub

    <Fact>
    Public Sub StartRecordComesFromStartOrPageNumberAndStaysOnAPage()
        Dim s = SignedIn()
        ' start=21 and pageno=2 reach the same page. start=100 is past the end, so it is pulled
        ' back to 21, the first record of the last page.
        Assert.Equal("Records 21 to 27 of 27", Records(Site.Text(s.Get(List & "?start=21"))))
        Assert.Equal("Records 21 to 27 of 27", Records(Site.Text(s.Get(List & "?pageno=2"))))
        Assert.Equal("Records 21 to 27 of 27", Records(Site.Text(s.Get(List & "?start=100"))))
        ' The page size of 5 persists into the next request. start=7 is not on a 5-record
        ' boundary, so it moves down to 6, the first record of the page holding record 7.
        Assert.Equal("Records 1 to 5 of 27", Records(Site.Text(s.Get(List & "?RecPerPage=5"))))
        Assert.Equal("Records 6 to 10 of 27", Records(Site.Text(s.Get(List & "?start=7"))))
    End Sub
End Class
