' The work order list (part 003 WOList).
<Collection("site")>
Public Class WorkOrderListTests
    Private ReadOnly site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.site = site
    End Sub

    <Fact>
    Public Sub ListsMyWorkOrdersInADateRangeWithOrWithoutCompletedOnesSorted()
        Using b As New Browser(site)
            b.LogIn("ALAN", "alan1")
            Dim open As List(Of String) = Lines(b)
            Assert.DoesNotContain("1003", WorkOrders.Column(b, "GridView1", 1))
            b.PostBack("chkInclComplete", "", "chkInclComplete", "on")
            Assert.Contains("1003", WorkOrders.Column(b, "GridView1", 1))
            Assert.Subset(New HashSet(Of String)(Lines(b)), New HashSet(Of String)(open))
            b.PostBack("GridView1", "Sort$Work_Order_No")
            Dim numbers As List(Of String) = WorkOrders.Column(b, "GridView1", 1)
            Assert.Equal(numbers.OrderBy(Function(n) n).ToList(), numbers)
            ' 1003 was scheduled 60 days back; the demonstration ends the range a month back.
            b.PostBack("txtTimeSpan_Start", "", "txtTimeSpan_Start", Date.Today.AddDays(-50).ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture))
            Assert.DoesNotContain("1003", WorkOrders.Column(b, "GridView1", 1))
            b.PostBack("txtTimeSpan_End", "", "txtTimeSpan_End", Date.Today.AddDays(30).ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture))
            Assert.Equal(Date.Today.AddMonths(-1), Date.Parse(b.Text("txtTimeSpan_End"), Globalization.CultureInfo.InvariantCulture))
        End Using
    End Sub

    ' The list's lines: work order, date and time.
    Private Function Lines(ByVal b As Browser) As List(Of String)
        Return Enumerable.Range(1, 8).Where(Function(i) i = 1 OrElse i > 6).Select(Function(i) WorkOrders.Column(b, "GridView1", i)).Aggregate(Function(a, c) a.Zip(c, Function(x, y) x & " " & y).ToList())
    End Function

    <Fact>
    Public Sub SwitchesBetweenMineUnassignedAndOthersWhereTheTechnicianMay()
        Using b As New Browser(site)
            b.LogIn("ALAN", "alan1")
            Assert.Equal(3, b.Doc.DocumentNode.SelectNodes("//input[@type='radio']").Count)
            b.PostBack("", "", "HiddenFieldOpt", "1")
            Assert.Contains("1005", WorkOrders.Column(b, "GridView1", 1))
            Assert.All(WorkOrders.Column(b, "GridView1", 6), Sub(tech) Assert.Equal("", tech))
            b.PostBack("", "", "HiddenFieldOpt", "2")
            Assert.Contains("1004", WorkOrders.Column(b, "GridView1", 1))
            Assert.DoesNotContain("ALAN", WorkOrders.Column(b, "GridView1", 6))
        End Using
        Using b As New Browser(site)
            b.LogIn("BETH", "beth1")
            Assert.Null(b.Doc.DocumentNode.SelectNodes("//input[@type='radio']"))
            Assert.Null(b.Text("btnAddNewWO"))
        End Using
    End Sub

    <Fact>
    Public Sub UnassignedWorkOrdersLeaveOutCompletedOnesUnlessIncluded()
        P2.Query("INSERT INTO [WORK_ORDER] ([WORK_ORDER_NO],[CUSTOMER],[STATUS],[SVC_SITE_NAME]) VALUES ('1099','C1002','COMPL','MAPLE STREET BAKERY')")
        Try
            Using b As New Browser(site)
                b.LogIn("ALAN", "alan1").PostBack("", "", "HiddenFieldOpt", "1")
                Assert.DoesNotContain("1099", WorkOrders.Column(b, "GridView1", 1))
                b.PostBack("chkInclComplete", "", "chkInclComplete", "on")
                Assert.Contains("1099", WorkOrders.Column(b, "GridView1", 1))
            End Using
        Finally
            P2.Query("DELETE FROM [WORK_ORDER] WHERE [WORK_ORDER_NO] = '1099'")
        End Try
    End Sub

    <Fact>
    Public Sub OpensAWorkOrderAndTheNewWorkOrderPage()
        Using b As New Browser(site)
            WorkOrders.Open(b, "ALAN", "alan1", "1005", 1)
            Assert.Contains("1005", b.Text("lblDetailsHdr"))
            b.Click("btnBack").Click("btnAddNewWO")
            Assert.StartsWith("New Work Order", b.Text("lblDetailsHdr"))
        End Using
    End Sub
End Class

' Steps the tests of the list, new work order, parts and notes pages share.
Public Module WorkOrders
    ' The texts of one column of a grid's data rows.
    Public Function Column(ByVal b As Browser, ByVal grid As String, ByVal index As Integer) As List(Of String)
        Dim rows As HtmlAgilityPack.HtmlNodeCollection = b.Doc.DocumentNode.SelectNodes("//table[@id='ctl00_ContentPlaceHolder1_" & grid & "']/tr[count(td) > " & index & "]")
        If rows Is Nothing Then Return New List(Of String)
        Return rows.Select(Function(r) Net.WebUtility.HtmlDecode(r.SelectNodes("td")(index).InnerText).Trim()).ToList()
    End Function

    ' The __doPostBack target of the link or button named link in the data row of a grid holding text in column index.
    Public Function InRow(ByVal b As Browser, ByVal grid As String, ByVal index As Integer, ByVal text As String, ByVal link As String) As String
        Return String.Format("{0}$ctl{1:00}${2}", grid, Column(b, grid, index).IndexOf(text) + 2, link)
    End Function

    ' Runs SQL on the test site's company catalog (customers, items, locations, prices).
    Public Sub Company(ByVal sql As String)
        Using conn As New Data.SqlClient.SqlConnection("Data Source=127.0.0.1," & (CInt(SiteFixture.Port) + 2) & ";Initial Catalog=DEMO;User ID=portal;Password=portal")
            conn.Open()
            Call New Data.SqlClient.SqlCommand(sql, conn).ExecuteNonQuery()
        End Using
    End Sub

    ' Eleven rows of VALUES from a row format whose {0} is the row's number, 1 to 11: a lookup's
    ' second page then holds one row.
    Public Function Eleven(ByVal row As String) As String
        Return String.Join(",", Enumerable.Range(1, 11).Select(Function(i) String.Format(row, i)))
    End Function

    ' Logs in and opens the work order from the list (option 0 mine, 1 unassigned, 2 others); then the
    ' page of its first task that button leads to, if any.
    Public Function Open(ByVal b As Browser, ByVal tech As String, ByVal password As String, ByVal wo As String, ByVal opt As Integer, Optional ByVal button As String = Nothing) As Browser
        b.LogIn(tech, password)
        If opt > 0 Then b.PostBack("", "", "HiddenFieldOpt", opt.ToString())
        b.PostBack("GridView1", "WODetail$" & Column(b, "GridView1", 1).IndexOf(wo))
        Return If(button Is Nothing, b, b.Click(button))
    End Function
End Module
