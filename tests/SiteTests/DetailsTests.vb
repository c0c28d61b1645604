Imports System.Data.SqlClient
Imports System.IO
Imports System.Text.RegularExpressions

' The work order details page (part 002 WODetails). Work
' order 1001 (C1001, ALAN, tasks 10 and 20).
<Collection("site")>
Public Class DetailsTests
    Private ReadOnly site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.site = site
    End Sub

    ' The control row's address format may be null.
    <Fact>
    Public Sub TheWorkOrderShowsItsTasksAndThePickedTaskGoesToLaborAndSummary()
        ' The control row's address format is set to NULL for the login and the opening of work
        ' order 1001 only; the Finally puts back 'N' even if that step throws, so later tests
        ' sharing the site find the row as seeded.
        Using b As New Browser(site)
            P2.Query("UPDATE [CONTROL_INFO] SET [USE_ADDRESS_FORMAT] = NULL WHERE [CTL_KEY] = '1'")
            Try
                P2.Details(b.LogIn("ALAN", "alan1"), "1001")
            Finally
                P2.Query("UPDATE [CONTROL_INFO] SET [USE_ADDRESS_FORMAT] = 'N' WHERE [CTL_KEY] = '1'")
            End Try
            ' Only the end of the header is checked, since its start is not fixed by this test.
            Assert.EndsWith(" Work Order 1001 *DEMO*", b.Text("lblDetailsHdr"))
            Assert.Equal("C1001", b.Text("lblCustNo"))
            Assert.Equal("PORTLAND, ME 04101", b.Text("lblCityStZip"))
            Assert.Equal("Gate code", b.Text("lblUdef1Lbl"))
            Assert.Equal("4521", b.Text("lblUdef1Val"))
            ' Text returns Nothing when no element's id ends with the ID, so this asserts that the
            ' third user-defined value label is not rendered at all.
            Assert.Null(b.Text("lblUdef3Val"))
            Assert.Contains("NO COOLING UNIT 4B", b.Text("GridView1"))
            ' Select$1 picks data row 1 counting from 0, the second task (20), which the labour
            ' page then shows.
            b.PostBack("GridView1", "Select$1").Click("ButtonLabor")
            Assert.Equal("Work Order 1001 - Labor *DEMO*", b.Text("lblDetailsHdr"))
            Assert.Equal("PM ROOFTOP UNITS", b.Text("lblTaskName"))
            b.Click("ButtonDetails").Click("ButtonSummary")
            Assert.Equal("Work Order 1001 - Summary *DEMO*", b.Text("lblDetailsHdr"))
            Assert.Equal("NO COOLING UNIT 4B", b.Text("lblTaskName"))
            b.Click("btnBack")
            Assert.Contains("1001", b.Text("GridView1"))
        End Using
    End Sub

    ' The name is cut to 30 characters; the other fields are saved as typed.
    <Fact>
    Public Sub TheEquipmentOfATaskIsEditedInItsPopup()
        Using b As New Browser(site)
            P2.Details(b.LogIn("ALAN", "alan1"), "1001")
            ' In the grid's control names ctl01 is the header, so ctl03 is the second data row,
            ' task 20, the same row that Row 2 reads below.
            b.Click("GridView1$ctl03$editButton")
            Assert.Contains("""popupId"":""ctl00_ContentPlaceHolder1_Panel1"",""shown"":true", b.Html)
            Assert.Equal("1001", b.Text("lblEqpWo"))
            Assert.Equal("PM ROOFTOP UNITS", b.Text("txtEqpTaskName"))
            b.Click("ButtonSaveEqp", "txtEqpTaskName", "PM ROOFTOP UNITS - ALL THREE ON THE ROOF", "txtEqpSerial", "RT5-4471")
            Assert.Equal("Select 20 PM ROOFTOP UNITS - ALL THREE O RTU-5T RT5-4471 QUARTERLY MAINTENANCE, 3 UNITS", P2.Row(b, "GridView1", 2))
            Assert.Equal("PM ROOFTOP UNITS - ALL THREE O", P2.Query("SELECT [NAME] FROM [WO_TASK] WHERE [WORK_ORDER_NO] = '1001' AND [TASK_SEQ_NO] = 20").Rows(0)(0))
            ' The name and serial are put back as seeded, so the row loses its serial again and
            ' the next run starts from the same data.
            b.Click("GridView1$ctl03$editButton").Click("ButtonSaveEqp", "txtEqpTaskName", "PM ROOFTOP UNITS", "txtEqpSerial", "")
            Assert.Equal("Select 20 PM ROOFTOP UNITS RTU-5T QUARTERLY MAINTENANCE, 3 UNITS", P2.Row(b, "GridView1", 2))
        End Using
    End Sub

    <Fact>
    Public Sub CallMapAndPrintOpenThePhoneTheMapAndTheWorkOrderForm()
        Using b As New Browser(site)
            P2.Details(b.LogIn("ALAN", "alan1"), "1001")
            ' The map button answers with a page whose script opens the map; the address is
            ' URL-encoded inside the query.
            Assert.Contains("window.open('http://maps.google.com/maps?q=120%20HARBOR%20VIEW%20DR+PORTLAND%2C%20ME%2004101+(HARBOR%20VIEW%20APARTMENTS)&z=14');", b.PostBack("ImageButtonMap", "").Html)
            Assert.Contains("window.open('WorkOrderForm.aspx');", b.PostBack("ImageButtonPrintWO", "").Html)
            Dim dial As Dictionary(Of String, String) = b.Form()
            dial("__EVENTTARGET") = b.NameOf_("ImageButtonPhone")
            ' The phone button answers with a redirect to tel:, which HttpClient cannot follow, so
            ' a second client shares the session's cookies, keeps redirects off and reads the
            ' Location header.
            Using phone As New Net.Http.HttpClient(New Net.Http.HttpClientHandler With {.CookieContainer = b.Cookies, .AllowAutoRedirect = False})
                Assert.Equal("tel:207-555-0141", phone.PostAsync(b.Url, New Net.Http.FormUrlEncodedContent(dial)).Result.Headers.Location.OriginalString)
            End Using
        End Using
    End Sub
End Class

' Steps and checks the part 002 tests share.
Public Module P2
    ' Opens work order wo from the list (its first row), completed or not.
    Public Function Details(ByVal b As Browser, ByVal wo As String) As Browser
        ' A list row is one with a button whose onclick holds WODetail$; its second cell is the
        ' work order number, and that WODetail$n from the row's HTML becomes the grid's postback
        ' argument.
        For Each row As HtmlAgilityPack.HtmlNode In If(b.Doc.DocumentNode.SelectNodes("//tr[.//input[contains(@onclick, 'WODetail$')]]"), Enumerable.Empty(Of HtmlAgilityPack.HtmlNode)())
            If row.SelectSingleNode("td[2]").InnerText.Trim() = wo Then
                Return b.PostBack("GridView1", Regex.Match(row.InnerHtml, "WODetail\$\d+").Value)
            End If
        Next
        ' Form lists a checkbox only when it is checked, so a present key means completed orders
        ' are already shown and wo is not on the list; otherwise the box is ticked and the search
        ' runs once more, and that second pass either finds wo or throws.
        If b.Form().ContainsKey(b.NameOf_("chkInclComplete")) Then Throw New Exception("no work order " & wo)
        Return Details(b.PostBack("chkInclComplete", "", "chkInclComplete", "on"), wo)
    End Function

    ' The labour page of task row taskRow of work order wo.
    Public Function Labor(ByVal b As Browser, ByVal wo As String, ByVal taskRow As Integer) As Browser
        Return Details(b, wo).PostBack("GridView1", "Select$" & taskRow).Click("ButtonLabor")
    End Function

    ' The text of row n (the header is 0) of a grid.
    Public Function Row(ByVal b As Browser, ByVal grid As String, ByVal n As Integer) As String
        ' Direct tr children of the table whose id ends with grid; the first cell's text comes
        ' first, so a data row starts with the Select link's text.
        Dim node As HtmlAgilityPack.HtmlNode = b.Doc.DocumentNode.SelectNodes("//table[substring(@id, string-length(@id) - string-length('" & grid & "') + 1) = '" & grid & "']/tr")(n)
        ' Cells are joined by spaces and whitespace runs collapse to one, so a row compares as a
        ' single line.
        Return Regex.Replace(String.Join(" ", node.SelectNodes("td|th").Select(Function(cell) Net.WebUtility.HtmlDecode(cell.InnerText))), "\s+", " ").Trim()
    End Function

    ' Runs SQL on the test site's service catalog; arguments are @p0, @p1...
    Public Function Query(ByVal sql As String, ParamArray args As Object()) As DataTable
        ' The database is reached on the site's port plus two; Fill opens and closes the
        ' connection itself, and an UPDATE comes back as an empty table.
        Using conn As New SqlConnection("Data Source=127.0.0.1," & (CInt(SiteFixture.Port) + 2) & ";Initial Catalog=DEMOSV;User ID=portal;Password=portal")
            Dim command As New SqlCommand(sql, conn)
            For i As Integer = 0 To args.Length - 1
                command.Parameters.AddWithValue("@p" & i, args(i))
            Next
            Dim table As New DataTable()
            Call New SqlDataAdapter(command).Fill(table)
            Return table
        End Using
    End Function

    Public Function Mails(ByVal site As SiteFixture) As String()
        Return Directory.GetFiles(site.MailFolder)
    End Function

    ' "To | Subject" of the mails that arrived since before, in order.
    Public Function NewMails(ByVal site As SiteFixture, ByVal before As String()) As List(Of String)
        Dim found As New List(Of String)
        ' Files listed in before are dropped; equal write times fall back to name order, so the
        ' result is stable.
        For Each file As String In Mails(site).Except(before).OrderBy(Function(f) IO.File.GetLastWriteTimeUtc(f)).ThenBy(Function(f) f)
            Dim text As String = IO.File.ReadAllText(file)
            ' With Multiline, $ matches before \n only, so \r? keeps a CRLF line end out of the
            ' value; a missing header gives an empty part.
            found.Add(Regex.Match(text, "^To: (.*?)\r?$", RegexOptions.Multiline).Groups(1).Value & " | " & Regex.Match(text, "^Subject: (.*?)\r?$", RegexOptions.Multiline).Groups(1).Value)
        Next
        Return found
    End Function

    Public ReadOnly Property Today As String
        Get
            ' Month and day without leading zeros, in the invariant culture, as the date fields
            ' are compared.
            Return Date.Now.ToString("M/d/yyyy", Globalization.CultureInfo.InvariantCulture)
        End Get
    End Property
End Module
