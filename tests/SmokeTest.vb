Imports Xunit

Public Class SmokeTest
    <Fact>
    Public Sub LoginPageAnswers()
        Dim r = New Site().Get("/Admin/login.aspx")
        Assert.Equal(Net.HttpStatusCode.OK, r.StatusCode)
    End Sub
End Class
