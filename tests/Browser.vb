Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

''' <summary>A user of the served site: keeps the session cookie and posts a page's form back.</summary>
Public Class Browser
    ReadOnly Client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer}) With
        {.BaseAddress = New Uri("http://127.0.0.1:8080/")}
    ''' <summary>The path of the page shown last, after any redirect, and its HTML.</summary>
    Public Page, Html As String

    ''' <summary>Signs in on the sign-in page of the given page, then opens it.</summary>
    Public Shared Function SignedIn(page As String) As Browser
        Dim user As New Browser
        Select Case page
            Case "tquery.aspx" : user.Open("adminlog.aspx") : user.Post("TextBox1", "admin", "Button1", "x")
            Case "tupdate.aspx" : user.Open("tlogin.aspx") : user.Post("TextBox1", "Ahmad", "TextBox2", "1", "Button1", "x")
            Case Else : user.Open("log.aspx") : user.Post("TextBox1", "Sara", "TextBox2", "1", "Button1", "x")
        End Select
        user.Open(page)
        Return user
    End Function

    Public Sub Open(path As String)
        Answer(Client.GetAsync(path).Result)
    End Sub

    ''' <summary>Posts the form of the page shown last: its hidden fields, then the given names and values.</summary>
    Public Sub Post(ParamArray fields As String())
        Dim form = Regex.Matches(Html, "type=""hidden"" name=""([^""]+)"" id=""[^""]*"" value=""([^""]*)""").
            ToDictionary(Function(m) m.Groups(1).Value, Function(m) WebUtility.HtmlDecode(m.Groups(2).Value))
        For i = 0 To fields.Length - 1 Step 2
            form(fields(i)) = fields(i + 1)
        Next
        Answer(Client.PostAsync(Page, New FormUrlEncodedContent(form)).Result)
    End Sub

    Public Sub Click(button As String, ParamArray fields As String())
        Post(fields.Concat({button & ".x", "1", button & ".y", "1"}).ToArray())
    End Sub

    Sub Answer(response As HttpResponseMessage)
        Page = response.RequestMessage.RequestUri.AbsolutePath
        Html = response.Content.ReadAsStringAsync().Result
    End Sub

    ''' <summary>What the control with this ID shows: an input's value, else its text.</summary>
    Public Function Shown(id As String) As String
        Dim tag = Regex.Match(Html, "<(\w+)[^>]*\bid=""" & id & """[^>]*>([^<]*)")
        If tag.Groups(1).Value <> "input" Then Return WebUtility.HtmlDecode(tag.Groups(2).Value)
        Return WebUtility.HtmlDecode(Regex.Match(tag.Value, "value=""([^""]*)""").Groups(1).Value)
    End Function

    ''' <summary>The radio buttons of a list, in order.</summary>
    Public Function Options(list As String) As String()
        Return Regex.Matches(Html, "<input[^>]*name=""" & list & """[^>]*>").Select(Function(m) m.Value).ToArray()
    End Function

    ''' <summary>The teacher numbers that tquery's grid lists.</summary>
    Public Function Teachers() As String()
        Return Regex.Matches(Html, "<tr>\s*<td>(\d+)</td>").Select(Function(m) m.Groups(1).Value).ToArray()
    End Function
End Class
