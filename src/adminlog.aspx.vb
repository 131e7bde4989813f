''' <summary>
''' Stands in for the sign-in of the administrators in the larger program: it checks no password,
''' keeps what was typed in Session and goes on to tquery.aspx.
''' </summary>
Public Class adminlog
    Inherits System.Web.UI.Page
    Protected WithEvents TextBox1 As System.Web.UI.WebControls.TextBox
    Protected WithEvents Button1 As System.Web.UI.WebControls.Button

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Session("username_ins") = TextBox1.Text
        Response.Redirect("tquery.aspx")
    End Sub
End Class
