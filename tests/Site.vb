Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

' A browser's view of the running site: cookies kept, redirects not followed (tests look at Location).
Public Class Site
    ''' <summary>
    ''' Every request from this Site goes through this client, so its handler's cookie container
    ''' carries the session from one call to the next.
    ''' </summary>
    Public ReadOnly Client As HttpClient

    Public Sub New()
        Dim handler As New HttpClientHandler With {.CookieContainer = New CookieContainer(), .AllowAutoRedirect = False}
        ' SITE_URL chooses the server. When it is unset, the local address on port 8080 is used.
        Client = New HttpClient(handler) With {.BaseAddress = New Uri(If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080"))}
    End Sub

    Public Function [Get](url As String) As HttpResponseMessage
        ' Blocks until the response arrives and returns it as is, redirects included, since
        ' auto-redirect is off.
        Return Client.GetAsync(url).Result
    End Function

    Public Function Post(url As String, ParamArray fields() As String) As HttpResponseMessage
        Dim pairs As New List(Of KeyValuePair(Of String, String))
        ' Fields are read as name, value pairs, so the count must be even. A name may repeat, as
        ' key_m does to select several records.
        For i = 0 To fields.Length - 1 Step 2
            pairs.Add(New KeyValuePair(Of String, String)(fields(i), fields(i + 1)))
        Next
        Return Client.PostAsync(url, New FormUrlEncodedContent(pairs)).Result
    End Function

    Public Function SignIn(user As String, password As String) As HttpResponseMessage
        ' rememberme is sent empty here. The auto-login test posts its own login with rememberme
        ' set to 1.
        Return Post("/Admin/login.aspx", "username", user, "password", password, "rememberme", "", "btnAction", "Login")
    End Function

    Public Shared Function Text(r As HttpResponseMessage) As String
        Return r.Content.ReadAsStringAsync().Result
    End Function

    ' Value of the input whose name or id is given, or Nothing.
    Public Shared Function Field(html As String, name As String) As String
        ' The name is regex-escaped and matched against either attribute, ignoring case. The first
        ' matching input in the page wins.
        Dim tag = Regex.Match(html, "<input[^>]*\b(name|id)=""" & Regex.Escape(name) & """[^>]*>", RegexOptions.IgnoreCase)
        If Not tag.Success Then Return Nothing
        Dim v = Regex.Match(tag.Value, "\bvalue=""([^""]*)""", RegexOptions.IgnoreCase)
        ' An input without a value attribute gives an empty string, so a missing input can still
        ' be told apart by Nothing.
        Return If(v.Success, WebUtility.HtmlDecode(v.Groups(1).Value), "")
    End Function
End Class
