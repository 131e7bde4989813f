''' <summary>
''' Stands in for the sign-in of the students in the larger program: it checks no password,
''' keeps what was typed in Session and goes on to upstd.aspx.
''' </summary>
Public Class log
    Inherits System.Web.UI.Page
    Protected WithEvents TextBox1 As System.Web.UI.WebControls.TextBox
    Protected WithEvents TextBox2 As System.Web.UI.WebControls.TextBox
    Protected WithEvents Button1 As System.Web.UI.WebControls.Button

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Session("username") = TextBox1.Text
        Session("stno") = TextBox2.Text
        Response.Redirect("upstd.aspx")
    End Sub
End Class
