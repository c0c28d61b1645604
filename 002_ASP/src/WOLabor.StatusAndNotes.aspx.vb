Imports System.Data.SqlClient
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class WOLabor
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Works out the work order's status from its labour lines and writes it to WORK_ORDER. The
    ''' status codes come from the CONTROL_INFO defaults. When the result differs from the stored
    ''' status, ProcStatusChangeEmail is called. SaveLabor and AddMeToThisTask call it after they
    ''' change WO_LABOR.
    ''' </summary>
    Private Sub SetDfltWOStatus()
        Dim strConnString As String
        Dim cnWO As SqlConnection
        Dim daWO As SqlDataAdapter
        Dim cmdWO As SqlCommand
        Dim dsWO As DataSet
        Dim strSQLWO As String
        Dim intRows As Integer
        Dim intLogged As Integer
        Dim intSched As Integer
        Dim intStarted As Integer
        Dim intCompleted As Integer
        Dim strDfltLoggedStatus As String = ""
        Dim strDfltSchedStatus As String = ""
        Dim strDfltDispStatus As String = ""
        Dim strDfltComplStatus As String = ""
        Dim strDfltIncomplStatus As String = ""
        Dim strWOStatus As String = ""
        Dim strNewWOStatus As String 'holds the value of new WO status based on labor line item status
        Dim strCurrWO_Status As String
        strCurrWO_Status = ""
        strConnString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        cnWO = New SqlConnection(strConnString)
        Try
            cnWO.Open()
            ' CTL_KEY '1' is the row that holds the default status codes. If the row is missing,
            ' every default stays empty, so the new status is empty and neither the update nor the
            ' email happens.
            strSQLWO = "select * from CONTROL_INFO where CTL_KEY = '1'"
            cmdWO = New SqlCommand(strSQLWO, cnWO)
            dsWO = New DataSet
            daWO = New SqlDataAdapter(cmdWO)
            daWO.Fill(dsWO)
            If dsWO.Tables(0).Rows.Count > 0 Then
                ' Concatenating with "" turns a DBNull column into an empty string, so a NULL
                ' default reads as "not configured" and does not raise an error.
                strDfltLoggedStatus = dsWO.Tables(0).Rows(0).Item("DFLT_LOGGED_STATUS") & ""
                strDfltSchedStatus = dsWO.Tables(0).Rows(0).Item("DFLT_SCHED_STATUS") & ""
                strDfltDispStatus = dsWO.Tables(0).Rows(0).Item("DFLT_DISP_STATUS") & ""
                strDfltComplStatus = dsWO.Tables(0).Rows(0).Item("DFLT_COMPL_STATUS") & ""
                strDfltIncomplStatus = dsWO.Tables(0).Rows(0).Item("DFLT_INCOMPL_STATUS") & ""
            End If
            'get current WO status
            strSQLWO = "SELECT STATUS FROM [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[WORK_ORDER] WHERE ([Work_Order_No] = @WO_NO)"
            ' The command, adapter and DataSet are reused for each query. Clear empties the tables
            ' before each Fill, so Tables(0) holds only the latest result.
            dsWO.Dispose()
            cmdWO.CommandText = strSQLWO
            ' @WO_NO is added only once. It stays on the command and is also used by the labour
            ' query and the status update below.
            cmdWO.Parameters.AddWithValue("@WO_NO", Session("WO_No") & "")
            daWO.Dispose()
            daWO.SelectCommand = cmdWO
            dsWO.Clear()
            daWO.Fill(dsWO)
            ' If no WORK_ORDER row is found, strWOStatus stays empty. Any non-empty new status
            ' then counts as a change and triggers the email.
            If dsWO.Tables(0).Rows.Count > 0 Then
                strWOStatus = dsWO.Tables(0).Rows(0).Item("STATUS") & ""
            End If
            'count the number of LABOR line items and their status
            strSQLWO = "SELECT * FROM [WO_LABOR] WHERE ([WORK_ORDER_NO] = @WO_NO)"
            dsWO.Dispose()
            cmdWO.CommandText = strSQLWO
            daWO.Dispose()
            daWO.SelectCommand = cmdWO
            dsWO.Clear()
            daWO.Fill(dsWO)
            ' Each labour row of the whole work order, across all tasks, is counted in exactly one
            ' of three buckets: completed, started or scheduled.
            For Each drWO As DataRow In dsWO.Tables(0).Rows
                'labor line is considered "completed" if:
                '   return date is set
                '   or stop date is set
                '   or hours to bill is not zero
                If IsDBNull(drWO.Item("HOURS_TO_BILL")) Then
                    ' This changes only the in-memory row, so the <> 0 test below never meets
                    ' DBNull. Nothing is written back to WO_LABOR.
                    drWO.Item("HOURS_TO_BILL") = 0 'zero hours to bill
                End If
                ' Or, not OrElse, so all three tests run. A stop date, a return date or non-zero
                ' hours each mark the line completed. For example, 2.5 hours with no dates counts
                ' as completed.
                If Not IsDBNull(drWO.Item("STOP_DATE")) Or Not IsDBNull(drWO.Item("RETURN_DATE")) _
                Or drWO.Item("HOURS_TO_BILL") <> 0 Then
                    'labor was hopefully completed
                    intCompleted += 1
                Else
                    ' A line that is not completed but has a dispatch or start date counts as
                    ' started.
                    If Not IsDBNull(drWO.Item("DISP_DATE")) Or Not IsDBNull(drWO.Item("START_DATE")) Then
                        'labor dispatched or started
                        intStarted += 1
                    Else
                        ' A line with no dispatch, start, stop or return date and zero hours
                        ' counts as scheduled.
                        intSched += 1
                    End If
                End If
            Next
            'now set the new wo status based on the status counts
            If intStarted > 0 Then
                ' Precedence runs started, then scheduled, then completed. One started line gives
                ' the dispatch status even if every other line is completed, and one completed
                ' plus one scheduled line gives the scheduled status. A work order with no labour
                ' lines gets the logged status.
                strNewWOStatus = strDfltDispStatus
            Else
                If intSched > 0 Then
                    strNewWOStatus = strDfltSchedStatus
                ElseIf intCompleted > 0 Then
                    strNewWOStatus = strDfltComplStatus
                Else
                    strNewWOStatus = strDfltLoggedStatus
                End If
            End If
            'if the new work order status is one of the completed/invoiced status
            'check if this is an auto-incomplete situation
            strCurrWO_Status = strNewWOStatus
            ' The popup opens only when every line is complete and an incomplete status is
            ' configured. The update below still writes the completed status in this call.
            If strNewWOStatus = strDfltComplStatus And strDfltIncomplStatus > "" Then
                ModalPopupExtender3.Show()
            End If
            strSQLWO = "UPDATE " _
                        & "[" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[WORK_ORDER] SET "
            strSQLWO = strSQLWO & "[STATUS] = @STATUS"
            strSQLWO = strSQLWO & " WHERE ([WORK_ORDER_NO] = @WO_NO)"
            dsWO.Dispose()
            cmdWO.CommandText = strSQLWO
            ' At this point the command carries both @WO_NO and @STATUS.
            cmdWO.Parameters.AddWithValue("@STATUS", strNewWOStatus)
            daWO.Dispose()
            daWO.SelectCommand = cmdWO
            ' An empty new status leaves WORK_ORDER unchanged.
            If strNewWOStatus > "" Then
                intRows = cmdWO.ExecuteNonQuery
            End If
            ' The connection is closed before the email call, so the email step does not run while
            ' this connection is open.
            cnWO.Close()
            cnWO.Dispose()
            cmdWO.Dispose()
            dsWO.Dispose()
            daWO.Dispose()
            ' check if status changed and if email needs to be sent
            If strNewWOStatus > "" And Not strWOStatus = strNewWOStatus Then
                ProcStatusChangeEmail(strWOStatus, strNewWOStatus)
            End If
        Finally
            ' Finally runs even when a query throws, so the connection is always released. A
            ' second Dispose after the one above has no further effect, and any exception still
            ' reaches the caller.
            If Not cnWO Is Nothing Then
                cnWO.Dispose()
            End If
        End Try
    End Sub
    '**************************************
    Protected Sub ButtonDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonDetails.Click
        ' With preserveForm True, Server.Transfer passes this request's form and query-string
        ' values to the target page. The browser's address still shows this page. The other
        ' navigation buttons below work the same way.
        Server.Transfer("WODetails.aspx", True)
    End Sub

    Protected Sub ButtonParts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonParts.Click
        Server.Transfer("WOParts.aspx", True)
    End Sub

    Protected Sub ButtonNotes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonNotes.Click
        Server.Transfer("WONotes.aspx", True)
    End Sub

    Protected Sub ButtonSummary_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSummary.Click
        Server.Transfer("WOSummary.aspx", True)
    End Sub

    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Server.Transfer("WOList.aspx", True)
    End Sub

    ''' <summary>
    ''' The note fields are loaded first, so the popup opens showing either the stored note or a
    ''' fresh note ID with the default print settings.
    ''' </summary>
    Protected Sub ButtonLaborNote_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonLaborNote.Click
        PopulateNote()

        ModalPopupExtender1.Show()
    End Sub

    Protected Sub SetLaborNoteDataSource()
        ' This data source uses Session DBName, while the other queries here use SVDBName, so the
        ' item list comes from a different catalog.
        SqlDataSource2.ConnectionString = "Data Source=" & Session("DBServer") _
            & ";Initial Catalog=" & Session("DBName") _
            & ";Persist Security Info=True;User ID=" & Session("DBUserName") _
            & ";Password=" & Session("DBUserPassword")
        'for PBS we'll use link to shared ITMFIL00 table
        'for all other accounting systems, use local item table
        If Session("Platform") = "PBS" Then
            ' The aliases give the PBS query the same column names as the other branch, so
            ' controls bound to SqlDataSource2 work with either table.
            SqlDataSource2.SelectCommand = "SELECT [ITEM_NO], [ITEM_DESC_1] as [DESCR], [ITEM_PROD_CAT] as [CATEG_COD], [ITEM_PRC_1] as [PRC_1] FROM [ITMFIL00]"
        Else
            SqlDataSource2.SelectCommand = "SELECT [ITEM_NO], [DESCR], [CATEG_COD], [PRC_1] FROM [IM_ITEM]"
        End If
        SqlDataSource1.ConnectionString = "Data Source=" & Session("DBServer") _
            & ";Initial Catalog=" & Session("SVDBName") _
            & ";Persist Security Info=True;User ID=" & Session("DBUserName") _
            & ";Password=" & Session("DBUserPassword")
        ' This list is fixed to task 10 and labour 10 of the work order, whatever entry is
        ' currently selected.
        SqlDataSource1.SelectCommand = "SELECT [NOTE_ID], [Description] FROM [WO_NOTES] WHERE ([WORK_ORDER_NO] = @WO_NO" _
            & " and [TASK_SEQ_NO] = '10' and [LBR_SEQ_NO] = '10')"
        ' Clearing first means repeated calls do not add a second WO_NO parameter.
        SqlDataSource1.SelectParameters.Clear()
        SqlDataSource1.SelectParameters.Add("WO_NO", CStr(Session("WO_NO") & ""))
        ' An empty work order number is sent as an empty string rather than NULL.
        SqlDataSource1.SelectParameters("WO_NO").ConvertEmptyStringToNull = False
    End Sub

    Protected Sub PopulateNote()
        ' The fields are reset before any early exit, so the popup never keeps a previous note's
        ' values.
        txtNoteID.Text = ""
        chkWO.Checked = False
        chkInvc.Checked = False
        txtNoteText.Text = ""

        Dim strConnString As String
        strConnString = "Data Source=" & Session("DBServer") _
        & ";Initial Catalog=" & Session("SVDBName") _
        & ";Persist Security Info=True;User ID=" & Session("DBUserName") _
        & ";Password=" & Session("DBUserPassword")
        Using cn As New SqlConnection(strConnString)
            Dim strSQLWO As String
            Dim da As SqlDataAdapter
            Dim cmdWO As SqlCommand
            Dim dsWO As DataSet
            Dim dr As DataRowView

            ' Both a work order and a labour sequence must be present. Otherwise the note ID stays
            ' empty, which makes SaveNote skip saving.
            If Session("WO_No") > "" And Session("LBR_SEQ_NO") > "" Then
                strSQLWO = "SELECT TOP 1 [NOTE_ID],[NOTE_TEXT],[PRT_ON_WO],[PRT_ON_INVOICE],[RAW_TEXT] FROM [WO_LABOR_NOTES] WHERE ([WORK_ORDER_NO] = @WO_NO" _
                    & " and [TASK_SEQ_NO] = @TASK_SEQ_NO" _
                    & " and [LBR_SEQ_NO] = @LBR_SEQ_NO" _
                    & ")"
            Else
                Exit Sub
            End If

            cmdWO = New SqlCommand(strSQLWO, cn)
            cmdWO.Parameters.AddWithValue("@WO_NO", Session("WO_NO") & "")
            cmdWO.Parameters.AddWithValue("@TASK_SEQ_NO", Session("Task_Seq_No") & "")
            cmdWO.Parameters.AddWithValue("@LBR_SEQ_NO", Session("Lbr_Seq_No") & "")
            dsWO = New DataSet
            da = New SqlDataAdapter(cmdWO)
            da.Fill(dsWO)
            ' Each checkbox is set only when its flag is "Y". Any other value leaves it cleared
            ' from the reset above.
            If dsWO.Tables(0).Rows.Count > 0 Then
                txtNoteID.Text = Convert.ToString(dsWO.Tables(0).Rows(0).Item("NOTE_ID"))
                If Convert.ToString(dsWO.Tables(0).Rows(0).Item("PRT_ON_WO")) = "Y" Then
                    chkWO.Checked = True
                End If
                If Convert.ToString(dsWO.Tables(0).Rows(0).Item("PRT_ON_INVOICE")) = "Y" Then
                    chkInvc.Checked = True
                End If
                txtNoteText.Text = Convert.ToString(dsWO.Tables(0).Rows(0).Item("RAW_TEXT"))

            Else
                'no existing note was found
                'new note needs to be created
                'line below sets the note id
                txtNoteID.Text = ""
                ' A new note's ID is the server time, written as year/MM/dd HH:mm:ss with leading
                ' zeros. For example, month 3, day 5, 9:07:03 gives "/03/05 09:07:03" after the
                ' year. Hour returns 0 to 23, so the ID uses the 24-hour clock.
                Dim strNoteDateID As String 'This holds the Note ID which is the date/time of entry
                '   of labor note

                strNoteDateID = CStr(Year(Date.Now())) & "/"
                If Month(Date.Now()) < 10 Then
                    strNoteDateID &= "0" & CStr(Month(Date.Now()))
                Else
                    strNoteDateID &= CStr(Month(Date.Now()))
                End If
                If Day(Date.Now()) < 10 Then
                    strNoteDateID &= "/0" & CStr(Day(Date.Now()))
                Else
                    strNoteDateID &= "/" & CStr(Day(Date.Now()))
                End If
                If Hour(Date.Now()) < 10 Then
                    strNoteDateID &= " 0" & CStr(Hour(Date.Now()))
                Else
                    strNoteDateID &= " " & CStr(Hour(Date.Now()))
                End If
                If Minute(Date.Now()) < 10 Then
                    strNoteDateID &= ":0" & CStr(Minute(Date.Now()))
                Else
                    strNoteDateID &= ":" & CStr(Minute(Date.Now()))
                End If
                If Second(Date.Now()) < 10 Then
                    strNoteDateID &= ":0" & CStr(Second(Date.Now()))
                Else
                    strNoteDateID &= ":" & CStr(Second(Date.Now()))
                End If

                ' The ID is only placed in the form here. SaveNote creates the row when the note
                ' is saved.
                txtNoteID.Text = strNoteDateID


                Dim intRows As Integer
                chkWO.Checked = False
                chkInvc.Checked = False

                'set labor note default print settings
                strSQLWO = "SELECT" _
                & " [NOTE_DFLT_PRINT_ON_WO]" _
                & " ,[NOTE_DFLT_PRINT_ON_INVOICE]" _
                & " FROM [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[CONTROL_INFO]" _
                & " WHERE ([CTL_KEY] = '1')"
                ' The reused command still carries the three key parameters, but this query does
                ' not refer to them.
                dsWO.Dispose()
                cmdWO.CommandText = strSQLWO
                da.Dispose()
                da.SelectCommand = cmdWO
                dsWO.Clear()
                da.Fill(dsWO)
                ' Without a control row, both checkboxes stay unchecked for a new note.
                If dsWO.Tables(0).Rows.Count > 0 Then
                    If dsWO.Tables(0).Rows(0).Item("NOTE_DFLT_PRINT_ON_WO") & "" = "Y" Then
                        chkWO.Checked = True

                    End If
                    If dsWO.Tables(0).Rows(0).Item("NOTE_DFLT_PRINT_ON_INVOICE") & "" = "Y" Then
                        chkInvc.Checked = True
                    End If
                End If

            End If
            cn.Close()
            cn.Dispose()
            cmdWO.Dispose()
            dsWO.Dispose()
            da.Dispose()
        End Using
    End Sub
    Protected Sub ButtonSaveNote_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSaveNote.Click
        SaveNote()

    End Sub
    Protected Sub SaveNote()
        ' Or evaluates both tests. Empty text or a missing ID, as left by PopulateNote's early
        ' exit, means nothing is written.
        If txtNoteText.Text = "" Or txtNoteID.Text = "" Then
            'no text entered or
            'no note id created
            'exit without saving
            Exit Sub
        End If
        Dim strConnString As String
        strConnString = "Data Source=" & Session("DBServer") _
        & ";Initial Catalog=" & Session("SVDBName") _
        & ";Persist Security Info=True;User ID=" & Session("DBUserName") _
        & ";Password=" & Session("DBUserPassword")
        Using cn As New SqlConnection(strConnString)
            Dim strSQLWO As String
            Dim da As SqlDataAdapter
            Dim cmdWO As SqlCommand
            Dim dt As DataTable

            Dim intRows As Integer
            'find out if record for existing entry exists
            strSQLWO = "SELECT [Work_Order_No] FROM [WO_LABOR_NOTES] WHERE ([WORK_ORDER_NO] = @WO_NO" _
                        & " and [TASK_SEQ_NO] = @TASK_SEQ_NO" _
                        & " and [LBR_SEQ_NO] = @LBR_SEQ_NO" _
                        & " and [NOTE_ID] = @NOTE_ID" _
                        & ")"

            ' These four key parameters are added once. The existence check, the insert and the
            ' update all use them.
            cmdWO = New SqlCommand(strSQLWO, cn)
            cmdWO.Parameters.AddWithValue("@WO_NO", Session("WO_NO") & "")
            cmdWO.Parameters.AddWithValue("@TASK_SEQ_NO", Session("Task_Seq_No") & "")
            cmdWO.Parameters.AddWithValue("@LBR_SEQ_NO", Session("Lbr_Seq_No") & "")
            cmdWO.Parameters.AddWithValue("@NOTE_ID", txtNoteID.Text)
            dt = New DataTable
            da = New SqlDataAdapter(cmdWO)
            ' Fill opens a closed connection and closes it again afterwards, so cn is still closed
            ' here.
            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                'record with work order no. found
            Else
                cn.Open()
                'record with work order not found, need to add
                strSQLWO = "INSERT INTO [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[WO_LABOR_NOTES]" _
                            & " ([WORK_ORDER_NO],[TASK_SEQ_NO],[LBR_SEQ_NO],[NOTE_ID])" _
                            & " VALUES (@WO_NO,@TASK_SEQ_NO,@LBR_SEQ_NO" _
                            & ",@NOTE_ID)"
                cmdWO.CommandText = strSQLWO
                ' The insert writes only the key columns. The update below always follows and
                ' fills in the text and the print flags.
                intRows = cmdWO.ExecuteNonQuery

            End If

            ' This is reached with a closed connection when the note already existed, because no
            ' insert opened it.
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            'now update note
            strSQLWO = "UPDATE " _
                        & "[" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[WO_LABOR_NOTES] SET "
            strSQLWO = strSQLWO _
                & "[DESCRIPTION] = @DESCRIPTION"
            ' DESCRIPTION gets the first 30 characters of the text. A 45-character note stores its
            ' first 30, and shorter text is stored whole.
            cmdWO.Parameters.AddWithValue("@DESCRIPTION", Left(txtNoteText.Text, 30))
            strSQLWO = strSQLWO _
                & ",[NOTE_TEXT] = @NOTE_TEXT"
            cmdWO.Parameters.AddWithValue("@NOTE_TEXT", txtNoteText.Text)
            If chkWO.Checked Then
                strSQLWO = strSQLWO _
                    & ",[PRT_ON_WO] = 'Y'"
            Else
                strSQLWO = strSQLWO _
                    & ",[PRT_ON_WO] = 'N'"
            End If
            If chkInvc.Checked Then
                strSQLWO = strSQLWO _
                    & ",[PRT_ON_INVOICE] = 'Y'"
            Else
                strSQLWO = strSQLWO _
                    & ",[PRT_ON_INVOICE] = 'N'"
            End If
            strSQLWO = strSQLWO _
                & ",[RAW_TEXT] = @RAW_TEXT"
            ' NOTE_TEXT and RAW_TEXT receive the same text. PopulateNote reloads the text from
            ' RAW_TEXT.
            cmdWO.Parameters.AddWithValue("@RAW_TEXT", txtNoteText.Text)
            strSQLWO = strSQLWO & " WHERE ([WORK_ORDER_NO] = @WO_NO" _
            & " and [TASK_SEQ_NO] = @TASK_SEQ_NO" _
            & " and [LBR_SEQ_NO] = @LBR_SEQ_NO" _
            & " and [NOTE_ID] = @NOTE_ID" _
            & ")"
            cmdWO.CommandText = strSQLWO
            ' The WHERE clause uses all four keys, so only the row for this note ID is updated.
            intRows = cmdWO.ExecuteNonQuery


            cn.Close()
            cn.Dispose()
            cmdWO.Dispose()
            dt.Dispose()
            da.Dispose()

        End Using
        ' This is reached only after both statements ran without an exception.
        ButtonLaborNote.Text = "Edit note"

    End Sub

    ''' <summary>
    ''' Rounds a value up to the next whole increment. CalcDfltHoursToBill calls it with hours,
    ''' converting each increment from minutes to hours first.
    ''' </summary>
    Private Function RoundTimeForIncr(ByVal dblIncrement As Double, ByVal dblUnRoundedValue As Double) As Double
        'rounds the time to nearest increment
        Dim intCompleteIncrements As Integer
        ' A zero value or a zero increment is returned unchanged, which also keeps the Mod and the
        ' division below from using a zero divisor.
        If dblUnRoundedValue = 0 Or dblIncrement = 0 Then
            RoundTimeForIncr = dblUnRoundedValue
            Exit Function
        End If
        ' The values are compared in hundredths. With an increment of 0.25 (15 minutes), 1.75
        ' gives 175 Mod 25 = 0 and is kept. 1.8 gives 180 Mod 25 = 5, so it rounds up. With a
        ' positive increment, a negative value gives a remainder of zero or less and is returned
        ' unchanged.
        If (dblUnRoundedValue * 100) Mod (dblIncrement * 100) > 0 Then
            ' Int truncates, so 1.8 / 0.25 = 7.2 becomes 7, and the line below returns 7 * 0.25 +
            ' 0.25 = 2.0.
            intCompleteIncrements = CInt(Int(dblUnRoundedValue / dblIncrement))
            RoundTimeForIncr = intCompleteIncrements * dblIncrement + dblIncrement
        Else
            RoundTimeForIncr = dblUnRoundedValue
        End If
    End Function

    Protected Sub ImageButtonPredefNote_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButtonPredefNote.Click
        Session("LookupItem") = ""

        ' The note popup is hidden before the lookup popup opens. The filter boxes and LookupItem
        ' are cleared before SetPNoteLookupDataSource is called.
        ModalPopupExtender1.Hide()
        txtPNoteLookupNoteID.Text = ""
        txtPNoteLookupDescr.Text = ""
        SetPNoteLookupDataSource()
        ModalPopupExtender2.Show()
    End Sub

End Class
