' The site's jobs, tried as a user would against the pages that nginx and fastcgi-mono-server4
' serve with the SQL Server stand-in: run with `bash start.sh dotnet test tests`.
Imports System.Text.RegularExpressions
Imports Xunit

Public Class SiteTests
    Const WrongOldPassword = "كلمة المرور السابقة غير صحيحة"
    Const PasswordChanged = "تم تعديل كلمة المرور الخاصة بك بنجاح"

    ''' <summary>The fields that answer a quiz: question i+1 gets option choices(i), none where it is "-".</summary>
    Shared Function Answers(user As Browser, choices As String) As String()
        Dim fields As New List(Of String)
        For i = 0 To 5
            If choices(i) <> "-"c Then
                Dim tag = user.Options("RadioButtonList" & (i + 1))(Val(choices(i)))
                fields.AddRange({"RadioButtonList" & (i + 1), Regex.Match(tag, "value=""([^""]*)""").Groups(1).Value})
            End If
        Next
        Return fields.ToArray()
    End Function

    ' Four right, question 1 wrong and question 6 left unanswered, which counts as wrong.
    <Theory>
    <InlineData("sem2.aspx", "ImageButton1", "02100-")>
    <InlineData("sem3.aspx", "ImageButton3", "20112-")>
    Public Sub QuizScoresRightAnswersAndCountsUnansweredAsWrong(page As String, score As String, choices As String)
        Dim user = Browser.SignedIn(page)
        user.Click(score, Answers(user, choices))
        Assert.Equal(" 6 / 4", user.Shown("TextBox1"))
    End Sub

    <Theory>
    <InlineData("sem2.aspx", "ImageButton2", "121000")>
    <InlineData("sem3.aspx", "ImageButton1", "101121")>
    Public Sub QuizShowsTheAnswers(page As String, show As String, key As String)
        Dim user = Browser.SignedIn(page)
        user.Click(show, Answers(user, "0-----"))
        For i = 0 To 5
            Assert.Equal(CInt(Val(key(i))), Array.FindIndex(user.Options("RadioButtonList" & (i + 1)), Function(tag) tag.Contains("checked")))
        Next
    End Sub

    <Theory>
    <InlineData("sem2.aspx", "ImageButton3", "/exc.aspx")>
    <InlineData("sem3.aspx", "ImageButton2", "/exc.aspx")>
    <InlineData("upstd.aspx", "ImageButton3", "/stupd.aspx")>
    <InlineData("tquery.aspx", "ImageButton3", "/tquery.aspx")>
    <InlineData("tquery.aspx", "ImageButton4", "/stquery.aspx")>
    <InlineData("tquery.aspx", "ImageButton5", "/addteacher.aspx")>
    <InlineData("tquery.aspx", "ImageButton6", "/addunit.aspx")>
    Public Sub ButtonGoesOn(page As String, button As String, destination As String)
        Dim user = Browser.SignedIn(page)
        user.Click(button)
        Assert.Equal(destination, user.Page)
    End Sub

    <Fact>
    Public Sub TqueryListsTeachersWithTheirCity()
        Dim user = Browser.SignedIn("tquery.aspx")
        Assert.Contains("admin", user.Shown("Label2"))
        Assert.Matches("<td>1</td><td>Ahmad</td><td>Saleh</td>.*<td>Riyadh</td>", user.Html)
    End Sub

    <Fact>
    Public Sub TqueryDeletesTheTeacherWhoseNumberIsTyped()
        Dim user = Browser.SignedIn("tquery.aspx")
        Assert.Contains("3", user.Teachers())
        user.Click("ImageButton1", "TextBox1", "3")
        Assert.Equal("", user.Shown("TextBox1"))
        user.Open("tquery.aspx")
        Assert.DoesNotContain("3", user.Teachers())
        Assert.Contains("1", user.Teachers())
    End Sub

    <Fact>
    Public Sub TqueryDeletesTheTeacherOfTheGridRow()
        Dim user = Browser.SignedIn("tquery.aspx")
        Assert.Contains("2", user.Teachers())
        user.Post(Regex.Match(user.Html, "<td>2</td>.*?name=""(DataGrid1[^""]+)""", RegexOptions.Singleline).Groups(1).Value, "حذف")
        user.Open("tquery.aspx")
        Assert.DoesNotContain("2", user.Teachers())
        Assert.Contains("1", user.Teachers())
    End Sub

    <Fact>
    Public Sub TqueryDeletesNothingForTextThatIsNotANumber()
        Dim user = Browser.SignedIn("tquery.aspx")
        Dim before = user.Teachers()
        user.Click("ImageButton1", "TextBox1", "abc")
        Assert.Equal("abc", user.Shown("TextBox1"))
        user.Open("tquery.aspx")
        Assert.Equal(before, user.Teachers())
    End Sub

    <Fact>
    Public Sub TupdateChangesTheTeachersEmail()
        Dim user = Browser.SignedIn("tupdate.aspx")
        Assert.Equal("1", user.Shown("Label1"))
        Assert.Equal("Ahmad", user.Shown("Label2"))
        user.Click("ImageButton1", "TextBox1", "")
        Assert.Equal("", user.Shown("Label6"))
        user.Click("ImageButton1", "TextBox1", "ahmad.saleh@teachers.school.sa")
        Assert.Equal("تم تعديل البريد الالكتروني الخاصة بك", user.Shown("Label6"))
        Assert.Matches("<td>1</td>(<td>[^<]*</td>){2}<td>ahmad.saleh@teachers.school.sa</td>", Browser.SignedIn("tquery.aspx").Html)
    End Sub

    <Fact>
    Public Sub UpstdChangesThePassword()
        Dim user = Browser.SignedIn("upstd.aspx")
        user.Click("ImageButton1", "TextBox1", "sara1", "TextBox2", "sara22", "TextBox3", "sara22")
        Assert.Equal(PasswordChanged, user.Shown("Label5"))
        user.Click("ImageButton1", "TextBox1", "sara22", "TextBox2", "sara1", "TextBox3", "sara1")
        Assert.Equal(PasswordChanged, user.Shown("Label5"))
    End Sub

    ' The confirmation differs from the new password, so the password stays as it was.
    <Fact>
    Public Sub UpstdRefusesAConfirmationThatDiffersAndChangesNothing()
        Dim user = Browser.SignedIn("upstd.aspx")
        user.Click("ImageButton1", "TextBox1", "sara1", "TextBox2", "sara22", "TextBox3", "sara23")
        Assert.Equal("", user.Shown("Label5"))
        user.Click("ImageButton1", "TextBox1", "sara1", "TextBox2", "sara1", "TextBox3", "sara1")
        Assert.Equal(PasswordChanged, user.Shown("Label5"))
    End Sub

    ' Student 1 types student 2's password: it is not theirs, so nothing changes.
    <Fact>
    Public Sub UpstdRefusesAWrongOldPasswordAndChangesNothing()
        Dim user = Browser.SignedIn("upstd.aspx")
        user.Click("ImageButton1", "TextBox1", "ali2", "TextBox2", "other", "TextBox3", "other")
        Assert.Equal(WrongOldPassword, user.Shown("Label5"))
        user.Click("ImageButton1", "TextBox1", "other", "TextBox2", "sara1", "TextBox3", "sara1")
        Assert.Equal(WrongOldPassword, user.Shown("Label5"))
    End Sub

    <Theory>
    <InlineData("upstd.aspx", "/log.aspx")>
    <InlineData("tupdate.aspx", "/tlogin.aspx")>
    <InlineData("tquery.aspx", "/adminlog.aspx")>
    Public Sub SigningOutEndsTheSession(page As String, signIn As String)
        Dim user = Browser.SignedIn(page)
        user.Post("__EVENTTARGET", "LinkButton2")
        Assert.Equal(signIn, user.Page)
        user.Open(page)
        Assert.Equal(signIn, user.Page)
    End Sub

    <Theory>
    <InlineData("sem2.aspx", "/log.aspx")>
    <InlineData("sem3.aspx", "/log.aspx")>
    <InlineData("upstd.aspx", "/log.aspx")>
    <InlineData("tupdate.aspx", "/tlogin.aspx")>
    <InlineData("tquery.aspx", "/adminlog.aspx")>
    Public Sub PageWithoutSessionGoesToItsSignIn(page As String, signIn As String)
        Dim user As New Browser
        user.Open(page)
        Assert.Equal(signIn, user.Page)
    End Sub
End Class
