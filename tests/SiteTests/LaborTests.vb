' The labour page (part 002 WOLabor). Work order 1001
' task 20 (FLAT: 30 minutes at least, then 15-minute steps; special 60 and 30), line 10 of ALAN
' not started; work order 1002 (BETH), line 10 started. Each test leaves the lines as it found
' them.
<Collection("site")>
Public Class LaborTests
    Private ReadOnly site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.site = site
    End Sub

    <Fact>
    Public Sub IAddMyselfToTheTaskUpToTheDemonstrationLimitAndDeleteALine()
        Using b As New Browser(site)
            P2.Labor(b.LogIn("BETH", "beth1"), "1002", 0)
            Assert.StartsWith("Select 10 BETH Condenser fan motor", P2.Row(b, "GridView1", 1))
            b.Click("GridView1$ctl01$cmdAddNew")
            Assert.Equal("Select 20 BETH " & P2.Today, P2.Row(b, "GridView1", 2))
            Assert.Equal(P2.Today, b.Text("txtStartDate"))
            Assert.Equal("95.00", b.Text("txtHrlyRate"))
            b.Click("GridView1$ctl01$cmdAddNew")
            Assert.Contains("alert('Demonstration system limitation of 2 labor items reached.')", b.Html)
            Assert.Equal(2, P2.Query("SELECT * FROM [WO_LABOR] WHERE [WORK_ORDER_NO] = '1002'").Rows.Count)
            b.Click("GridView1$ctl03$deleteButton")
            Assert.Null(b.Doc.DocumentNode.SelectSingleNode("//input[contains(@name, 'GridView1$ctl03$')]"))
            Assert.Equal(1, P2.Query("SELECT * FROM [WO_LABOR] WHERE [WORK_ORDER_NO] = '1002'").Rows.Count)
        End Using
    End Sub

    ' Work order 1005 (LOG) has no labour: with its only line deleted, a save leaves it LOG.
    <Fact>
    Public Sub AWorkOrderWithNoLaborLeftIsLogged()
        Using b As New Browser(site)
            WorkOrders.Open(b, "ALAN", "alan1", "1005", 1, "ButtonLabor").Click("cmdAddNew")
            b.Click("GridView1$ctl02$deleteButton").Click("ButtonSaveLabor")
            Assert.Equal("LOG", P2.Query("SELECT [STATUS] FROM [WORK_ORDER] WHERE [WORK_ORDER_NO] = '1005'").Rows(0)(0))
        End Using
    End Sub

    ' The status follows the lines: one started -> DISP, all done -> COMPL and the question
    ' whether the work order is complete ("No" -> INCOMPL), one not started -> SCHED. Each
    ' status sends the e-mails its STATUS_CODE row asks for.
    <Fact>
    Public Sub ClockingInAndOutSetsTheTimesAndTheStatusWhichSendsItsEmails()
        Dim status As Func(Of String) = Function() CStr(P2.Query("SELECT [STATUS] FROM [WORK_ORDER] WHERE [WORK_ORDER_NO] = '1001'").Rows(0)(0))
        Dim customer As String = "glin@harborview.example.com | Work Order 1001 for customer HARBOR VIEW APARTMENTS is "
        Using b As New Browser(site)
            P2.Labor(b.LogIn("ALAN", "alan1"), "1001", 1)
            Assert.Equal("", b.Text("txtStartDate"))
            Dim before As String() = P2.Mails(site)
            b.PostBack("ButtonStartNow", "")
            Assert.Equal(P2.Today, b.Text("txtStartDate"))
            Assert.Equal("DISP", status())
            Assert.Equal({customer & "now DISP."}, P2.NewMails(site, before))
            before = P2.Mails(site)
            b.PostBack("ButtonStopNow", "")
            Assert.Equal(P2.Today, b.Text("txtStopDate"))
            Assert.Equal("0.5", b.Text("txtHrsToBill"))
            Assert.Equal("COMPL", status())
            Assert.Equal({customer & "now COMPL.", "olivia.grant@example.com | Work Order 1001 for customer HARBOR VIEW APARTMENTS is now COMPL.",
                          "dispatch@example.com | Work Order 1001 for customer HARBOR VIEW APARTMENTS is now COMPL."}, P2.NewMails(site, before))
            Assert.Contains("""popupId"":""ctl00_ContentPlaceHolder1_Panel6"",""shown"":true", b.Html)
            b.Click("ButtonNotComplete")
            Assert.Equal("INCOMPL", status())
            before = P2.Mails(site)
            b.Click("ButtonSaveLabor", "txtStartDate", "", "txtStartTime", "", "txtStopDate", "", "txtStopTime", "", "txtHrsToBill", "")
            Assert.Equal("SCHED", status())
            Assert.Equal({"olivia.grant@example.com | Work Order 1001 for customer HARBOR VIEW APARTMENTS is no longer INCOMPL.",
                          "alan.reyes@example.com | Work Order 1001 for customer HARBOR VIEW APARTMENTS is now SCHED."}, P2.NewMails(site, before))
        End Using
    End Sub

    <Fact>
    Public Sub ALaborLineIsEditedAndSaved()
        Using b As New Browser(site)
            P2.Labor(b.LogIn("ALAN", "alan1"), "1001", 1)
            ' Overtime as the option list's script chooses it: the hidden field and a postback.
            b.PostBack("RadioButtonList1", "", "HiddenFieldOpt", "1", "RadioButtonList1", TypeOption(b, 1))
            Assert.Equal("142.5", b.Text("txtHrlyRate"))
            b.Click("ButtonSaveLabor", "txtStartDate", P2.Today, "txtStartTime", "8:00 AM", "txtStopDate", P2.Today, "txtStopTime", "9:10 AM", "txtWorkDesc", "Belts replaced on all units")
            Assert.Equal("1.25", b.Text("txtHrsToBill"))
            Assert.StartsWith("Select 10 ALAN Belts replaced on all units 1.25", P2.Row(b, "GridView1", 1))
            Dim line As DataRow = P2.Query("SELECT * FROM [WO_LABOR] WHERE [WORK_ORDER_NO] = '1001' AND [TASK_SEQ_NO] = 20").Rows(0)
            Assert.Equal({"O", "142.50", "1.25", "9:10 AM", "Y"}, {line("TYPE_FLG"), line("HOURLY_PRICE").ToString(), line("HOURS_TO_BILL").ToString(), CDate(line("STOP_TIME")).ToString("h:mm tt", Globalization.CultureInfo.InvariantCulture), line("GEN_USAGE_FLG")})
            b.Click("ButtonSaveLabor", "RadioButtonList1", TypeOption(b, 0), "txtHrlyRate", "95", "txtStartDate", "", "txtStartTime", "", "txtStopDate", "", "txtStopTime", "", "txtHrsToBill", "", "txtWorkDesc", "")
            Assert.True(IsDBNull(P2.Query("SELECT [START_DATE] FROM [WO_LABOR] WHERE [WORK_ORDER_NO] = '1001' AND [TASK_SEQ_NO] = 20").Rows(0)(0)))
        End Using
    End Sub

    ' Hours from start to stop, raised to the minimum and up to the next step of the task's
    ' invoicing code for the chosen option (0 regular, 2 special), as the times are typed.
    <Theory>
    <InlineData(0, "8:00 AM", "8:10 AM", "0.5")>
    <InlineData(0, "8:00 AM", "9:10 AM", "1.25")>
    <InlineData(0, "8:00 AM", "9:30 AM", "1.5")>
    <InlineData(2, "8:00 AM", "8:40 AM", "1")>
    <InlineData(2, "8:00 AM", "9:10 AM", "1.5")>
    Public Sub HoursToBillTakeTheMinimumAndRoundUpToTheStep(ByVal opt As Integer, ByVal start As String, ByVal [stop] As String, ByVal hours As String)
        Using b As New Browser(site)
            P2.Labor(b.LogIn("ALAN", "alan1"), "1001", 1)
            b.PostBack("txtStopTime", "", "RadioButtonList1", Me.TypeOption(b, opt), "txtStartDate", P2.Today, "txtStartTime", start, "txtStopDate", P2.Today, "txtStopTime", [stop])
            Assert.Equal(hours, b.Text("txtHrsToBill"))
        End Using
    End Sub

    ' An empty new note is not saved; a saved one, opened and saved again as the browser shows
    ' it, keeps its text.
    <Fact>
    Public Sub ALaborNoteTakesAPredefinedNote()
        Dim notes As Func(Of DataTable) = Function() P2.Query("SELECT * FROM [WO_LABOR_NOTES] WHERE [WORK_ORDER_NO] = '1001' AND [TASK_SEQ_NO] = 20 AND [LBR_SEQ_NO] = 10")
        Using b As New Browser(site)
            P2.Labor(b.LogIn("ALAN", "alan1"), "1001", 1)
            b.PostBack("ButtonLaborNote", "").Click("ButtonSaveNote")
            Assert.Equal(0, notes().Rows.Count)
            b.PostBack("ButtonLaborNote", "")
            Assert.Contains("""popupId"":""ctl00_ContentPlaceHolder1_Panel1"",""shown"":true", b.Html)
            Dim noteId As String = b.Text("txtNoteID")
            b.PostBack("ImageButtonPredefNote", "")
            Assert.Contains("""popupId"":""ctl00_ContentPlaceHolder1_Panel4"",""shown"":true", b.Html)
            Assert.Equal("Select CLEAN COILS CLEANED", P2.Row(b, "GridView3", 2))
            b.PostBack("GridView3$ctl03$LKBConfirme1", "").Click("OkLocButton")
            Dim text As String = "Cleaned condenser and evaporator coils and checked the refrigerant charge."
            Assert.Equal(text, b.Text("txtNoteText"))
            b.Click("ButtonSaveNote", "txtNoteText", text & " Belts checked.")
            Assert.Equal("Edit note", b.Text("ButtonLaborNote"))
            Dim note As DataRow = notes().Rows(0)
            Assert.Equal({noteId, "Cleaned condenser and evaporat", text & " Belts checked.", "Y", "N"}, {note("NOTE_ID"), note("DESCRIPTION"), note("NOTE_TEXT"), note("PRT_ON_WO"), note("PRT_ON_INVOICE")})
            b.PostBack("ButtonLaborNote", "").Click("ButtonSaveNote")
            Assert.Equal(text & " Belts checked.", notes().Rows(0)("NOTE_TEXT"))
        End Using
    End Sub

    ' The value of option n of the labour type list.
    Private Function TypeOption(ByVal b As Browser, ByVal n As Integer) As String
        Return Net.WebUtility.HtmlDecode(b.Doc.GetElementbyId("ctl00_ContentPlaceHolder1_RadioButtonList1_" & n).GetAttributeValue("value", ""))
    End Function
End Class
