Imports System.Data.SqlServerCe
Imports System.Web.SessionState
Imports System.Web

Partial Public Class WebForm1
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Each page instance opens its own connection, and the data file is resolved through the
    ''' DataDirectory substitution.
    ''' </summary>
    Dim con As New SqlCeConnection _
    ("Data Source='|DataDirectory|MyData.sdf'")
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' The account is inserted only when the password and its confirmation match.
        If WebTextEditor2.Text = WebTextEditor3.Text Then
            Dim com As New SqlCeCommand("Insert Into Users (User_Nick, User_Pass) values (@nick, @pass)", con)
            com.Parameters.AddWithValue("@nick", WebTextEditor1.Text)
            ' Declaring the bound as 15 gives a 16-byte salt.
            Dim salt(15) As Byte
            RandomNumberGenerator.Create().GetBytes(salt)
            ' Stored as "salt:hash" in Base64 from PBKDF2 with SHA-256 and 10000 iterations: 16
            ' bytes give 24 characters, 32 bytes give 44, so 69 in all.
            com.Parameters.AddWithValue("@pass", Convert.ToBase64String(salt) & ":" & Convert.ToBase64String(New Rfc2898DeriveBytes(WebTextEditor2.Text, salt, 10000, HashAlgorithmName.SHA256).GetBytes(32)))
            con.Open()
            Try
                com.ExecuteNonQuery()
            Finally
                ' The connection closes even when the insert throws.
                con.Close()
            End Try
            Label1.Text = "New Account Created"
            Label1.Visible = True
            Response.Redirect("login.aspx")
        Else
            ' When they differ, nothing is written to the database.
            Label1.Text = "Passwords do not match"
            Label1.Visible = True
        End If

    End Sub
End Class
