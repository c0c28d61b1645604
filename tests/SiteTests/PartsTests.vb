' The parts of a task (part 003 WOParts), reached through
' the work order's details page.
<Collection("site")>
Public Class PartsTests
    Private ReadOnly site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.site = site
    End Sub

    ' Work order 1005 belongs to C1001, a contract customer: parts at 10% off price 1.
    Private Function OpenParts(ByVal b As Browser) As Browser
        ' Both numbers passed after the work order, 1 and "ButtonParts", are fixed here so every
        ' test opens the same parts list.
        Return WorkOrders.Open(b, "ALAN", "alan1", "1005", 1, "ButtonParts")
    End Function

    <Fact>
    Public Sub AddsAPartThroughTheItemLookupAtTheCustomersPrice()
        Using b As New Browser(site)
            ' The item search for "cap" returns one item, so GridView2's first data row (ctl02) is
            ' that item.
            OpenParts(b).Click("cmdAddNew").Click("BtnItemSearch", "txtItemLookupItemNo", "cap")
            Assert.Equal({"CAP-35-5"}, WorkOrders.Column(b, "GridView2", 1))
            b.PostBack("GridView2$ctl02$LKBConfirme0", "").Click("OkButton")
            Assert.Equal("RUN CAPACITOR 35/5 MFD", b.Text("txtDesc"))
            Assert.Equal("MAIN", b.Text("txtLocation"))
            ' Price 1 less 10% gives 21.6, so price 1 is 24.00. InvariantCulture parses the
            ' decimal point the same on any machine.
            Assert.Equal(21.6, Double.Parse(b.Text("txtUnitPrice"), Globalization.CultureInfo.InvariantCulture))
            For Each tag As String In {"div", "table"} ' the detail fields are not left inside the hidden div
                ' Equal counts of opening and closing tags show every div and table opened on the
                ' page is closed.
                Assert.Equal(System.Text.RegularExpressions.Regex.Matches(b.Html, "<" & tag & "\b").Count, System.Text.RegularExpressions.Regex.Matches(b.Html, "</" & tag & ">").Count)
            Next
            b.Click("ButtonSavePart")
            ' The row is found by the item number in column 2, and column 5 of that row holds the
            ' price, shown with two decimals.
            Assert.Equal("21.60", WorkOrders.Column(b, "GridView1", 5)(WorkOrders.Column(b, "GridView1", 2).IndexOf("CAP-35-5")))
        End Using
    End Sub

    <Fact>
    Public Sub PricesTheFirstPartOfANewWorkOrderForItsCustomer()
        Using b As New Browser(site)
            b.LogIn("ALAN", "alan1").Click("btnAddNewWO")
            ' A new order for C1001 gets task FILTERS. Its first part must also receive the
            ' contract price, not only parts on existing orders.
            b.PostBack(WorkOrders.InRow(b, "GridView2", 1, "C1001", "LKBConfirme0"), "").Click("OkButton").Click("ButtonSavePart", "txtTaskName", "FILTERS")
            ' The message reads "Work order N has been submitted", so the third word is the
            ' number.
            Dim wo As String = b.Text("lblWOCreatedMsg").Split(" "c)(2)
            b.Click("OkWOButton").PostBack("", "", "HiddenFieldOpt", "1")
            b.PostBack("GridView1", "WODetail$" & WorkOrders.Column(b, "GridView1", 1).IndexOf(wo)).Click("ButtonParts")
            b.Click("cmdAddNew").Click("BtnItemSearch", "txtItemLookupItemNo", "cap").PostBack("GridView2$ctl02$LKBConfirme0", "").Click("OkButton")
            Assert.Equal(21.6, Double.Parse(b.Text("txtUnitPrice"), Globalization.CultureInfo.InvariantCulture))
        End Using
    End Sub

    <Fact>
    Public Sub ChoosesALocationThroughItsLookupSavesAndDeletesAPart()
        Using b As New Browser(site)
            OpenParts(b).Click("cmdAddNew").Click("BtnItemSearch", "txtItemLookupItemNo", "flt")
            b.PostBack("GridView2$ctl02$LKBConfirme0", "").Click("OkButton").Click("btnLookupWhse")
            ' The location lookup overrides the item's default location with VAN2. Reopening the
            ' saved row shows VAN2 and the quantity as "3.00".
            b.PostBack(WorkOrders.InRow(b, "GridView3", 1, "VAN2", "LKBConfirme1"), "").Click("OkLocButton")
            Assert.Equal("VAN2", b.Text("txtLocation"))
            b.Click("ButtonSavePart", "txtQtyUsed", "3")
            b.PostBack(WorkOrders.InRow(b, "GridView1", 2, "FLT-1620", "LKBConfirme"), "")
            Assert.Equal("VAN2", b.Text("txtLocation"))
            Assert.Equal("3.00", b.Text("txtQtyUsed"))
            b.Click(WorkOrders.InRow(b, "GridView1", 2, "FLT-1620", "deleteButton"))
            Assert.DoesNotContain("FLT-1620", WorkOrders.Column(b, "GridView1", 2))
        End Using
    End Sub

    <Fact>
    Public Sub KeepsTheQuantityAndPriceEnteredWithTheItemOnSave()
        Try
            Using b As New Browser(site)
                ' The item is typed rather than chosen, with a quantity and price. Columns 3 to 5
                ' of its row must keep these values and not take a looked-up price.
                OpenParts(b).Click("cmdAddNew").Click("ButtonSavePart", "txtItem", "BELT-A42", "txtQtyUsed", "2", "txtUnitPrice", "11.00")
                Dim row As Integer = WorkOrders.Column(b, "GridView1", 2).IndexOf("BELT-A42")
                Assert.Equal({"V-BELT A42", "2.00", "11.00"}, {3, 4, 5}.Select(Function(i) WorkOrders.Column(b, "GridView1", i)(row)))
            End Using
        Finally
            ' Deleted in Finally so work order 1005 does not keep the extra part whether or not
            ' the asserts pass.
            P2.Query("DELETE FROM [WO_PARTS] WHERE [WORK_ORDER_NO] = '1005' AND [ITEM_NO] = 'BELT-A42'")
        End Try
    End Sub

    ' A save with an unknown item number typed is refused, and the next item chosen is priced for
    ' the customer.
    <Fact>
    Public Sub RefusesASaveForAnUnknownItemAndPricesTheNextItemChosen()
        Using b As New Browser(site)
            OpenParts(b).Click("cmdAddNew").Click("BtnItemSearch", "txtItemLookupItemNo", "flt").PostBack("GridView2$ctl02$LKBConfirme0", "").Click("OkButton")
            ' Typing NOPE over the chosen item makes the save fail with the item validator, and
            ' nothing is added to the grid.
            b.Click("ButtonSavePart", "txtItem", "NOPE")
            Assert.Equal("Item # not found", b.Text("CustomValidator1"))
            Assert.DoesNotContain("NOPE", WorkOrders.Column(b, "GridView1", 2))
            ' A fresh lookup after the refusal is still priced for the customer: 21.6, as in the
            ' first test.
            b.Click("BtnItemSearch", "txtItemLookupItemNo", "cap").PostBack("GridView2$ctl02$LKBConfirme0", "").Click("OkButton")
            Assert.Equal("RUN CAPACITOR 35/5 MFD", b.Text("txtDesc"))
            Assert.Equal(21.6, Double.Parse(b.Text("txtUnitPrice"), Globalization.CultureInfo.InvariantCulture))
        End Using
    End Sub

    ' C1001's rule takes 10% off price 1 from 1 on; a second break takes 1.50 off price 2 from 10 on.
    <Fact>
    Public Sub PricesTheQuantityEnteredAtItsBreak()
        ' The break applies from a quantity of 10. Because 10 is entered before the lookup, 5.75
        ' is price 2 less 1.50, so price 2 is 7.25.
        WorkOrders.Company("INSERT INTO [IM_PRC_RUL_BRK] ([GRP_TYP],[GRP_COD],[RUL_SEQ_NO],[MIN_QTY],[PRC_BASIS],[PRC_METH],[AMT_OR_PCT]) VALUES ('C','CONTRACT',1,10,'2','A',1.50)")
        Try
            Using b As New Browser(site)
                OpenParts(b).Click("cmdAddNew").Click("BtnItemSearch", "txtItemLookupItemNo", "flt", "txtQtyUsed", "10").PostBack("GridView2$ctl02$LKBConfirme0", "").Click("OkButton")
                Assert.Equal(5.75, Double.Parse(b.Text("txtUnitPrice"), Globalization.CultureInfo.InvariantCulture))
            End Using
        Finally
            WorkOrders.Company("DELETE FROM [IM_PRC_RUL_BRK] WHERE [GRP_COD] = 'CONTRACT' AND [MIN_QTY] = 10")
        End Try
    End Sub

    <Fact>
    Public Sub PagesTheItemAndLocationLookupsOfASearch()
        ' Each of the eleven items gets a MAIN inventory row, and eleven locations are added, so
        ' both "page" searches reach a second page.
        WorkOrders.Company("INSERT INTO [IM_ITEM] ([ITEM_NO],[DESCR],[CATEG_COD],[PRC_1]) VALUES " & WorkOrders.Eleven("('PG-{0:00}','PAGE ITEM {0:00}','PARTS',1)"))
        WorkOrders.Company("INSERT INTO [IM_INV] ([ITEM_NO],[LOC_ID],[QTY_ON_HND],[AVG_COST],[LST_COST],[STD_COST]) VALUES " & WorkOrders.Eleven("('PG-{0:00}','MAIN',1,1,1,1)"))
        WorkOrders.Company("INSERT INTO [IM_LOC] ([LOC_ID],[DESCR]) VALUES " & WorkOrders.Eleven("('PL{0:00}','PAGE LOCATION {0:00}')"))
        Try
            Using b As New Browser(site)
                OpenParts(b).Click("cmdAddNew").Click("BtnItemSearch", "txtItemLookupDescr", "page").PostBack("GridView2", "Page$2")
                Assert.Equal({"PG-11"}, WorkOrders.Column(b, "GridView2", 1))
                b.Click("btnLookupWhse").Click("BtnLocSearch", "txtLocLookupDescr", "page").PostBack("GridView3", "Page$2")
                Assert.Equal({"PL11"}, WorkOrders.Column(b, "GridView3", 1))
            End Using
        Finally
            ' Inventory rows are deleted first, the reverse of the order they were inserted in.
            WorkOrders.Company("DELETE FROM [IM_INV] WHERE [ITEM_NO] LIKE 'PG-%'")
            WorkOrders.Company("DELETE FROM [IM_ITEM] WHERE [ITEM_NO] LIKE 'PG-%'")
            WorkOrders.Company("DELETE FROM [IM_LOC] WHERE [LOC_ID] LIKE 'PL__'")
        End Try
    End Sub

    <Theory>
    <InlineData("nope", "MAIN", "CustomValidator1", "Item # not found")>
    <InlineData("flt-1620", "ZZZ", "CustomValidator2", "Location not found")>
    Public Sub RefusesAnUnknownItemOrLocation(ByVal item As String, ByVal location As String, ByVal validator As String, ByVal message As String)
        Using b As New Browser(site)
            ' Typed values go through txtItem's postback. Lower-case flt-1620 is accepted, so in
            ' the second row only the location ZZZ is refused.
            OpenParts(b).Click("cmdAddNew").PostBack("txtItem", "", "txtItem", item, "txtLocation", location)
            Assert.Equal(message, b.Text(validator))
        End Using
    End Sub

    <Fact>
    Public Sub TheDemonstrationStopsAtThreePartsATask()
        Using b As New Browser(site)
            WorkOrders.Open(b, "BETH", "beth1", "1004", 0, "ButtonParts")
            For i As Integer = 0 To 2
                ' With i from 0 to 2 the row names are ctl02, ctl03 and ctl04, so a different
                ' lookup row is saved each time.
                b.Click("cmdAddNew").PostBack("GridView2$ctl0" & (i + 2) & "$LKBConfirme0", "").Click("OkButton").Click("ButtonSavePart")
            Next
            Assert.Equal(3, WorkOrders.Column(b, "GridView1", 1).Count)
            ' The fourth add shows the limit message, and the grid still lists three parts.
            b.Click("cmdAddNew")
            Assert.Contains("Demonstration system limitation of 3 parts reached.", b.Html)
            Assert.Equal(3, WorkOrders.Column(b, "GridView1", 1).Count)
        End Using
    End Sub

    ' PBS and GP list items and locations from their own tables and price at the list price.
    <Theory>
    <InlineData("PBS")>
    <InlineData("GP")>
    Public Sub LooksUpItemsAndLocationsInTheBackOfficeTables(ByVal platform As String)
        ' The same steps run once for each platform. BELT-A42 is priced at its list price, 12.75,
        ' rather than at the contract discount.
        site.SetAppSetting("Platform", platform)
        Try
            Using b As New Browser(site)
                OpenParts(b).Click("cmdAddNew").Click("BtnItemSearch", "txtItemLookupDescr", "belt")
                Assert.Equal({"BELT-A42"}, WorkOrders.Column(b, "GridView2", 1))
                b.PostBack("GridView2$ctl02$LKBConfirme0", "").Click("OkButton")
                Assert.Equal(12.75, Double.Parse(b.Text("txtUnitPrice"), Globalization.CultureInfo.InvariantCulture))
                b.Click("btnLookupWhse").Click("BtnLocSearch", "txtLocLookupDescr", "van")
                Assert.Equal({"VAN2", "VAN3"}, WorkOrders.Column(b, "GridView3", 1))
                b.PostBack("txtItem", "", "txtItem", "belt-a42", "txtLocation", "QQQ")
                Assert.Equal("Location not found", b.Text("CustomValidator2"))
            End Using
        Finally
            site.SetAppSetting("Platform", "CP")
        End Try
    End Sub

    ' On GP an item may have no list price row.
    <Fact>
    Public Sub TakesAGpItemWithoutAListPrice()
        ' The item is added to IV00101 with no price row, and the test expects a blank
        ' txtUnitPrice next to its description.
        WorkOrders.Company("INSERT INTO [IV00101] ([ItemNmbr],[ItemDesc],[ITMCLSCD]) VALUES ('HOSE-12','DRAIN HOSE 12 FT','PARTS')")
        site.SetAppSetting("Platform", "GP")
        Try
            Using b As New Browser(site)
                OpenParts(b).Click("cmdAddNew").PostBack("txtItem", "", "txtItem", "hose-12")
                Assert.Equal({"DRAIN HOSE 12 FT", ""}, {b.Text("txtDesc"), b.Text("txtUnitPrice")})
            End Using
        Finally
            ' The platform is reset before the row is deleted. Both steps run in Finally.
            site.SetAppSetting("Platform", "CP")
            WorkOrders.Company("DELETE FROM [IV00101] WHERE [ItemNmbr] = 'HOSE-12'")
        End Try
    End Sub
End Class
