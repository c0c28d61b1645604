' Code-behind for a page that shows and edits the notes of one work order, with the order and task
' chosen by session values. Page_Load runs once per visit: SetDatasource loads the task labels,
' reads the print defaults into session and binds the notes grid, then PopulateNote fills the
' editor for the selected note. The delete, select, save and add handlers write to WO_NOTES and
' then reload through SetDatasource. They then take Session("NOTE_ID") from the selected row
' before PopulateNote runs again. A modal lookup over PREDEF_NOTES lets the user pick a stored
' text and append it to the editor. All shared state lives in session: connection settings, the
' work order number, NOTE_ID, the two print defaults and LookupItem.
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.DataTable
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports AjaxControlToolkit
Imports System.Text

''' <summary>
''' IRequiresSessionState gives the page read and write access to session, and every handler here
''' depends on that.
''' </summary>
Public Class WONotes
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Reloads everything around the notes grid, and callers rely on its side effects. It refreshes
    ''' the task labels and Session("bolPrtOnWO")/Session("bolPrtOnInvoice"), and it rebinds
    ''' GridView1 with its selection reset to the first row when rows exist.
    ''' </summary>
    Protected Sub SetDatasource()

        Dim strConnString As String
        Dim strSQL As String

        ' The labels are blanked first, so a query that finds no task leaves them empty instead of
        ' showing values kept from an earlier request.
        lblName.Text = ""
        lblTaskName.Text = ""
        lblInvcCode.Text = ""
        lblModel.Text = ""
        lblSerial.Text = ""
        lblEqpDesc.Text = ""
        lblProblem.Text = ""

        strConnString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")

        Using conn As New SqlConnection(strConnString)
            ' ASP.NET session keys are case-insensitive, so "WO_No" here and "WO_NO" below name
            ' the same entry. The filtered query is used only when both values are non-empty.
            If Session("WO_No") > "" And Session("Task_Seq_No") > "" Then
                strSQL = "SELECT [WORK_ORDER].[Work_Order_No], [WORK_ORDER].[Customer], [WORK_ORDER].[SVC_SITE_NAME], " &
                    "[WO_TASK].[NAME], [WO_TASK].[INVOICING_CODE], [WO_TASK].[MODEL], [WO_TASK].[SERIAL_NO], " &
                    "[WO_TASK].[DESCRIPTION], [WO_TASK].[PROBLEM] " &
                    "FROM [WO_TASK] LEFT JOIN [WORK_ORDER] " &
                    "ON [WORK_ORDER].[Work_Order_No] = [WO_TASK].[Work_Order_No] " &
                    "WHERE ([WO_TASK].[WORK_ORDER_NO] = @WO_NO and [WO_TASK].[TASK_SEQ_NO] = @TASK_SEQ_NO)"

            Else
                ' With no WHERE clause this returns every task row, and only the first row
                ' returned reaches the labels.
                strSQL = "SELECT [WORK_ORDER].[Work_Order_No], [WORK_ORDER].[Customer], [WORK_ORDER].[SVC_SITE_NAME], " &
                    "[WO_TASK].[NAME], [WO_TASK].[INVOICING_CODE], [WO_TASK].[MODEL], [WO_TASK].[SERIAL_NO], " &
                    "[WO_TASK].[DESCRIPTION], [WO_TASK].[PROBLEM] " &
                    "FROM [WO_TASK] LEFT JOIN [WORK_ORDER] " &
                    "ON [WORK_ORDER].[Work_Order_No] = [WO_TASK].[Work_Order_No]"
            End If

            Dim comm As New SqlCommand(strSQL, conn)
            ' Both parameters are added in either branch; the unfiltered query does not reference
            ' them.
            comm.Parameters.AddWithValue("@WO_NO", Convert.ToString(Session("WO_NO")))
            comm.Parameters.AddWithValue("@TASK_SEQ_NO", Convert.ToString(Session("Task_Seq_No")))
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter(comm)

            ' The connection is still closed here, so Fill opens it for the query and closes it
            ' again afterwards.
            da.Fill(ds)

            If ds.Tables(0).Rows.Count > 0 Then
                lblName.Text = Convert.ToString(ds.Tables(0).Rows(0)("SVC_SITE_NAME"))
                lblTaskName.Text = Convert.ToString(ds.Tables(0).Rows(0)("NAME"))
                lblInvcCode.Text = Convert.ToString(ds.Tables(0).Rows(0)("INVOICING_CODE"))
                lblModel.Text = Convert.ToString(ds.Tables(0).Rows(0)("MODEL"))
                lblSerial.Text = Convert.ToString(ds.Tables(0).Rows(0)("SERIAL_NO"))
                lblEqpDesc.Text = Convert.ToString(ds.Tables(0).Rows(0)("DESCRIPTION"))
                lblProblem.Text = Convert.ToString(ds.Tables(0).Rows(0)("PROBLEM"))
            End If

            ' The defaults start at "N" and change only when the control row holds exactly "Y". A
            ' missing row or a NULL column therefore leaves "N".
            Session("bolPrtOnWO") = "N"
            Session("bolPrtOnInvoice") = "N"

            ' The table name is qualified with the session database and owner names, and only the
            ' control row whose key is '1' is read.
            strSQL = "SELECT [NOTE_DFLT_PRINT_ON_WO] " &
                ",[NOTE_DFLT_PRINT_ON_INVOICE] " &
                "FROM [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[CONTROL_INFO] " &
                "WHERE ([CTL_KEY] = '1')"

            ds.Dispose()
            comm.CommandText = strSQL
            da.Dispose()
            da.SelectCommand = comm
            ' Clear removes the rows but keeps the first query's table. The second Fill therefore
            ' writes into that same Tables(0) and adds the two control columns to it, so the row
            ' count below reflects only the control query.
            ds.Clear()
            da.Fill(ds)

            If ds.Tables(0).Rows.Count > 0 Then
                ' Appending "" turns a DBNull into an empty string, so a NULL column compares
                ' unequal to "Y" instead of failing.
                If ds.Tables(0).Rows(0)("NOTE_DFLT_PRINT_ON_WO") & "" = "Y" Then
                    Session("bolPrtOnWO") = ds.Tables(0).Rows(0)("NOTE_DFLT_PRINT_ON_WO")
                End If
                If ds.Tables(0).Rows(0)("NOTE_DFLT_PRINT_ON_INVOICE") & "" = "Y" Then
                    Session("bolPrtOnInvoice") = ds.Tables(0).Rows(0)("NOTE_DFLT_PRINT_ON_INVOICE")
                End If
            End If

            conn.Close()
            conn.Dispose()
            comm.Dispose()
            ds.Dispose()
            da.Dispose()

        End Using 'conn

        SqlDataSource1.ConnectionString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        ' The notes grid query embeds the work order number as a literal with each quote doubled,
        ' so O'Neil becomes O''Neil. Rows whose NOTE_ID is 'Signature' are excluded.
        SqlDataSource1.SelectCommand = "SELECT [NOTE_ID], [Description] FROM [WO_NOTES] WHERE ([WORK_ORDER_NO] = '" & Replace(Session("WO_NO"), "'", "''") & "' and [NOTE_ID] <> 'Signature')"

        ' DataBind runs the query now, so the row count below reflects the current notes.
        GridView1.DataBind()

        If GridView1.Rows.Count > 0 Then
            ' Selecting row 0 makes SelectedRow usable by callers that read its Cells(1) right
            ' after this call.
            GridView1.SelectedIndex = 0
        Else
            cmdAddNew.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' All setup happens on the first request only; postbacks rely on view state and the event
    ''' handlers.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Page.IsPostBack = False Then
            lblDetailsHdr.Text = "Work Order " & Session("WO_No") & " - Notes"

            If Session("Demo") = "Y" Then
                lblDetailsHdr.Text = lblDetailsHdr.Text & " *DEMO*"
            End If

            SetDatasource()

            SqlDataSource3.ConnectionString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
            ' On first load the lookup grid fetches at most one predefined note.
            ' SetPNoteLookupDataSource replaces this query with the full, filtered one when the
            ' lookup opens.
            SqlDataSource3.SelectCommand = "SELECT TOP 1 [NOTE_ID], [DESCRIPTION] FROM [PREDEF_NOTES]"

            GridView3.DataBind()

            Session("NOTE_ID") = ""

            If GridView1.Rows.Count > 0 Then
                ' Cells(1) of the selected row is read as the note id here and in every handler.
                ' The grid's column layout must keep NOTE_ID in that position.
                Session("NOTE_ID") = GridView1.SelectedRow.Cells(1).Text

                PopulateNote()
            End If

            ' Each button stays visible only when its session flag is exactly "Y".
            If Session("bolShowLbrButton") <> "Y" Then
                ButtonLabor.Visible = False
            End If

            If Session("bolShowPtsButton") <> "Y" Then
                ButtonParts.Visible = False
            End If
        End If 'IsPostBack

    End Sub

    Protected Sub btnLogout_Click(sender As Object, e As EventArgs) Handles btnLogout.Click

        ' The session is emptied and abandoned before the transfer, so the logout page sees no
        ' work order or connection values.
        Session.Clear()
        Session.Abandon()
        Session.RemoveAll()

        ' Server.Transfer runs logout.aspx within the same request. True carries the posted form
        ' values along.
        Server.Transfer("logout.aspx", True)

    End Sub

    ''' <summary>
    ''' Handles any command from the notes grid, but deletes only for "DeleteThisNote". Every
    ''' command still ends with a reload and an editor refresh.
    ''' </summary>
    Protected Sub GridView_RowCommand(ByVal sender As Object, ByVal e As GridViewCommandEventArgs) Handles GridView1.RowCommand
        If e.CommandName.CompareTo("DeleteThisNote") = 0 Then

            Dim intRowIndex As Integer
            Dim objGridViewRow As GridViewRow

            ' CommandArgument must be the row index on the current page; for example "2" addresses
            ' the third visible row.
            intRowIndex = Convert.ToInt32(e.CommandArgument.ToString())

            objGridViewRow = GridView1.Rows(intRowIndex)

            Dim strConnString As String = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")

            Using conn As New SqlConnection(strConnString)
                conn.Open()

                Dim comm As SqlCommand
                Dim strSQL As String = "DELETE FROM [WO_NOTES] WHERE ([WORK_ORDER_NO] = @WO_NO and [NOTE_ID] = @NOTE_ID)"

                comm = New SqlCommand(strSQL, conn)
                ' The command executed is the one returned by CreateCommand, which gets the SQL
                ' text and parameters on the following lines.
                comm = conn.CreateCommand()
                comm.CommandText = strSQL
                comm.Parameters.AddWithValue("@WO_NO", Convert.ToString(Session("WO_NO")))
                comm.Parameters.AddWithValue("@NOTE_ID", objGridViewRow.Cells(1).Text)
                ' The affected-row count is not checked, so a note already gone deletes nothing
                ' and raises no error.
                Dim x As Integer = comm.ExecuteNonQuery()

                conn.Close()
                conn.Dispose()
                comm.Dispose()

            End Using 'conn
        End If

        ' After the reload the first row is selected, so the editor moves to the first remaining
        ' note. With no rows left, NOTE_ID keeps the deleted id, PopulateNote finds nothing, and
        ' the editor stays cleared.
        SetDatasource()

        If GridView1.Rows.Count > 0 Then
            Session("NOTE_ID") = ""
            Session("NOTE_ID") = GridView1.SelectedRow.Cells(1).Text
        End If

        PopulateNote()

    End Sub

    Protected Sub GridView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles GridView1.SelectedIndexChanged
        Session("NOTE_ID") = ""
        ' Any change of selection loads that row's note into the editor.
        Session("NOTE_ID") = GridView1.SelectedRow.Cells(1).Text

        PopulateNote()
    End Sub

    ''' <summary>
    ''' The editor is reset to empty text, with the checkboxes set from the session print defaults.
    ''' A matching WO_NOTES row then overrides both; with no match the reset state remains.
    ''' </summary>
    Protected Sub PopulateNote()

        txtNoteID.Text = ""
        chkWO.Checked = False
        chkInvc.Checked = False
        txtNoteText.Text = ""

        If Session("bolPrtOnWO") = "Y" Then
            chkWO.Checked = True
        End If

        If Session("bolPrtOnInvoice") = "Y" Then
            chkInvc.Checked = True
        End If

        Dim strSQL As String
        Dim strConnString As String = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")

        Using conn As New SqlConnection(strConnString)
            If Session("WO_No") > "" And Session("NOTE_ID") > "" Then
                strSQL = "SELECT [NOTE_ID],[NOTE_TEXT],[PRT_ON_WO],[PRT_ON_INVOICE],[RAW_TEXT] FROM [WO_NOTES] " &
            "WHERE ([WORK_ORDER_NO] = @WO_NO and [NOTE_ID] = @NOTE_ID)"
            Else
                ' Leaving here keeps the cleared editor. The connection was never opened, and the
                ' Using block disposes it.
                Exit Sub
            End If

            Dim comm As New SqlCommand(strSQL, conn)
            comm.Parameters.AddWithValue("@WO_NO", Convert.ToString(Session("WO_NO")))
            comm.Parameters.AddWithValue("@NOTE_ID", Convert.ToString(Session("NOTE_ID")))
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter(comm)

            da.Fill(ds)

            If ds.Tables(0).Rows.Count > 0 Then
                'populate fields
                txtNoteID.Text = Convert.ToString(ds.Tables(0).Rows(0)("NOTE_ID"))
                If Convert.ToString(ds.Tables(0).Rows(0)("PRT_ON_WO")) = "Y" Then
                    chkWO.Checked = True
                Else
                    chkWO.Checked = False
                End If
                If Convert.ToString(ds.Tables(0).Rows(0)("PRT_ON_INVOICE")) = "Y" Then
                    chkInvc.Checked = True
                Else
                    chkInvc.Checked = False
                End If
                ' The editor shows RAW_TEXT, while SaveNote writes the same editor text to both
                ' NOTE_TEXT and RAW_TEXT.
                txtNoteText.Text = Convert.ToString(ds.Tables(0).Rows(0)("RAW_TEXT"))
            End If

            conn.Close()
            conn.Dispose()
            comm.Dispose()
            ds.Dispose()
            da.Dispose()

        End Using 'conn


    End Sub

    Protected Sub ButtonSaveNote_Click(sender As Object, e As EventArgs) Handles ButtonSaveNote.Click
        SaveNote()

        ' SetDatasource resets the selection to row 0, so the previous index is saved here and
        ' restored when it is still in range. For example, index 3 with 4 rows reselects row 3,
        ' but with 3 rows it stays at 0.
        Dim x As Integer = GridView1.SelectedIndex

        SetDatasource()

        If GridView1.Rows.Count > x Then
            GridView1.SelectedIndex = x
        End If

        Session("NOTE_ID") = ""

        ' With no rows NOTE_ID stays empty, and bolAddingNewNote is cleared only when a row can be
        ' reselected.
        If GridView1.Rows.Count = 0 Then
        Else
            Session("NOTE_ID") = GridView1.SelectedRow.Cells(1).Text
            Session("bolAddingNewNote") = ""
        End If

    End Sub

    ''' <summary>
    ''' Does nothing when no note is current. Otherwise it writes the editor text and checkbox
    ''' states to the row matching the work order and NOTE_ID.
    ''' </summary>
    Protected Sub SaveNote()
        Dim strSQL As String

        If Session("NOTE_ID") = "" Then
            Exit Sub
        End If

        Dim strConnString As String = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")

        Using conn As New SqlConnection(strConnString)
            conn.Open()

            Dim comm As SqlCommand

            ' The table name uses the session database and owner, like the control-info query in
            ' SetDatasource.
            strSQL = "UPDATE [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[WO_NOTES] SET "

            strSQL = strSQL & "[DESCRIPTION] = @DESCRIPTION"
            strSQL = strSQL & ",[NOTE_TEXT] = @NOTE_TEXT"

            ' The print flags are written as literal 'Y' or 'N' taken from the checkboxes, not as
            ' parameters.
            If chkWO.Checked = True Then
                strSQL = strSQL & ",[PRT_ON_WO] = 'Y'"
            Else
                strSQL = strSQL & ",[PRT_ON_WO] = 'N'"
            End If

            If chkInvc.Checked = True Then
                strSQL = strSQL & ",[PRT_ON_INVOICE] = 'Y'"
            Else
                strSQL = strSQL & ",[PRT_ON_INVOICE] = 'N'"
            End If

            strSQL = strSQL & ",[RAW_TEXT] = @RAW_TEXT"

            strSQL = strSQL & " WHERE ([WORK_ORDER_NO] = @WO_NO and [NOTE_ID] = @NOTE_ID)"

            comm = New SqlCommand(strSQL, conn)
            comm = conn.CreateCommand()
            comm.CommandText = strSQL
            ' The description holds the first 30 characters of the note: a 45-character text
            ' stores its first 30, and a 12-character text is stored whole.
            comm.Parameters.AddWithValue("@DESCRIPTION", Left(txtNoteText.Text, 30))
            comm.Parameters.AddWithValue("@NOTE_TEXT", txtNoteText.Text)
            comm.Parameters.AddWithValue("@RAW_TEXT", txtNoteText.Text)
            comm.Parameters.AddWithValue("@WO_NO", Convert.ToString(Session("WO_NO")))
            comm.Parameters.AddWithValue("@NOTE_ID", Convert.ToString(Session("NOTE_ID")))
            Dim x As Integer = comm.ExecuteNonQuery()

            conn.Close()
            conn.Dispose()
            comm.Dispose()

        End Using 'conn

    End Sub

    ''' <summary>
    ''' Inserts a new empty note stamped with the current time as its id, then reloads the grid and
    ''' selects its last row.
    ''' </summary>
    Protected Sub AddNewNote(ByVal sender As Object, ByVal e As EventArgs)

        Dim strConnString As String

        ' Demo sessions stop at two notes. GridView.Rows holds only the rows on the current page,
        ' so the count is of visible rows.
        If Session("Demo") = "Y" And GridView1.Rows.Count > 1 Then
            Dim str As String = "Demonstration system limitation of 2 notes reached."
            Dim sb As New StringBuilder()
            sb.Append("<script type = 'text/javascript'>")
            sb.Append("window.onload=function(){")
            sb.Append("alert('")
            sb.Append(str)
            sb.Append("')};")
            sb.Append("</script>")
            ' The script shows the alert once the browser finishes loading the page. The "alert"
            ' key lets only one such block register per request.
            ClientScript.RegisterClientScriptBlock([GetType](), "alert", sb.ToString())

            Exit Sub
        End If

        Dim strDateTimeKey As String = ""
        Session("NOTE_ID") = ""

        ' The id has the form yyyy/MM/dd HH:mm:ss, with every part below 10 padded. For example,
        ' month 3 becomes "03", and hour 9, minute 5, second 4 become " 09:05:04". Two notes added
        ' within the same second get the same id.
        strDateTimeKey = CStr(Year(Date.Now)) & "/"
        If Month(Date.Now) < 10 Then
            strDateTimeKey = strDateTimeKey & "0" & CStr(Month(Date.Now))
        Else
            strDateTimeKey = strDateTimeKey & CStr(Month(Date.Now))
        End If
        If Day(Date.Now) < 10 Then
            strDateTimeKey = strDateTimeKey & "/0" & CStr(Day(Date.Now))
        Else
            strDateTimeKey = strDateTimeKey & "/" & CStr(Day(Date.Now))
        End If
        If Hour(Date.Now) < 10 Then
            strDateTimeKey = strDateTimeKey & " 0" & CStr(Hour(Date.Now))
        Else
            strDateTimeKey = strDateTimeKey & " " & CStr(Hour(Date.Now))
        End If

        If Minute(Date.Now) < 10 Then
            strDateTimeKey = strDateTimeKey & ":0" & CStr(Minute(Date.Now))
        Else
            strDateTimeKey = strDateTimeKey & ":" & CStr(Minute(Date.Now))
        End If

        If Second(Date.Now) < 10 Then
            strDateTimeKey = strDateTimeKey & ":0" & CStr(Second(Date.Now))
        Else
            strDateTimeKey = strDateTimeKey & ":" & CStr(Second(Date.Now))
        End If

        Session("NOTE_ID") = strDateTimeKey

        strConnString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")

        Using conn As New SqlConnection(strConnString)
            conn.Open()

            Dim comm As SqlCommand
            ' Only the key and the two print flags are inserted; the flags come from the session
            ' defaults loaded by SetDatasource. DESCRIPTION, NOTE_TEXT and RAW_TEXT are not set by
            ' this insert.
            Dim strSQL As String = "INSERT INTO [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[WO_NOTES] ([WORK_ORDER_NO],[NOTE_ID],[PRT_ON_WO],[PRT_ON_INVOICE])" &
                            " VALUES (@WO_NO,@NOTE_ID,@PRT_ON_WO,@PRT_ON_INVOICE)"

            comm = New SqlCommand(strSQL, conn)
            comm = conn.CreateCommand()
            comm.CommandText = strSQL
            comm.Parameters.AddWithValue("@WO_NO", Convert.ToString(Session("WO_NO")))
            comm.Parameters.AddWithValue("@NOTE_ID", Convert.ToString(Session("NOTE_ID")))
            comm.Parameters.AddWithValue("@PRT_ON_WO", Convert.ToString(Session("bolPrtOnWO")))
            comm.Parameters.AddWithValue("@PRT_ON_INVOICE", Convert.ToString(Session("bolPrtOnInvoice")))

            Dim x As Integer = comm.ExecuteNonQuery()

            conn.Close()
            conn.Dispose()
            comm.Dispose()

        End Using 'conn

        SetDatasource()

        Session("NOTE_ID") = ""

        If GridView1.Rows.Count > 0 Then
            ' The last grid row is selected and its id becomes the current note, so the editor
            ' loads that row.
            GridView1.SelectedIndex = GridView1.Rows.Count - 1

            Session("NOTE_ID") = GridView1.SelectedRow.Cells(1).Text
            PopulateNote()
        End If

    End Sub

    Protected Sub ButtonDetails_Click(sender As Object, e As EventArgs) Handles ButtonDetails.Click
        ' Each navigation button transfers within the same request and keeps form values. The
        ' target pages read the work order from session.
        Server.Transfer("WODetails.aspx", True)
    End Sub

    Protected Sub ButtonLabor_Click(sender As Object, e As EventArgs) Handles ButtonLabor.Click
        Server.Transfer("WOLabor.aspx", True)
    End Sub

    Protected Sub ButtonParts_Click(sender As Object, e As EventArgs) Handles ButtonParts.Click
        Server.Transfer("WOParts.aspx", True)
    End Sub

    Protected Sub ButtonSummary_Click(sender As Object, e As EventArgs) Handles ButtonSummary.Click
        Server.Transfer("WOSummary.aspx", True)
    End Sub

    Protected Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        Server.Transfer("WOList.aspx", True)
    End Sub

    Protected Sub ImageButtonPredefNote_Click(sender As Object, e As ImageClickEventArgs) Handles ImageButtonPredefNote.Click

        ' The lookup opens only while a note is loaded in the editor. The previous pick and both
        ' filters are cleared first, so the list starts unfiltered.
        If txtNoteID.Text > "" Then
            Session("LookupItem") = ""
            txtPNoteLookupNoteID.Text = ""
            txtPNoteLookupDescr.Text = ""
            SetPNoteLookupDataSource()
            ModalPopupExtender2.Show()
        End If

    End Sub

    ''' <summary>
    ''' Builds the lookup query from the two filter boxes, each matched anywhere with LIKE and
    ''' joined by AND when both are set. For example, an id filter of AB alone adds " WHERE NOTE_ID
    ''' like '%AB%'", and quotes in the input are doubled.
    ''' </summary>
    Protected Sub SetPNoteLookupDataSource()

        SqlDataSource3.ConnectionString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        SqlDataSource3.SelectCommand = "SELECT [NOTE_ID], [DESCRIPTION] FROM [PREDEF_NOTES]"

        If txtPNoteLookupNoteID.Text > "" Then
            SqlDataSource3.SelectCommand = SqlDataSource3.SelectCommand & " WHERE NOTE_ID like '%" & Replace(txtPNoteLookupNoteID.Text, "'", "''") & "%'"
        End If

        If txtPNoteLookupDescr.Text > "" Then
            If txtPNoteLookupNoteID.Text > "" Then
                SqlDataSource3.SelectCommand = SqlDataSource3.SelectCommand & " AND "
            Else
                SqlDataSource3.SelectCommand = SqlDataSource3.SelectCommand & " WHERE "
            End If
            SqlDataSource3.SelectCommand = SqlDataSource3.SelectCommand & "DESCRIPTION like '%" & Replace(txtPNoteLookupDescr.Text, "'", "''") & "%'"

        End If

        ' The "phone" device type gets 6 rows per page; every other value gets 10.
        If txtDeviceType.Text = "phone" Then
            GridView3.PageSize = 6
        Else
            GridView3.PageSize = 10
        End If

        GridView3.DataBind()

    End Sub

    Protected Sub BtnPNoteSearch_Click(sender As Object, e As EventArgs) Handles BtnPNoteSearch.Click
        SetPNoteLookupDataSource()
        ' Show is called after each postback so the popup stays open after the grid redraws.
        ModalPopupExtender2.Show()
    End Sub

    Protected Sub GridView3_PageIndexChanging(sender As Object, e As GridViewPageEventArgs) Handles GridView3.PageIndexChanging

        ' The next page comes from the same query as the search, filters included.
        SetPNoteLookupDataSource()
        ' Without this call the popup would close when the page returns.
        ModalPopupExtender2.Show()

    End Sub

    Protected Sub GridView3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles GridView3.SelectedIndexChanged

        Session("LookupItem") = ""
        ' The picked predefined note's id waits in session until OK is pressed; the popup stays
        ' open for that.
        Session("LookupItem") = GridView3.SelectedRow.Cells(1).Text

        ModalPopupExtender2.Show()

    End Sub

    Protected Sub GridView3_Sorting(sender As Object, e As GridViewSortEventArgs) Handles GridView3.Sorting

        SqlDataSource3.ConnectionString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        ' Sorting clears the filter boxes and refreshes the connection string before the grid
        ' re-sorts, and it keeps the popup open.
        txtPNoteLookupNoteID.Text = ""
        txtPNoteLookupDescr.Text = ""
        ModalPopupExtender2.Show()

    End Sub

    ''' <summary>
    ''' Appends the picked predefined note's RAW_TEXT to the editor with no separator, so "Checked
    ''' unit" plus "Replaced fan" gives "Checked unitReplaced fan". Nothing is saved until the save
    ''' button is pressed.
    ''' </summary>
    Protected Sub OkPNoteButton_Click(sender As Object, e As EventArgs) Handles OkLocButton.Click

        Dim strConnString As String
        Dim strSQL As String

        If Session("LookupItem") > "" Then
            strConnString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")

            Using conn As New SqlConnection(strConnString)
                ' If no note is loaded, the exit inside the Using block also skips clearing
                ' LookupItem, so the pick survives.
                If Session("LookupItem") > "" And txtNoteID.Text > "" Then

                    strSQL = "SELECT [RAW_TEXT] FROM [PREDEF_NOTES] " &
                         "WHERE ([NOTE_ID] = @NOTE_ID)"
                Else
                    Exit Sub
                End If

                Dim comm As New SqlCommand(strSQL, conn)
                comm.Parameters.AddWithValue("@NOTE_ID", Convert.ToString(Session("LookupItem")))
                Dim ds As New DataSet
                Dim da As New SqlDataAdapter(comm)

                da.Fill(ds)

                If ds.Tables(0).Rows.Count > 0 Then
                    'populate fields
                    txtNoteText.Text = txtNoteText.Text & Convert.ToString(ds.Tables(0).Rows(0)("RAW_TEXT"))

                End If

                conn.Close()
                conn.Dispose()
                comm.Dispose()
                ds.Dispose()
                da.Dispose()

            End Using 'conn
            ' Clearing the pick means a second OK press appends nothing until another row is
            ' chosen.
            Session("LookupItem") = ""

        End If

    End Sub

End Class
