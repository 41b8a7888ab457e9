Imports System.Net
Imports System.Net.Http
Imports Xunit

Public Class SecurityTests
    <Fact>
    Public Sub AnonymousUserSignsInAndLandsOnRequestedPage()
        Dim s As New Site()
        ' Without a signed-in session, a protected page redirects to login.
        Dim r = s.Get("/Admin/Currencyedit.aspx?CurrencyID=1")
        Assert.Equal(HttpStatusCode.Found, r.StatusCode)
        Assert.EndsWith("/Admin/login.aspx", r.Headers.Location.OriginalString)
        ' The login answer redirects to the page first asked for, remembered from the refused
        ' request in the same session.
        r = s.SignIn("admin", "admin")
        Assert.Equal(HttpStatusCode.Found, r.StatusCode)
        Assert.Equal("/Admin/Currencyedit.aspx?CurrencyID=1", r.Headers.Location.OriginalString)
        Assert.Equal(HttpStatusCode.OK, s.Get(r.Headers.Location.OriginalString).StatusCode)
    End Sub

    <Fact>
    Public Sub WrongPasswordAndEmptyUserNameAreRefused()
        Dim s As New Site()
        ' A refused sign-in answers 200 with the login page and its message instead of
        ' redirecting.
        Dim r = s.SignIn("admin", "wrong")
        Assert.Equal(HttpStatusCode.OK, r.StatusCode)
        Assert.Contains("Incorrect user name or password", Site.Text(r))
        r = s.SignIn("", "admin")
        Assert.Equal(HttpStatusCode.OK, r.StatusCode)
        Assert.Contains("Please enter user name", Site.Text(r))
        ' After both failures, the session still has no access to the protected page.
        Assert.Equal(HttpStatusCode.Found, s.Get("/Admin/Currencyedit.aspx?CurrencyID=1").StatusCode)
    End Sub

    <Fact>
    Public Sub RememberMeCookieAloneSignsInNewSession()
        ' Signing in with rememberme=1 sets an auto-login cookie. Only its name=value part, before
        ' the first semicolon, is kept.
        Dim r = New Site().Post("/Admin/login.aspx", "username", "admin", "password", "admin", "rememberme", "1", "btnAction", "Login")
        Dim cookie = r.Headers.GetValues("Set-Cookie").First(Function(c) c.StartsWith("Travel_System_Centralized_AutoLogin=")).Split(";"c)(0)
        Dim req As New HttpRequestMessage(HttpMethod.Get, "/Admin/Currencyedit.aspx?CurrencyID=1")
        req.Headers.Add("Cookie", cookie)
        ' A fresh Site with no session sends just that cookie header, and the page opens. So the
        ' cookie alone is enough to sign in.
        Assert.Equal(HttpStatusCode.OK, New Site().Client.SendAsync(req).Result.StatusCode)
    End Sub

    <Fact>
    Public Sub UserWithoutEditRightIsSentAway()
        Dim s As New Site()
        ' The guest account signs in but lacks the edit right, so the edit page sends it to the
        ' matching list page.
        s.SignIn("guest", "guest")
        Dim r = s.Get("/Admin/Clientedit.aspx?ClientID=1")
        Assert.Equal(HttpStatusCode.Found, r.StatusCode)
        Assert.EndsWith("/Admin/Clientlist.aspx", r.Headers.Location.OriginalString)
    End Sub
End Class
