Imports System.Data.SqlServerCe
Imports System.Web.SessionState
Imports System.Web

Partial Public Class WebForm1
    Inherits System.Web.UI.Page


    Dim con As New SqlCeConnection _
    ("Data Source='|DataDirectory|MyData.sdf'")
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If WebTextEditor2.Text = WebTextEditor3.Text Then
            Dim com As New SqlCeCommand("Insert Into Users (User_Nick, User_Pass) values (@nick, @pass)", con)
            com.Parameters.AddWithValue("@nick", WebTextEditor1.Text)
            com.Parameters.AddWithValue("@pass", WebTextEditor2.Text)
            con.Open()
            com.ExecuteNonQuery()
            con.Close()
            Label1.Text = "New Account Created"
            Label1.Visible = True
            Response.Redirect("login.aspx")
        Else
            Label1.Text = "Passwords do not match"
            Label1.Visible = True
        End If

    End Sub
End Class
