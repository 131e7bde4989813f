''' <summary>
''' Stands in for the sign-in of the teachers in the larger program: it checks no password,
''' keeps what was typed in Session and goes on to tupdate.aspx.
''' </summary>
Public Class tlogin
    Inherits System.Web.UI.Page
    Protected WithEvents TextBox1 As System.Web.UI.WebControls.TextBox
    Protected WithEvents TextBox2 As System.Web.UI.WebControls.TextBox
    Protected WithEvents Button1 As System.Web.UI.WebControls.Button

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Session("username_teach") = TextBox1.Text
        Session("tno") = TextBox2.Text
        Response.Redirect("tupdate.aspx")
    End Sub
End Class
