''' <summary>
''' Serves a second six-question quiz page with the same sign-in check and shared postback counter
''' as the other quiz pages, but with its own answer key. Page_Load redirects visitors who have no
''' session username before any button handler runs. The three image buttons are wired differently
''' here: ImageButton1 reveals the key, ImageButton3 scores, and ImageButton2 leaves for exc.aspx.
''' Both checking handlers carry their own copy of the key.
''' </summary>
Public Class sem3
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents Label2 As System.Web.UI.WebControls.Label
    Protected WithEvents Label3 As System.Web.UI.WebControls.Label
    Protected WithEvents Label4 As System.Web.UI.WebControls.Label
    Protected WithEvents Label5 As System.Web.UI.WebControls.Label
    Protected WithEvents Label6 As System.Web.UI.WebControls.Label
    Protected WithEvents RadioButtonList1 As System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents RadioButtonList2 As System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents RadioButtonList3 As System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents RadioButtonList4 As System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents RadioButtonList5 As System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents RadioButtonList6 As System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents TextBox1 As System.Web.UI.WebControls.TextBox
    Protected WithEvents ImageButton1 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton2 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton3 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents Label7 As System.Web.UI.WebControls.Label

    'This placeholder declaration is required by the Web Form Designer.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Each postback adds one to the counter shared by all sessions. Any exception in this block is
    ''' caught and discarded, so the page still renders.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If (Page.IsPostBack) Then
                Application.Lock()
                Application("counter") += 1
                Application.UnLock()
            End If
            ' A username that is missing (Nothing) or empty sends the visitor to the login page.
            If (Session.Item("username") = "") Then
                Response.Redirect("log.aspx")
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Every list not already on its keyed index is set to it, so after this postback each question
    ''' shows its expected answer.
    ''' </summary>
    Private Sub ImageButton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        Dim count As Integer = 0
        ' Key by zero-based item index: lists one to six expect 1, 0, 1, 1, 2, 1.
        If (RadioButtonList1.SelectedIndex = 1) Then
            count = count + 1
        Else
            RadioButtonList1.SelectedIndex = 1

        End If
        If (RadioButtonList2.SelectedIndex = 0) Then
            count = count + 1
        Else
            RadioButtonList2.SelectedIndex = 0
        End If
        If (RadioButtonList3.SelectedIndex = 1) Then
            count = count + 1
        Else
            RadioButtonList3.SelectedIndex = 1

        End If
        If (RadioButtonList4.SelectedIndex = 1) Then
            count = count + 1
        Else
            RadioButtonList4.SelectedIndex = 1

        End If
        If (RadioButtonList5.SelectedIndex = 2) Then
            count = count + 1
        Else
            RadioButtonList5.SelectedIndex = 2

        End If
        If (RadioButtonList6.SelectedIndex = 1) Then
            count = count + 1
        Else
            RadioButtonList6.SelectedIndex = 1

        End If
    End Sub

    ''' <summary>
    ''' Counts the lists whose selection equals the key and leaves the selections as they are. For
    ''' example, answering 1, 0, 0, 1, 2, 1 matches five lists.
    ''' </summary>
    Private Sub ImageButton3_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton3.Click
        Dim count As Integer = 0
        If (RadioButtonList1.SelectedIndex = 1) Then
            count = count + 1
        End If
        If (RadioButtonList2.SelectedIndex = 0) Then
            count = count + 1
        End If
        If (RadioButtonList3.SelectedIndex = 1) Then
            count = count + 1
        End If
        If (RadioButtonList4.SelectedIndex = 1) Then
            count = count + 1
        End If
        If (RadioButtonList5.SelectedIndex = 2) Then
            count = count + 1
        End If
        If (RadioButtonList6.SelectedIndex = 1) Then
            count = count + 1
        End If
        ' The fixed total comes before the score, so that example displays " 6 / 5".
        TextBox1.Text = " 6 / " & count
    End Sub

    ''' <summary>
    ''' The selections are not stored or scored before leaving the page.
    ''' </summary>
    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Response.Redirect("exc.aspx")
    End Sub

End Class
