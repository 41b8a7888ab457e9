Imports System.Net
Imports System.Text.RegularExpressions
Imports Xunit

' Edit pages of UserType, CompanyBranchDictionary and CompanyFAQDictionary: a mistake is refused and
' saves nothing, a correct edit is saved and read back.
Public Class EditPagesTests
    ''' <summary>
    ''' Reads a textarea's text by name and HTML-decodes it, so escaped characters and markup come
    ''' back as typed. A missing textarea gives an empty string, because a failed match's group
    ''' value is empty.
    ''' </summary>
    Private Shared Function TextArea(html As String, name As String) As String
        Return WebUtility.HtmlDecode(Regex.Match(html, "<textarea name=""" & name & """[^>]*>([^<]*)</textarea>").Groups(1).Value)
    End Function

    ''' <summary>
    ''' Value of the first option marked selected anywhere in the page. With several select lists,
    ''' only the first one counts, and no match gives an empty string.
    ''' </summary>
    Private Shared Function Selected(html As String) As String
        Return Regex.Match(html, "<option value=""([^""]*)"" selected=""selected"">").Groups(1).Value
    End Function

    ''' <summary>
    ''' Each test builds its own Site, so it starts with an empty cookie jar and a new session
    ''' before signing in as admin.
    ''' </summary>
    Private Shared Function SignedIn() As Site
        Dim s As New Site()
        s.SignIn("admin", "admin")
        Return s
    End Function

    <Fact>
    Public Sub UserTypeEditRefusesNonIntegerSortAndSavesNameAndSort()
        Dim s = SignedIn()
        Const url = "/Admin/UserTypeedit.aspx"
        ' Sort is posted as text that is not a number. The page answers 200 with the error message
        ' instead of the redirect a save gives.
        Dim r = s.Post(url, "t", "UserType", "a_edit", "U", "x_UserTypeID", "3", "x_UserTypeName", "Agent Desk", "x_Sort", "abc", "btnAction", "Save")
        Assert.Equal(HttpStatusCode.OK, r.StatusCode)
        Assert.Contains("<p class=""ewErrorMessage"">Incorrect integer - Sort</p>", Site.Text(r))
        ' Rereading record 3 shows the name is still the stored one. So a refused form saves no
        ' field at all, not even the valid name posted with it.
        Assert.Equal("Agent", Site.Field(Site.Text(s.Get(url & "?UserTypeID=3")), "x_UserTypeName"))

        r = s.Post(url, "t", "UserType", "a_edit", "U", "x_UserTypeID", "3", "x_UserTypeName", "Agent Desk", "x_Sort", "30", "btnAction", "Save")
        ' A saved edit redirects to the list with a path-only Location, so the whole value can be
        ' compared exactly.
        Assert.Equal("/Admin/UserTypelist.aspx", r.Headers.Location.OriginalString)
        Dim html = Site.Text(s.Get(url & "?UserTypeID=3"))
        Assert.Equal("Agent Desk", Site.Field(html, "x_UserTypeName"))
        Assert.Equal("30", Site.Field(html, "x_Sort"))
    End Sub

    <Fact>
    Public Sub BranchDictionaryEditRefusesEmptyAddressAndSavesNameAndAddress()
        Dim s = SignedIn()
        Const url = "/Admin/CompanyBranchDictionaryedit.aspx"
        ' zName is changed while Address is posted empty. The required-field check refuses the
        ' whole form.
        Dim r = s.Post(url, "t", "CompanyBranchDictionary", "a_edit", "U", "x_DictionaryID", "3", "x_BranchID", "1", "x_LanguageID", "3", "x_zName", "Agence", "x_Address", "", "btnAction", "Save")
        Assert.Equal(HttpStatusCode.OK, r.StatusCode)
        Assert.Contains("Please enter required field - Address", Site.Text(r))
        ' zName is rendered as a textarea rather than an input, which is why TextArea is used here
        ' instead of Site.Field. The stored value is unchanged after the refusal.
        Assert.Equal("Siège social", TextArea(Site.Text(s.Get(url & "?DictionaryID=3")), "x_zName"))

        ' The ampersand in the name is form-encoded on the way in and HTML-escaped inside the
        ' textarea on the way out. TextArea decodes it, so the raw text can be compared.
        r = s.Post(url, "t", "CompanyBranchDictionary", "a_edit", "U", "x_DictionaryID", "3", "x_BranchID", "1", "x_LanguageID", "3", "x_zName", "Agence & Co", "x_Address", "1 rue de la Paix", "btnAction", "Save")
        Assert.Equal("/Admin/CompanyBranchDictionarylist.aspx", r.Headers.Location.OriginalString)
        Dim html = Site.Text(s.Get(url & "?DictionaryID=3"))
        Assert.Equal("Agence & Co", TextArea(html, "x_zName"))
        Assert.Equal("1 rue de la Paix", TextArea(html, "x_Address"))
    End Sub

    <Fact>
    Public Sub FAQDictionaryEditRefusesEmptyQuestionAndSavesLanguageQuestionAndMarkedUpAnswer()
        Dim s = SignedIn()
        Const url = "/Admin/CompanyFAQDictionaryedit.aspx"
        ' The question is empty, so nothing is saved. The first selected option on the page still
        ' reads 3 afterwards, and after the valid save below it reads 1, matching the posted
        ' LanguageID.
        Dim r = s.Post(url, "t", "CompanyFAQDictionary", "a_edit", "U", "x_FAQID", "1", "x_LanguageID", "1", "x_Question", "", "x_Answer", "x", "x_DictionaryID", "3", "btnAction", "Save")
        Assert.Equal(HttpStatusCode.OK, r.StatusCode)
        Assert.Contains("Please enter required field - Question", Site.Text(r))
        Assert.Equal("3", Selected(Site.Text(s.Get(url & "?DictionaryID=3"))))

        ' The answer carries HTML tags. It has to be stored and rendered escaped in the textarea
        ' for the decoded text to equal the exact markup posted.
        r = s.Post(url, "t", "CompanyFAQDictionary", "a_edit", "U", "x_FAQID", "1", "x_LanguageID", "1", "x_Question", "How do I pay?", "x_Answer", "<p>Yes, <b>48 hours</b> before.</p>", "x_DictionaryID", "3", "btnAction", "Save")
        Assert.Equal("/Admin/CompanyFAQDictionarylist.aspx", r.Headers.Location.OriginalString)
        Dim html = Site.Text(s.Get(url & "?DictionaryID=3"))
        Assert.Equal("1", Selected(html))
        Assert.Equal("How do I pay?", TextArea(html, "x_Question"))
        Assert.Equal("<p>Yes, <b>48 hours</b> before.</p>", TextArea(html, "x_Answer"))
    End Sub
End Class
