Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.OleDb
Imports System.Data.SqlDbType
Imports System.Data.SqlClient

Imports System.Web.UI
''' <summary>
''' Student page for changing a password. The old password typed in TextBox1 is checked against the
''' row returned by check_pass_std for the student number in session. When it matches, update_pass
''' stores TextBox2 through updatepass_std.
''' </summary>
Public Class upstd
    Inherits System.Web.UI.Page
    Dim dr As SqlDataReader

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A missing or empty username sends the visitor to log.aspx, and Redirect stops the rest
        ' of the page from running.
        If Session("username") = "" Then Response.Redirect("log.aspx")
        Label9.Text = Session("username")
    End Sub


    Private Sub ImageButton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        If Not Page.IsValid Then Exit Sub
        Dim ad As SqlClient.SqlConnection
        Dim cmd As SqlClient.SqlCommand
        ad = New SqlClient.SqlConnection(ConfigurationManager.ConnectionStrings("E_science").ConnectionString)
        cmd = New SqlClient.SqlCommand("check_pass_std", ad)
        cmd.CommandType = CommandType.StoredProcedure
        ' Session("stno") is passed as an Object, and SqlClient converts it to an integer when the
        ' command executes.
        cmd.Parameters.Add("@user", SqlDbType.Int).Value = Session("stno")
        ad.Open()
        dr = cmd.ExecuteReader
        ' Each returned row is checked in turn. With no rows, Label5 is left unchanged. With
        ' several rows, Label5 ends up showing the last row's outcome, and update_pass may run
        ' more than once.
        While dr.Read()
            Try
                ' An exception raised by this comparison, for example from a null password column,
                ' is absorbed by the empty Catch, and the loop moves on to the next row.
                If dr.Item("password") = TextBox1.Text Then
                    Label5.Text = ""
                    update_pass()
                Else
                    Label5.Text = "كلمة المرور السابقة غير صحيحة"
                End If
            Catch ex As Exception
            End Try
        End While
        ' The reader is closed before its connection, because the reader holds that connection for
        ' as long as it is open.
        dr.Close()
        ad.Close()
    End Sub

    Private Sub InitializeComponent()

    End Sub
    ''' <summary>
    ''' Opens its own connection, separate from the one still held by the caller's open reader. It
    ''' stores TextBox2 as the new password for Session("stno"). On failure it closes the connection
    ''' and leaves Label5 empty, because the caller has already cleared it.
    ''' </summary>
    Public Sub update_pass()
        Dim ad As SqlClient.SqlConnection = Nothing
        Dim cmd As SqlClient.SqlCommand
        Dim par3 As SqlClient.SqlParameter
        Dim par4 As SqlClient.SqlParameter

        Try
            ad = New SqlClient.SqlConnection(ConfigurationManager.ConnectionStrings("E_science").ConnectionString)
            cmd = New SqlClient.SqlCommand("updatepass_std", ad)
            cmd.CommandType = CommandType.StoredProcedure
            par3 = New SqlClient.SqlParameter("@user", SqlDbType.Int, 20)
            ' The new password parameter is declared VarChar with a size of 20.
            par4 = New SqlClient.SqlParameter("@pass1", SqlDbType.VarChar, 20)
            par3.Direction = ParameterDirection.Input
            par4.Direction = ParameterDirection.Input
            cmd.Parameters.Add(par3)
            cmd.Parameters.Add(par4)
            ad.Open()
            par4.Value = TextBox2.Text
            par3.Value = Session("stno")
            cmd.ExecuteNonQuery()
            ad.Close()
            Label5.Text = "تم تعديل كلمة المرور الخاصة بك بنجاح"
        Catch ex As Exception
            If ad IsNot Nothing Then ad.Close()
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub ImageButton3_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton3.Click
        ' Sends the student to stupd.aspx.
        Response.Redirect("stupd.aspx")
    End Sub

    ''' <summary>
    ''' Clears and abandons the session, then returns to log.aspx, where Page_Load's guard applies
    ''' again.
    ''' </summary>
    Private Sub LinkButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkButton2.Click
        Session.RemoveAll()
        Session.Abandon()
        Response.Redirect("log.aspx")

    End Sub
End Class
