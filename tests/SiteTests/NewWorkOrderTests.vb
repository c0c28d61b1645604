' Entering a new work order (part 003 WOEnter).
<Collection("site")>
Public Class NewWorkOrderTests
    Private ReadOnly site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.site = site
    End Sub

    <Fact>
    Public Sub EntersAWorkOrderThroughTheCustomerAndProblemCodeLookups()
        Using b As New Browser(site)
            b.LogIn("ALAN", "alan1").Click("btnAddNewWO")
            ' InRow picks, from the lookup row whose column 1 is C1004, the control to post back.
            ' OkButton then copies that customer's name and contact into the form.
            b.PostBack(WorkOrders.InRow(b, "GridView2", 1, "C1004", "LKBConfirme0"), "").Click("OkButton")
            Assert.Equal("RIVERSIDE SCHOOL DISTRICT", b.Text("txtName"))
            Assert.Equal("KEVIN OSEI", b.Text("txtContact"))
            b.Click("btnLookupSvcCode")
            ' The problem-code lookup works the same way: choosing the NOHEAT row and confirming
            ' fills txtTaskName.
            b.PostBack(WorkOrders.InRow(b, "GridView3", 1, "NOHEAT", "LKBConfirme1"), "").Click("OkLocButton")
            Assert.Equal("NO HEAT", b.Text("txtTaskName"))
            b.Click("ButtonSavePart", "txtEqpSerial", "BL4-7781", "txtNoteText", "Boiler room key at the front desk.")
            ' The number is captured from the confirmation text, so the test can find the new
            ' order in the list whatever number it receives.
            Dim wo As String = System.Text.RegularExpressions.Regex.Match(b.Text("lblWOCreatedMsg"), "^Work order (\d+) has been submitted\.$").Groups(1).Value
            ' Closing the message and posting HiddenFieldOpt as 1 brings back the list in
            ' GridView1 that the next lines read.
            b.Click("OkWOButton").PostBack("", "", "HiddenFieldOpt", "1")
            Assert.Contains(wo, WorkOrders.Column(b, "GridView1", 1))
            ' WODetail$ takes the row index, so the order's position in column 1 selects its
            ' detail page.
            b.PostBack("GridView1", "WODetail$" & WorkOrders.Column(b, "GridView1", 1).IndexOf(wo))
            Assert.Contains("NO HEAT", b.Html)
            Assert.Contains("BL4-7781", b.Html)
            ' The notes grid shows the first 30 characters of the note: "Boiler room key at the
            ' front d" is exactly 30.
            Assert.Equal({"Boiler room key at the front d"}, WorkOrders.Column(b.Click("ButtonNotes"), "GridView1", 2))
        End Using
    End Sub

    <Theory>
    <InlineData("C9999", "", "SOMEONE", "TASK", "Cust not found")>
    <InlineData("", "zzz", "SOMEONE", "TASK", "Code not found")>
    <InlineData("", "", "", "", "Name required", "Task required")>
    Public Sub RefusesAnUnknownCustomerOrCodeAndAMissingNameOrTask(ByVal customer As String, ByVal code As String, ByVal name As String, ByVal task As String, ByVal ParamArray messages As String())
        Using b As New Browser(site)
            b.LogIn("ALAN", "alan1").Click("btnAddNewWO")
            ' Only inputs given in the row are posted, each through its own box's postback, so its
            ' lookup runs before the save.
            If customer > "" Then b.PostBack("txtCust", "", "txtCust", customer)
            If code > "" Then b.PostBack("txtSvcCode", "", "txtSvcCode", code)
            b.Click("ButtonSavePart", "txtName", name, "txtTaskName", task)
            ' CustomValidator1 to 4 are read in order and blank or absent ones are dropped. The
            ' row with no name and no task therefore expects exactly those two messages.
            Assert.Equal(messages, Enumerable.Range(1, 4).Select(Function(i) b.Text("CustomValidator" & i)).Where(Function(m) m > ""))
            ' The placeholder text stays, which shows that no work order was created.
            Assert.Equal("Work order xxx has been submitted", b.Text("lblWOCreatedMsg"))
        End Using
    End Sub

    <Fact>
    Public Sub PagesTheCustomerAndProblemCodeLookupsOfASearch()
        ' Eleven matching customers and eleven problem codes are added, so the "page" search
        ' spills over to a second page. That page is expected to hold only the eleventh.
        WorkOrders.Company("INSERT INTO [AR_CUST] ([CUST_NO],[NAM],[PHONE_1]) VALUES " & WorkOrders.Eleven("('P{0:00}','PAGE CUSTOMER {0:00}','207-555-02{0:00}')"))
        P2.Query("INSERT INTO [PROBLEM_CODE] ([CODE],[DESCRIPTION]) VALUES " & WorkOrders.Eleven("('PC{0:00}','PAGE CODE {0:00}')"))
        Try
            Using b As New Browser(site)
                b.LogIn("ALAN", "alan1").Click("btnAddNewWO").Click("BtnItemSearch", "txtCustookupName", "page").PostBack("GridView2", "Page$2")
                Assert.Equal({"P11"}, WorkOrders.Column(b, "GridView2", 1))
                b.Click("btnLookupSvcCode").Click("BtnLocSearch", "txtLocLookupDescr", "page").PostBack("GridView3", "Page$2")
                Assert.Equal({"PC11"}, WorkOrders.Column(b, "GridView3", 1))
            End Using
        Finally
            ' 'P__' matches P plus two characters, the shape of the rows added above.
            WorkOrders.Company("DELETE FROM [AR_CUST] WHERE [CUST_NO] LIKE 'P__'")
            P2.Query("DELETE FROM [PROBLEM_CODE] WHERE [CODE] LIKE 'PC__'")
        End Try
    End Sub

    <Fact>
    Public Sub LooksUpCustomersInThePbsCustomerFile()
        ' With Platform set to PBS, the lookups read that platform's customer file. The search for
        ' BAKERY finds one customer, and sorting by name puts C1004 last.
        site.SetAppSetting("Platform", "PBS")
        Try
            Using b As New Browser(site)
                b.LogIn("ALAN", "alan1").Click("btnAddNewWO").Click("BtnItemSearch", "txtCustookupName", "BAKERY")
                Assert.Equal({"C1002"}, WorkOrders.Column(b, "GridView2", 1))
                b.PostBack("GridView2", "Sort$Nam")
                Assert.Equal("C1004", WorkOrders.Column(b, "GridView2", 1).Last())
                ' Lower-case c1003 and leak are accepted, and the customer's name and contact are
                ' still filled in.
                b.PostBack("txtCust", "", "txtCust", "c1003").PostBack("txtSvcCode", "", "txtSvcCode", "leak")
                Assert.Equal("NORTHGATE MEDICAL CLINIC", b.Text("txtName"))
                Assert.Equal("AMIR HASSAN", b.Text("txtContact"))
            End Using
        Finally
            ' Put back to CP, the platform the other tests expect.
            site.SetAppSetting("Platform", "CP")
        End Try
    End Sub
End Class
