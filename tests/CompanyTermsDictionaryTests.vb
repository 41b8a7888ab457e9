' Tests the admin CompanyTermsDictionary grid when it is opened under a CompanyTerms master
' record. It covers filtering to that master, adding several rows in one post, editing a row, and
' refusing a whole post when one row has no language. UnderMaster opens the list with showmaster
' parameters; later requests in a test go to the list URL with no master parameters. AddedRow and
' key_count build multi-row posts, and RowCount counts the rendered rows.
Imports System.Net
Imports System.Text.RegularExpressions
Imports Xunit

Public Class CompanyTermsDictionaryTests
    Private Const List As String = "/Admin/CompanyTermsDictionarylist.aspx"

    ' Signed in as admin, the list opened under the CompanyTerms record masterId
    Private Shared Function UnderMaster(masterId As Integer, ByRef html As String) As Site
        Dim s As New Site()
        s.SignIn("admin", "admin")
        html = Site.Text(s.Get(List & "?showmaster=CompanyTerms&CompanyTermsID=" & masterId))
        Return s
    End Function

    ' Fields of one posted grid row: x<n>_ values, and the o<n>_ defaults of an added row
    Private Shared Function AddedRow(n As Integer, masterId As String, languageId As String, terms As String) As String()
        ' Each grid field goes as an x<n>_ posted value plus an o<n>_ original. For an added row
        ' the originals are empty, except CompanyTermsID, which repeats masterId. n runs from 1 to
        ' the key_count of the post.
        Return {"x" & n & "_CompanyTermsID", masterId, "o" & n & "_CompanyTermsID", masterId, "x" & n & "_LanguageID", languageId, "o" & n & "_LanguageID", "",
                "x" & n & "_Terms", terms, "o" & n & "_Terms", ""}
    End Function

    Private Shared Function RowCount(html As String) As Integer
        ' Counts rows by their element id, so cell contents don't affect the count.
        Return Regex.Matches(html, "id=""CompanyTermsDictionary_list_row_\d+""").Count
    End Function

    <Fact>
    Public Sub MasterRecordShowsItsHeaderAndOnlyItsRows()
        Dim html As String = Nothing
        UnderMaster(2, html)
        Assert.Contains("Master Record: Company Terms", html)
        Assert.Contains("<td>Cancellation Policy</td>", html)
        Assert.Contains("Cancellations made 14 days before departure are refunded in full.", html)
        Assert.DoesNotContain("Bookings are confirmed once full payment is received.", html)
    End Sub

    <Fact>
    Public Sub GridAddInsertsFilledRowsAndSkipsBlankRow()
        Dim html As String = Nothing
        Dim s = UnderMaster(2, html)
        Dim before = RowCount(html)
        Dim tag = Guid.NewGuid().ToString("N")
        ' key_count declares three rows, but the third has an empty language and empty terms. The
        ' count is expected to grow by only 2, so a fully blank added row is skipped, not refused.
        Dim fields = {"a_list", "gridinsert", "key_count", "3"}.Concat(AddedRow(1, "2", "2", "Arabic " & tag)).Concat(AddedRow(2, "2", "3", "French " & tag)).Concat(AddedRow(3, "2", "", "")).ToArray()
        Dim r = s.Post(List & "?a=gridadd", fields) ' the grid form posts back to the URL it was opened with
        Assert.Equal(HttpStatusCode.Found, r.StatusCode)
        html = Site.Text(s.Get(List))
        Assert.Contains("Insert succeeded", html)
        Assert.Contains("Arabic " & tag, html)
        Assert.Contains("French " & tag, html)
        Assert.Equal(before + 2, RowCount(html))
    End Sub

    <Fact>
    Public Sub GridEditChangesRow()
        Dim html As String = Nothing
        Dim s = UnderMaster(1, html)
        ' Opening gridedit first shows that dictionary record 3 sits in the grid under master 1.
        ' The post then sends it alone as row 1 with key_count 1.
        Assert.Contains("<input type=""hidden"" name=""x3_DictionaryID"" id=""x3_DictionaryID"" value=""3"" />", Site.Text(s.Get(List & "?a=gridedit")))
        Dim tag = Guid.NewGuid().ToString("N")
        Dim r = s.Post(List & "?a=gridedit", "a_list", "gridupdate", "key_count", "1", "x1_DictionaryID", "3", "x1_CompanyTermsID", "1", "x1_LanguageID", "3", "x1_Terms", "Changed " & tag)
        Assert.Equal(HttpStatusCode.Found, r.StatusCode)
        html = Site.Text(s.Get(List))
        Assert.Contains("Update succeeded", html)
        Assert.Contains("Changed " & tag, html)
        ' This was row 3's earlier text, and it must be gone once the update is saved.
        Assert.DoesNotContain("Les réservations sont confirmées", html)
    End Sub

    <Fact>
    Public Sub GridRowWithoutLanguageIsRefusedAndNothingSaved()
        Dim html As String = Nothing
        Dim s = UnderMaster(1, html)
        Dim tag = Guid.NewGuid().ToString("N")
        Dim fields = {"a_list", "gridinsert", "key_count", "2"}.Concat(AddedRow(1, "1", "1", "Valid " & tag)).Concat(AddedRow(2, "1", "", "No language " & tag)).ToArray()
        Dim r = s.Post(List, fields)
        ' A refused grid post returns 200 with the grid and its error, not a redirect.
        Assert.Equal(HttpStatusCode.OK, r.StatusCode)
        html = Site.Text(r)
        Assert.Contains("<p class=""ewErrorMessage"">Please enter required field - Language ID</p>", html)
        ' The refused row's text is written back into its textarea, so the entry isn't lost.
        Assert.Contains(">No language " & tag & "</textarea>", html)
        ' Cancelling leaves grid mode; the missing tag shows the valid row 1 wasn't saved either.
        html = Site.Text(s.Get(List & "?a=cancel"))
        Assert.DoesNotContain(tag, html)
    End Sub
End Class
