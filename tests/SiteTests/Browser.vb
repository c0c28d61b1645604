Imports System.Net
Imports System.Net.Http
Imports HtmlAgilityPack

' Drives the site as a browser does: GET a page, fill in its form and post it back with the
' hidden fields (__VIEWSTATE, __EVENTVALIDATION ...) it holds. Controls are named by their ID,
' the last part of their ASP.NET name (ctl00$ContentPlaceHolder1$txtUserID -> txtUserID).
' Disposing it ends its session (Timeout.aspx), as the unregistered demonstration allows one
' session at a time.
Public Class Browser
    Implements IDisposable

    Private ReadOnly baseUrl As Uri
    Private ReadOnly client As HttpClient
    Public Property Url As Uri
    Public Property Html As String
    Public Property Doc As HtmlDocument
    ' The session's cookies, for a request the browser cannot follow (a redirect to tel:).
    Public ReadOnly Property Cookies As New CookieContainer()

    Public Sub New(ByVal site As SiteFixture)
        baseUrl = New Uri(site.BaseUrl)
        client = New HttpClient(New HttpClientHandler With {.CookieContainer = Cookies})
        client.Timeout = TimeSpan.FromMinutes(2)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        client.GetAsync(New Uri(baseUrl, "Timeout.aspx")).Result.Dispose()
        client.Dispose()
    End Sub

    ' Opens the login page and logs in; Continue leads to the work order list.
    Public Function LogIn(ByVal techId As String, ByVal password As String) As Browser
        Return Open("Default.aspx").Click("ButtonSubmit", "txtUserID", techId, "txtPwd", password).Click("ButtonContinue")
    End Function

    Public Function Open(ByVal page As String) As Browser
        Return Load(client.GetAsync(New Uri(baseUrl, page)).Result)
    End Function

    Private Function Load(ByVal response As HttpResponseMessage) As Browser
        Url = response.RequestMessage.RequestUri
        Html = response.Content.ReadAsStringAsync().Result
        Doc = New HtmlDocument()
        Doc.LoadHtml(Html)
        If response.StatusCode <> HttpStatusCode.OK Then Throw New Exception(CInt(response.StatusCode) & " " & Url.ToString() & vbLf & WebUtility.HtmlDecode(Doc.DocumentNode.SelectSingleNode("//body").InnerText))
        Return Me
    End Function

    ' The full name of the control with this ID.
    Public Function NameOf_(ByVal id As String) As String
        For Each node As HtmlNode In If(Doc.DocumentNode.SelectNodes("//*[@name]"), Enumerable.Empty(Of HtmlNode)())
            Dim name As String = node.GetAttributeValue("name", "")
            If name = id OrElse name.EndsWith("$" & id) Then Return name
        Next
        ' A control that posts back only through __doPostBack (a GridView) has no name.
        For Each target As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(WebUtility.HtmlDecode(Html), "__doPostBack\(\\?'([^'\\]+)")
            If target.Groups(1).Value = id OrElse target.Groups(1).Value.EndsWith("$" & id) Then Return target.Groups(1).Value
        Next
        Throw New Exception("no control " & id & " on " & Url.ToString())
    End Function

    ' The form as the browser would send it, before any button.
    Public Function Form() As Dictionary(Of String, String)
        Dim values As New Dictionary(Of String, String)
        For Each node As HtmlNode In If(Doc.DocumentNode.SelectNodes("//input[@name]|//select[@name]|//textarea[@name]"), Enumerable.Empty(Of HtmlNode)())
            Dim name As String = node.GetAttributeValue("name", "")
            Select Case node.Name
                Case "select"
                    Dim chosen As HtmlNode = If(node.SelectSingleNode("option[@selected]"), node.SelectSingleNode("option"))
                    If chosen IsNot Nothing Then values(name) = WebUtility.HtmlDecode(chosen.GetAttributeValue("value", chosen.InnerText))
                Case "textarea"
                    ' A browser drops the line break that follows <textarea>.
                    values(name) = System.Text.RegularExpressions.Regex.Replace(WebUtility.HtmlDecode(node.InnerText), "^\r?\n", "")
                Case Else
                    Select Case node.GetAttributeValue("type", "text").ToLower()
                        Case "submit", "button", "image", "file"
                        Case "checkbox", "radio"
                            If node.Attributes("checked") IsNot Nothing Then values(name) = node.GetAttributeValue("value", "on")
                        Case Else
                            values(name) = WebUtility.HtmlDecode(node.GetAttributeValue("value", ""))
                    End Select
            End Select
        Next
        Return values
    End Function

    ' Posts the form back with the given fields (by ID) set, as a click on the button (or image button) with this ID.
    Public Function Click(ByVal button As String, ParamArray fields As String()) As Browser
        Dim values As Dictionary(Of String, String) = Filled(fields)
        Dim node As HtmlNode = Doc.DocumentNode.SelectSingleNode("//input[@name='" & NameOf_(button) & "']")
        Dim name As String = node.GetAttributeValue("name", "")
        If node.GetAttributeValue("type", "") = "image" Then
            values(name & ".x") = "1" : values(name & ".y") = "1"
        Else
            values(name) = WebUtility.HtmlDecode(node.GetAttributeValue("value", ""))
        End If
        Return Post(values)
    End Function

    ' Posts the form back as __doPostBack(target, argument) does (links, grid commands, AutoPostBack;
    ' an empty target as a script's __doPostBack('', '')).
    Public Function PostBack(ByVal target As String, ByVal argument As String, ParamArray fields As String()) As Browser
        Dim values As Dictionary(Of String, String) = Filled(fields)
        values("__EVENTTARGET") = If(target = "", "", NameOf_(target))
        values("__EVENTARGUMENT") = argument
        Return Post(values)
    End Function

    Private Function Filled(ByVal fields As String()) As Dictionary(Of String, String)
        Dim values As Dictionary(Of String, String) = Form()
        For i As Integer = 0 To fields.Length - 2 Step 2
            values(NameOf_(fields(i))) = fields(i + 1)
        Next
        Return values
    End Function

    Private Function Post(ByVal values As Dictionary(Of String, String)) As Browser
        Dim action As String = WebUtility.HtmlDecode(Doc.DocumentNode.SelectSingleNode("//form").GetAttributeValue("action", Url.ToString()))
        Return Load(client.PostAsync(New Uri(Url, action), New FormUrlEncodedContent(values)).Result)
    End Function

    ' The text of the element with this ID (its client ID ends with it).
    Public Function Text(ByVal id As String) As String
        Dim node As HtmlNode = Doc.DocumentNode.SelectSingleNode("//*[@id='" & id & "' or substring(@id, string-length(@id) - string-length('_" & id & "') + 1) = '_" & id & "']")
        If node Is Nothing Then Return Nothing
        Return WebUtility.HtmlDecode(If(node.Name = "input", node.GetAttributeValue("value", ""), node.InnerText)).Trim()
    End Function
End Class
