Imports System.Data.SqlClient
''' <summary>
''' Page that lists teachers joined with their city names in DataGrid1 and deletes teacher rows by
''' number, either from a grid row's delete command or from the number typed in TextBox1.
''' </summary>
Public Class tquery
    Inherits System.Web.UI.Page
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents TextBox1 As System.Web.UI.WebControls.TextBox
    Protected WithEvents DataGrid1 As System.Web.UI.WebControls.DataGrid
    Protected WithEvents ImageButton1 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents RequiredFieldValidator1 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents RegularExpressionValidator1 As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents ValidationSummary1 As System.Web.UI.WebControls.ValidationSummary
    Protected WithEvents ValidationSummary2 As System.Web.UI.WebControls.ValidationSummary
    Protected WithEvents Label2 As System.Web.UI.WebControls.Label
    Protected WithEvents ImageButton6 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton5 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton4 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton3 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents LinkButton2 As System.Web.UI.WebControls.LinkButton
    ''' <summary>
    ''' InitializeComponent gives both adapters the same select command, so each Fill runs the
    ''' teacher-cities join.
    ''' </summary>
    Dim datadapter2 As SqlDataAdapter
    Dim datadapter1 As SqlDataAdapter
    Dim dataset As DataSet
    ''' <summary>
    ''' Shared by the select and delete commands; each handler opens and closes it around its own
    ''' database work.
    ''' </summary>
    Dim conn As SqlConnection
    Dim com As SqlCommand
    Dim delcom As SqlCommand

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.com = New System.Data.SqlClient.SqlCommand
        Me.conn = New System.Data.SqlClient.SqlConnection
        Me.datadapter2 = New System.Data.SqlClient.SqlDataAdapter
        Me.datadapter1 = New System.Data.SqlClient.SqlDataAdapter
        Me.dataset = New System.Data.DataSet
        Me.delcom = New System.Data.SqlClient.SqlCommand
        CType(Me.dataset, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'com
        '
        Me.com.CommandText = "select tno  as 'رقم الهوية ',fname as 'الاسم الاول ', lname as  'اسم العائلة '," & _
         " email as 'البريد الالكتروني ',gender as 'الجنس ',cityname as 'المدينة ' f" & _
         "rom teacher,cities where teacher.cityno=cities.cityno"
        Me.com.Connection = Me.conn
        '
        'conn
        '
        Me.conn.ConnectionString = ConfigurationManager.ConnectionStrings("E_science").ConnectionString
        '
        'datadapter2
        '
        Me.datadapter2.SelectCommand = Me.com
        '
        'datadapter1
        '
        Me.datadapter1.SelectCommand = Me.com
        '
        'dataset
        '
        Me.dataset.DataSetName = "NewDataSet"
        Me.dataset.Locale = New System.Globalization.CultureInfo("ar-SA")
        '
        'delcom
        '
        Me.delcom.CommandText = "delete from teacher where tno=@tno"
        Me.delcom.Connection = Me.conn
        Me.delcom.Parameters.Add(New System.Data.SqlClient.SqlParameter("@tno", System.Data.SqlDbType.Int, 9))
        CType(Me.dataset, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' Builds the connection, commands and dataset on every request, before Page_Load uses them.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Counts postbacks in the application-wide "counter" item; Lock and UnLock keep
            ' concurrent requests from losing increments.
            If Page.IsPostBack = True Then
                Application.Lock()
                Application.Item("counter") += 1
                Application.UnLock()
            End If
            Label2.Text = "مرحبابك يا    " & Session.Item("username_ins")
            ' An empty or missing username_ins session value sends the user to the login page; any
            ' exception here is swallowed so the code below still runs.
            If (Session.Item("username_ins") = "") Then
                Response.Redirect("adminlog.aspx")
            End If
        Catch ex As Exception
        End Try
        Try
            ' Runs on every request, postbacks included, so the grid is refilled and rebound
            ' before any click handler runs.
            conn.Open()
            datadapter1.Fill(dataset, "teacher")
            datadapter2.Fill(dataset, "cities")
            DataGrid1.DataSource = dataset
            DataGrid1.DataMember = "teacher"
            DataGrid1.DataBind()
            conn.Close()
        Catch ex As Exception
            ' Closing in the catch keeps a failed fill or bind from leaving the connection open.
            conn.Close()
        End Try
    End Sub

    Private Sub DataGrid1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Takes the teacher number from the grid's DataKeys at the clicked row's index; for example,
    ''' the third row reads DataKeys(2).
    ''' </summary>
    Private Sub DataGrid1_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.DeleteCommand
        Try
            delcom.Parameters("@tno").Value = DataGrid1.DataKeys.Item(e.Item.ItemIndex)
            conn.Open()
            delcom.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            conn.Close()
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ImageButton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click

        Try
            ' CInt throws on non-numeric text, which jumps to the catch and leaves TextBox1
            ' unchanged; the box is cleared only after the delete executes.
            delcom.Parameters("@tno").Value = CInt(TextBox1.Text)
            conn.Open()
            delcom.ExecuteNonQuery()
            conn.Close()
            TextBox1.Text = ""
        Catch ex As Exception
            conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Each image button redirects to another page; this one reloads the current page.
    ''' </summary>
    Private Sub ImageButton3_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton3.Click
        Response.Redirect("tquery.aspx")
    End Sub

    Private Sub ImageButton4_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton4.Click
        Response.Redirect("stquery.aspx")
    End Sub

    Private Sub ImageButton5_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton5.Click
        Response.Redirect("addteacher.aspx")
    End Sub

    Private Sub ImageButton6_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton6.Click
        Response.Redirect("addunit.aspx")
    End Sub

    Private Sub LinkButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkButton2.Click
        ' Clears and ends the session, so the username check in Page_Load sends later requests to
        ' the login page.
        Session.RemoveAll()
        Session.Abandon()
        Response.Redirect("adminlog.aspx")
    End Sub
End Class
