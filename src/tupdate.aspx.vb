Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.OleDb
Imports System.Data.SqlDbType
Imports System.Data.SqlClient

Imports System.Web.UI
''' <summary>
''' Teacher page that changes the signed-in teacher's email address. It calls the up_teachermail
''' stored procedure with the teacher number kept in session.
''' </summary>
Public Class tupdate
    Inherits System.Web.UI.Page
    Dim dr As SqlDataReader
#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' On postback, this bumps the application-wide counter. Next it sets the greeting, then sends
    ''' the user to the login page when username_teach is missing. A missing session value compares
    ''' equal to "" under VB's late-bound comparison.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Page.IsPostBack Then
            ' Lock and UnLock make the read-add-write a single step, so two simultaneous postbacks
            ' cannot both read, say, 5 and both store 6. An unset counter starts from Nothing, and
            ' Nothing + 1 gives 1.
            Application.Lock()
            Application("counter") += 1
            Application.UnLock()
        End If
        Label7.Text = "مرحبا بك يا    " & Session("username_teach")
        ' Response.Redirect ends the response by default, so the labels below are only filled for
        ' a signed-in teacher.
        If Session("username_teach") = "" Then Response.Redirect("tlogin.aspx")
        Label1.Text = Session("tno")
        Label2.Text = Session("username_teach")
    End Sub

    ''' <summary>
    ''' Nothing is saved unless every validator on the page passes.
    ''' </summary>
    Private Sub ImageButton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        If Not Page.IsValid Then Exit Sub
        Dim ad As SqlClient.SqlConnection = Nothing
        Dim cmd As SqlClient.SqlCommand
        Dim par3 As SqlClient.SqlParameter
        Dim par4 As SqlClient.SqlParameter
        ' Any exception is caught and only the connection is closed. Label6 then keeps its
        ' previous text, so a failure shows no message.
        Try
            ad = New SqlClient.SqlConnection(ConfigurationManager.ConnectionStrings("E_science").ConnectionString)
            cmd = New SqlClient.SqlCommand("up_teachermail", ad)
            cmd.CommandType = CommandType.StoredProcedure
            par3 = New SqlClient.SqlParameter("@tno", SqlDbType.Int, 20)
            par4 = New SqlClient.SqlParameter("@mail", SqlDbType.VarChar, 254)
            par3.Direction = ParameterDirection.Input
            par4.Direction = ParameterDirection.Input
            cmd.Parameters.Add(par3)
            cmd.Parameters.Add(par4)
            ad.Open()
            par4.Value = TextBox1.Text
            ' Both values only need to be set before ExecuteNonQuery, which is why assigning them
            ' after Open works.
            par3.Value = Session("tno")
            cmd.ExecuteNonQuery()
            ad.Close()
            Label6.Text = "تم تعديل البريد الالكتروني الخاصة بك"
        Catch ex As Exception
            If ad IsNot Nothing Then ad.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Logout clears and abandons the session, so any later request to a protected page goes back
    ''' to the login page.
    ''' </summary>
    Private Sub LinkButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkButton2.Click
        Session.RemoveAll()
        Session.Abandon()
        Response.Redirect("tlogin.aspx")
    End Sub
End Class
