Imports System.Data.SqlServerCe
Imports System.Net
Imports System.Net.Http
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
Imports Xunit

' Registers through WebForm1.aspx on the site that test.sh serves.
Public Class RegisterTests

    ''' <summary>
    ''' The port comes from the PORT variable, or 8080 when it is unset.
    ''' </summary>
    Private Shared ReadOnly Url As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("PORT"), "8080") & "/WebForm1.aspx"

    Private Shared Function Register(ByVal nick As String, ByVal pass As String, ByVal confirm As String) As HttpResponseMessage
        ' Redirects are not followed, so the caller sees the 302 that a successful registration
        ' sends.
        Using client As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False})
            ' The page is fetched first because a Web Forms postback must send back its
            ' __VIEWSTATE and __EVENTVALIDATION values, which the regexes copy out. The
            ' ctl00$MainContent$ names address controls inside the master page's content area, and
            ' sending Button1's value raises its click.
            Dim page = client.GetStringAsync(Url).Result
            Dim form As New Dictionary(Of String, String) From {
                {"__VIEWSTATE", Regex.Match(page, "id=""__VIEWSTATE"" value=""([^""]*)""").Groups(1).Value},
                {"__EVENTVALIDATION", Regex.Match(page, "id=""__EVENTVALIDATION"" value=""([^""]*)""").Groups(1).Value},
                {"ctl00$MainContent$WebTextEditor1", nick},
                {"ctl00$MainContent$WebTextEditor2", pass},
                {"ctl00$MainContent$WebTextEditor3", confirm},
                {"ctl00$MainContent$Button1", "Register"}}
            Return client.PostAsync(Url, New FormUrlEncodedContent(form)).Result
        End Using
    End Function

    Private Shared Function StoredPass(ByVal nick As String) As Object
        ' Reads the database that the running site uses, not a temporary one; ExecuteScalar gives
        ' Nothing when no row has that nick.
        Using con As New SqlCeConnection("Data Source=" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../WebApplication5/App_Data/MyData.sdf"))
            Dim com As New SqlCeCommand("SELECT User_Pass FROM Users WHERE User_Nick = @nick", con)
            com.Parameters.AddWithValue("@nick", nick)
            con.Open()
            Return com.ExecuteScalar()
        End Using
    End Function

    <Fact>
    Public Sub MatchingPasswordsStoreTheUserAndRedirectToLogin()
        ' A GUID suffix keeps the nick unused even though the site's database keeps users from
        ' earlier runs.
        Dim nick = "nick" & Guid.NewGuid().ToString("N")
        Dim response = Register(nick, "secret", "secret")
        Assert.Equal(HttpStatusCode.Redirect, response.StatusCode)
        Assert.EndsWith("/login.aspx", response.Headers.Location.ToString())
        ' The stored value is a base64 salt and a base64 hash joined by a colon. The hash is
        ' rebuilt with PBKDF2 over SHA-256, 10000 rounds and 32 bytes, so changing any of these
        ' settings fails this test.
        Dim stored = CStr(StoredPass(nick)).Split(":"c)
        Assert.Equal(Convert.ToBase64String(New Rfc2898DeriveBytes("secret", Convert.FromBase64String(stored(0)), 10000, HashAlgorithmName.SHA256).GetBytes(32)), stored(1))
    End Sub

    <Fact>
    Public Sub MismatchedPasswordsShowTheMessageAndStoreNothing()
        Dim nick = "nick" & Guid.NewGuid().ToString("N")
        Dim response = Register(nick, "secret", "other")
        ' A mismatch answers with the page itself (200) rather than a redirect.
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Assert.Contains("Passwords do not match", response.Content.ReadAsStringAsync().Result)
        Assert.Null(StoredPass(nick))
    End Sub

End Class
