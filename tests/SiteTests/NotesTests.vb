' The notes of a work order (part 003 WONotes), reached through
' the work order's details page.
<Collection("site")>
Public Class NotesTests
    Private ReadOnly site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.site = site
    End Sub

    <Fact>
    Public Sub AddsEditsSavesAndDeletesANoteWithAPredefinedOne()
        Using b As New Browser(site)
            ' Work order 1004 is opened as the second technician and a blank note is added at
            ' once. Its ID in txtNoteID is also the only ID listed.
            WorkOrders.Open(b, "BETH", "beth1", "1004", 0, "ButtonNotes").Click("cmdAddNew")
            Dim id As String = b.Text("txtNoteID")
            Assert.Equal({id}, WorkOrders.Column(b, "GridView1", 1))
            b.Click("ButtonSaveNote", "txtNoteText", "Relief valve tested and holding at 30 psi.", "chkInvc", "on")
            ' After the save the grid shows the text cut to 30 characters.
            Assert.Equal("Relief valve tested and holdin", WorkOrders.Column(b, "GridView1", 2).Single())
            ' The FOLLOWUP predefined note is appended to the text box. The save below stores the
            ' joined text with no separator, checked directly in WO_NOTES.
            b.Click("ImageButtonPredefNote").PostBack(WorkOrders.InRow(b, "GridView3", 1, "FOLLOWUP", "LKBConfirme1"), "").Click("OkLocButton")
            ' Saved as the browser shows it, the text is the box's text, nothing added.
            b.Click("ButtonSaveNote")
            Assert.Equal("Relief valve tested and holding at 30 psi.Follow-up visit required: parts on order.", P2.Query("SELECT [NOTE_TEXT] FROM [WO_NOTES] WHERE [WORK_ORDER_NO] = '1004' AND [NOTE_ID] = @p0", id).Rows(0)(0))
            ' ctl02 is the grid's first data row, and posting its select link reloads the note
            ' with the invoice box still checked.
            b.PostBack("GridView1$ctl02$LKBConfirme", "")
            Assert.Equal("Relief valve tested and holding at 30 psi.Follow-up visit required: parts on order.", b.Text("txtNoteText"))
            Assert.NotNull(b.Doc.DocumentNode.SelectSingleNode("//input[contains(@id,'chkInvc') and @checked]"))
            b.Click("GridView1$ctl02$deleteButton")
            Assert.Contains("No notes assigned to this work order", b.Text("GridView1"))
        End Using
    End Sub

    <Fact>
    Public Sub PagesThePredefinedNoteLookupOfASearch()
        ' Eleven predefined notes matching "page" force a second page of the lookup. Page$2 is
        ' expected to show only PN11.
        P2.Query("INSERT INTO [PREDEF_NOTES] ([NOTE_ID],[DESCRIPTION],[RAW_TEXT]) VALUES " & WorkOrders.Eleven("('PN{0:00}','PAGE NOTE {0:00}','Page note.')"))
        Try
            Using b As New Browser(site)
                WorkOrders.Open(b, "ALAN", "alan1", "1001", 0, "ButtonNotes").Click("ImageButtonPredefNote").Click("BtnPNoteSearch", "txtPNoteLookupDescr", "page").PostBack("GridView3", "Page$2")
                Assert.Equal({"PN11"}, WorkOrders.Column(b, "GridView3", 1))
            End Using
        Finally
            ' 'PN__' removes exactly the shape of the rows added above.
            P2.Query("DELETE FROM [PREDEF_NOTES] WHERE [NOTE_ID] LIKE 'PN__'")
        End Try
    End Sub

    <Fact>
    Public Sub TheDemonstrationStopsAtTwoNotesAWorkOrder()
        Using b As New Browser(site)
            WorkOrders.Open(b, "ALAN", "alan1", "1005", 1, "ButtonNotes").Click("cmdAddNew")
            Threading.Thread.Sleep(1100) ' a note's ID is the time to the second
            b.Click("cmdAddNew")
            ' Two adds, a second apart, give two notes. The third add shows the limit message and
            ' the count stays 2.
            Assert.Equal(2, WorkOrders.Column(b, "GridView1", 1).Count)
            b.Click("cmdAddNew")
            Assert.Contains("Demonstration system limitation of 2 notes reached.", b.Html)
            Assert.Equal(2, WorkOrders.Column(b, "GridView1", 1).Count)
        End Using
    End Sub
End Class
