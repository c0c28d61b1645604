' Saves and creates labor lines for a work order task in WO_LABOR, and fills in each line's hourly
' cost, hourly rate and billable hours from the SVC_TECH and INVOICING_CODE tables. Every method
' builds its own SQL Server connection string from session values, so those session keys must be
' set before any of them runs. The row being worked on is named by the session values WO_NO,
' Task_Seq_No and Lbr_Seq_No. AddMeToThisTask picks the next labor sequence number, inserts a row,
' rebinds the grid and reselects the new row, and SaveLabor writes the edited fields back to the
' row that Lbr_Seq_No names. CalcLaborChargeAndCost and CalcDfltHoursToBill treat the radio button
' list's selected index as the labor type (0 regular, 1 overtime, 2 special) and fill the text
' boxes that SaveLabor and the insert later store.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class WOLabor
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    ' Maintains blocks of labor at the work_order_no + task_seq_no level
    ' Many segments of this code are very similar to the code in WOTasks.aspx

    Private Function PassesSigCheck() As Boolean
        ' Returns True only when WO_SIGNATURES holds a row for the session's work order with both
        ' task and labor sequence equal to 0, which is the work-order-level row. Signature rows at
        ' task or labor level do not count. The function only reports and warns; the caller must
        ' act on a False result.
        Dim ConnectString As String
        Dim PassedSigCheck As Boolean = False

        ' A session value that was never set joins as an empty string, so a missing key shows up
        ' as a connection failure at Fill rather than here.
        ConnectString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") _
             & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        Using dbConn As New SqlConnection(ConnectString)

            Dim sqlString As String = "SELECT [Work_Order_No] FROM [WO_SIGNATURES] WHERE ([WORK_ORDER_NO] = @WorkOrderNo and [TASK_SEQ_NO] = 0  and [LBR_SEQ_NO] = 0)"
            Dim sqlComm As New SqlCommand(sqlString, dbConn)
            sqlComm.Parameters.AddWithValue("@WorkOrderNo", Convert.ToString(Session("WO_NO")))
            Dim DS As New DataSet
            Dim Adapter As New SqlDataAdapter(sqlComm)
            ' Fill opens the closed connection itself and closes it again, so this method needs no
            ' explicit Open.
            Adapter.Fill(DS)
            ' One matching row is enough to pass; more than one changes nothing.
            If DS.Tables(0).Rows.Count > 0 Then
                PassedSigCheck = True
            End If
            dbConn.Close()
            dbConn.Dispose()
            sqlComm.Dispose()
            DS.Dispose()
            Adapter.Dispose()
        End Using


        ' Page type plus the key "alert" identify the script block, and the page ignores a second
        ' block registered with the same pair in one request, so only the first alert registered
        ' under that key is shown.
        If PassedSigCheck = False Then
            Dim msg As String
            msg = "Clocking out is not allowed until signature is captured"
            Dim sb As New System.Text.StringBuilder()
            'Can't seem to find the right combination of Quotes, Apostrophes to get the next line correct
            sb.Append("<script type = 'text/javascript'>")
            sb.Append("window.onload=function(){")
            ' The message sits inside single quotes in the generated JavaScript, so it must not
            ' itself contain an apostrophe.
            sb.Append("alert('")
            sb.Append(msg)
            sb.Append("')};")
            sb.Append("</script>")
            ClientScript.RegisterClientScriptBlock(Me.GetType(), "alert", sb.ToString())
        End If

        Return PassedSigCheck
    End Function

    ''' <summary>
    ''' Writes the edited labor fields back to the WO_LABOR row keyed by the session's WO_NO,
    ''' Task_Seq_No and Lbr_Seq_No, then calls SetDfltWOStatus. If no row matches, the UPDATE
    ''' changes zero rows and raises no error.
    ''' </summary>
    Protected Sub SaveLabor()

        ' A session key that was never set also compares equal to "" here, so with no labor line
        ' selected the database is not touched.
        If Session("Lbr_Seq_No") = "" Then
            'Do nothing
        Else
            Dim ConnectString As String

            ConnectString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") _
             & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
            Using dbConn As New SqlConnection(ConnectString)
                dbConn.Open()
                ' The table is named through the session's database and owner names, so the UPDATE
                ' goes to that database and schema whatever the connection's default is.
                Dim sqlString As String = "UPDATE [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[WO_LABOR] SET "

                sqlString &= "[WORK_DESCRIPTION] = @WorkDesc"
                ' Index 2 stores S and index 1 stores O; any other selection, or none at all,
                ' stores R.
                If RadioButtonList1.Items(2).Selected Then
                    sqlString &= ",[TYPE_FLG] = 'S'"
                ElseIf RadioButtonList1.Items(1).Selected Then
                    sqlString &= ",[TYPE_FLG] = 'O'"
                Else
                    sqlString &= ",[TYPE_FLG] = 'R'"
                End If
                ' Each date or time column is either bound to a parameter or set to NULL. The
                ' parameter is added further down only under the same IsDate test, so the two
                ' checks must stay in step or the command fails for lack of a parameter value.
                If IsDate(txtStartDate.Text) Then
                    sqlString &= ",[START_DATE] = @StartDate"
                Else
                    sqlString &= ",[START_DATE] = NULL"
                End If
                If IsDate(txtStartTime.Text) Then
                    sqlString &= ",[START_TIME] = @StartTime"
                Else
                    sqlString &= ",[START_TIME] = NULL"
                End If

                If IsDate(txtStopDate.Text) Then
                    sqlString &= ",[STOP_DATE] = @StopDate"
                Else
                    sqlString &= ",[STOP_DATE] = NULL"
                End If
                If IsDate(txtStopTime.Text) Then
                    sqlString &= ",[STOP_TIME] = @StopTime"
                Else
                    sqlString &= ",[STOP_TIME] = NULL"
                End If

                sqlString &= ",[HOURLY_PRICE] = @HourlyPrice"
                sqlString &= ",[HOURS_TO_BILL] = @HoursToBill"
                sqlString &= ",[GEN_USAGE_FLG] = 'Y'" 'Changed to Y so that WA will find it for invoice processing

                sqlString = sqlString & " WHERE ([WORK_ORDER_NO] = @WorkOrderNo and [TASK_SEQ_NO] = @TaskSeqNo and [LBR_SEQ_NO] = @LbrSeqNo)"
                Dim sqlComm As New SqlCommand(sqlString, dbConn)

                Dim rowsaffected As Int32
                '********** code updated to clear the SQL Command object 2/4/2009
                sqlComm = dbConn.CreateCommand()
                sqlComm.CommandText = sqlString
                sqlComm.Parameters.AddWithValue("@WorkDesc", txtWorkDesc.Text)
                ' DateValue keeps only the date part and TimeValue only the time part, so each
                ' column gets just its own half of whatever was typed.
                If IsDate(txtStartDate.Text) Then sqlComm.Parameters.AddWithValue("@StartDate", CStr(DateValue(txtStartDate.Text)))
                If IsDate(txtStartTime.Text) Then sqlComm.Parameters.AddWithValue("@StartTime", CStr(TimeValue(txtStartTime.Text)))
                If IsDate(txtStopDate.Text) Then sqlComm.Parameters.AddWithValue("@StopDate", CStr(DateValue(txtStopDate.Text)))
                If IsDate(txtStopTime.Text) Then sqlComm.Parameters.AddWithValue("@StopTime", CStr(TimeValue(txtStopTime.Text)))
                ' Val reads only the leading number, so "12.5 hrs" is saved as 12.5 and text that
                ' does not start with a number is saved as 0.
                sqlComm.Parameters.AddWithValue("@HourlyPrice", CStr(Val(txtHrlyRate.Text)))
                sqlComm.Parameters.AddWithValue("@HoursToBill", CStr(Val(txtHrsToBill.Text)))
                sqlComm.Parameters.AddWithValue("@WorkOrderNo", Convert.ToString(Session("WO_NO")))
                sqlComm.Parameters.AddWithValue("@TaskSeqNo", Convert.ToString(Session("Task_Seq_No")))
                sqlComm.Parameters.AddWithValue("@LbrSeqNo", Convert.ToString(Session("Lbr_Seq_No")))
                rowsaffected = sqlComm.ExecuteNonQuery()


                ' The status update runs after every save that reaches the database, including one
                ' that matched no row.
                Call SetDfltWOStatus()
                dbConn.Close()
                dbConn.Dispose()
                sqlComm.Dispose()
            End Using
        End If
    End Sub


    ''' <summary>
    ''' Handles the add-labor request. In demo mode it stops once the grid already shows two rows.
    ''' Otherwise it takes the next labor sequence number (highest existing plus 10, or 10 for the
    ''' first), fills cost and rate, inserts a regular-time row started now, rebinds the grid and
    ''' loads the newest row for editing.
    ''' </summary>
    Protected Sub AddMeToThisTask(ByVal sender As Object, ByVal e As EventArgs)
        ' The detail fields are enabled and the add button hidden before the demo check, so both
        ' changes stay in effect even when the demo limit stops the add.
        Call EnableAllDetail()
        cmdAddNew.Visible = False
        If Session("Demo") = "Y" Then
            'If GridView1.Rows.Count > 1 then msgbox and exit
            If GridView1.Rows.Count > 1 Then
                Dim msg = "Demonstration system limitation of 2 labor items reached."
                Dim sb As New System.Text.StringBuilder()
                'Can't seem to find the right combination of Quotes, Apostrophes to get the next line correct
                sb.Append("<script type = 'text/javascript'>")
                sb.Append("window.onload=function(){")
                sb.Append("alert('")
                sb.Append(msg)
                sb.Append("')};")
                sb.Append("</script>")
                ClientScript.RegisterClientScriptBlock(Me.GetType(), "alert", sb.ToString())
                Exit Sub
            End If
        End If


        'Above line in popup
        Dim ConnectString As String

        ' Reset before the lookup; both branches below set it again.
        Session("Lbr_Seq_No") = ""
        ConnectString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") _
             & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        Using dbConn As New SqlConnection(ConnectString)

            ' Ordering by descending sequence and taking the top row yields the highest number
            ' already used for this task.
            Dim sqlString As String = "SELECT TOP 1 [Lbr_Seq_No] FROM [WO_LABOR] WHERE ([WORK_ORDER_NO] = @WorkOrderNo and [TASK_SEQ_NO] = @TaskSeqNo) ORDER BY [Lbr_Seq_No] DESC"
            Dim sqlComm As New SqlCommand(sqlString, dbConn)
            sqlComm.Parameters.AddWithValue("@WorkOrderNo", Convert.ToString(Session("WO_NO")))
            sqlComm.Parameters.AddWithValue("@TaskSeqNo", Convert.ToString(Session("Task_Seq_No")))
            Dim DS As New DataSet
            Dim Adapter As New SqlDataAdapter(sqlComm)
            Adapter.Fill(DS)
            If DS.Tables(0).Rows.Count > 0 Then
                Session("Lbr_Seq_No") = Convert.ToString(DS.Tables(0).Rows(0)("Lbr_Seq_No"))
                ' Val turns the stored text into a number before adding 10, so an existing highest
                ' of 30 gives 40. The session then holds a number, which the insert converts back
                ' to text.
                Session("Lbr_Seq_No") = Val(Session("Lbr_Seq_No")) + 10
            Else
                Session("Lbr_Seq_No") = "10"
            End If
            dbConn.Close()
            dbConn.Dispose()
            sqlComm.Dispose()
            DS.Dispose()
            Adapter.Dispose()
        End Using

        ' Regular time is selected before the lookup so that cost and rate come from the regular
        ' columns, matching the 'R' written by the insert.
        RadioButtonList1.Items(0).Selected = True
        Call CalcLaborChargeAndCost()
        Using dbConn As New SqlConnection(ConnectString)
            dbConn.Open()

            ' Only these columns are written; every other WO_LABOR column takes its database
            ' default. Taxable is always 'Y' and the type always 'R'.
            Dim sqlString As String = "INSERT INTO [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[WO_LABOR] ([WORK_ORDER_NO],[TASK_SEQ_NO],[LBR_SEQ_NO]"
            sqlString &= ",[TECH_ID],[TYPE_FLG],[START_DATE],[START_TIME],[HOURLY_COST],[HOURLY_PRICE],[DATE_FOR_SCHED]"
            sqlString &= ",[TIME_FOR_SCHED],[IS_TAXABLE])"
            sqlString &= " VALUES (@WorkOrderNo,@TaskSeqNo,@LbrSeqNo,"
            sqlString &= "@TechID,'R',@StartDate,@StartTime,"
            sqlString &= "@HourlyCost,@HourlyPrice,"
            sqlString &= "@DateForSched,@TimeForSched,'Y')"

            Dim sqlComm As New SqlCommand(sqlString, dbConn)

            Dim rowsaffected As Int32
            '********** code updated to clear the SQL Command object 2/4/2009
            sqlComm = dbConn.CreateCommand()
            sqlComm.CommandText = sqlString
            sqlComm.Parameters.AddWithValue("@WorkOrderNo", Convert.ToString(Session("WO_NO")))
            ' These session keys differ from the ones above only in letter case, and ASP.NET
            ' session keys ignore case, so they read the same values.
            sqlComm.Parameters.AddWithValue("@TaskSeqNo", Convert.ToString(Session("TASK_SEQ_NO")))
            sqlComm.Parameters.AddWithValue("@LbrSeqNo", Convert.ToString(Session("LBR_SEQ_NO")))
            sqlComm.Parameters.AddWithValue("@TechID", Convert.ToString(Session("TECH_ID")))
            ' Start date and time and the schedule date and time all come from the web server's
            ' clock at the moment of the insert.
            sqlComm.Parameters.AddWithValue("@StartDate", Format(Convert.ToString(System.DateTime.Now), "Short Date"))
            sqlComm.Parameters.AddWithValue("@StartTime", Format(Convert.ToString(System.DateTime.Now), "Short Time"))
            ' Cost and rate are stored as the text that CalcLaborChargeAndCost has just put into
            ' these boxes.
            sqlComm.Parameters.AddWithValue("@HourlyCost", txtHrlyCost.Text)
            sqlComm.Parameters.AddWithValue("@HourlyPrice", txtHrlyRate.Text)
            sqlComm.Parameters.AddWithValue("@DateForSched", Format(Convert.ToString(System.DateTime.Now), "Short Date"))
            sqlComm.Parameters.AddWithValue("@TimeForSched", Format(Convert.ToString(System.DateTime.Now), "Short Time"))
            rowsaffected = sqlComm.ExecuteNonQuery()


            dbConn.Close()
            dbConn.Dispose()
            sqlComm.Dispose()
        End Using
        ' After the insert the grid is rebound and its last row is taken as the new line. This
        ' relies on the grid listing labor lines in sequence order, with the sequence number in
        ' the second cell.
        Call SetDfltWOStatus()
        Call SetDatasource()
        ' Cleared first so that an empty grid leaves no labor line selected for SaveLabor.
        Session("Lbr_Seq_No") = ""
        If GridView1.Rows.Count > 0 Then
            GridView1.SelectedIndex = GridView1.Rows.Count - 1
            Session("Lbr_Seq_No") = GridView1.SelectedRow.Cells(1).Text
            Call PopulateLabor()
        End If
    End Sub

    ''' <summary>
    ''' Returns at once, so changing the labor type does not recompute cost, rate or hours on its
    ''' own.
    ''' </summary>
    Protected Sub RadioButtonList1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonList1.SelectedIndexChanged
        Exit Sub
    End Sub

    ''' <summary>
    ''' Puts the technician's hourly cost for the selected labor type into txtHrlyCost from
    ''' SVC_TECH, and the billing rate into txtHrlyRate from the INVOICING_CODE row named in
    ''' lblInvcCode. The technician's TYPE decides whether the helper or the technician rate columns
    ''' are used.
    ''' </summary>
    Protected Sub CalcLaborChargeAndCost()
        Dim ConnectString As String
        ' "T" stays in place when the technician has no row or a null TYPE. Only "H" selects the
        ' helper columns; any other value uses the technician columns.
        Dim TechType As String = "T"

        ConnectString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") _
             & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        Using dbConn As New SqlConnection(ConnectString)
            dbConn.Open()

            Dim sqlString As String = "SELECT [Tech_ID], [TYPE], [STD_COST], [OT_COST], [SPEC_COST] from [SVC_TECH] where Tech_ID = @TechID"
            Dim sqlComm As New SqlCommand(sqlString, dbConn)
            sqlComm.Parameters.AddWithValue("@TechID", Convert.ToString(Session("TECH_ID")))
            Dim DS As New DataSet
            Dim Adapter As New SqlDataAdapter(sqlComm)
            Adapter.Fill(DS)
            ' If the technician is not found, txtHrlyCost keeps whatever value it already had.
            If DS.Tables(0).Rows.Count > 0 Then
                If Not IsDBNull(DS.Tables(0).Rows(0)("TYPE")) Then
                    TechType = DS.Tables(0).Rows(0)("TYPE")
                End If
                If RadioButtonList1.SelectedIndex = 2 Then  'Dispatch or temp help-I.E; SPECIAL
                    ' FixNull returns a number, so a cost of 45.50 shows as "45.5" and a null cost
                    ' shows as "0".
                    txtHrlyCost.Text = FixNull(DS.Tables(0).Rows(0)("SPEC_COST"))
                ElseIf RadioButtonList1.SelectedIndex = 1 Then
                    txtHrlyCost.Text = FixNull(DS.Tables(0).Rows(0)("OT_COST"))
                Else
                    txtHrlyCost.Text = FixNull(DS.Tables(0).Rows(0)("STD_COST"))
                End If
            End If

            '2014.11.25   All hourly rates must be the same for the invoicing code
            sqlString = "SELECT [Code], [TECH_RATE_REG], [TECH_RATE_OT], [TECH_RATE_SPEC], [HELP_RATE_REG], [HELP_RATE_OT], [HELP_RATE_SPEC] " &
                        "from [INVOICING_CODE] where [Code] = @Code"

            ' Disposing the DataSet does not clear its tables, so it is cleared and the rates
            ' below come only from the invoicing code row, if there is one.
            DS.Dispose()
            DS.Clear()
            sqlComm.CommandText = sqlString
            ' The reused command keeps its @TechID parameter alongside the new @Code.
            sqlComm.Parameters.AddWithValue("@Code", lblInvcCode.Text)
            Adapter.Dispose()
            Adapter.SelectCommand = sqlComm
            Adapter.Fill(DS)
            ' With no invoicing code row, txtHrlyRate keeps its previous value.
            If DS.Tables(0).Rows.Count > 0 Then
                If TechType = "H" Then
                    ' Index 3 bills at a rate of 0 whatever the invoicing code holds.
                    If RadioButtonList1.SelectedIndex = 3 Then
                        txtHrlyRate.Text = "0"
                    ElseIf RadioButtonList1.SelectedIndex = 2 Then  'Dispatch or temp help-I.E; SPECIAL
                        ' If several rows share the code, the last one returned supplies the rate.
                        txtHrlyRate.Text = FixNull(DS.Tables(0).Rows(DS.Tables(0).Rows.Count - 1)("HELP_RATE_SPEC"))
                    ElseIf RadioButtonList1.SelectedIndex = 1 Then
                        txtHrlyRate.Text = FixNull(DS.Tables(0).Rows(DS.Tables(0).Rows.Count - 1)("HELP_RATE_OT"))
                    Else
                        txtHrlyRate.Text = FixNull(DS.Tables(0).Rows(DS.Tables(0).Rows.Count - 1)("HELP_RATE_REG"))
                    End If
                Else
                    If RadioButtonList1.SelectedIndex = 3 Then
                        txtHrlyRate.Text = "0"
                    ElseIf RadioButtonList1.SelectedIndex = 2 Then  'Dispatch or temp help-I.E; SPECIAL
                        txtHrlyRate.Text = FixNull(DS.Tables(0).Rows(DS.Tables(0).Rows.Count - 1)("TECH_RATE_SPEC"))
                    ElseIf RadioButtonList1.SelectedIndex = 1 Then
                        txtHrlyRate.Text = FixNull(DS.Tables(0).Rows(DS.Tables(0).Rows.Count - 1)("TECH_RATE_OT"))
                    Else
                        txtHrlyRate.Text = FixNull(DS.Tables(0).Rows(DS.Tables(0).Rows.Count - 1)("TECH_RATE_REG"))
                    End If
                End If
            End If                      'DS table has records
            Dim rowsaffected As Int32
            '********** code updated to clear the SQL Command object 2/4/2009
            sqlComm.CommandText = sqlString
            rowsaffected = sqlComm.ExecuteNonQuery()

            dbConn.Close()
            dbConn.Dispose()
            sqlComm.Dispose()
            DS.Dispose()
            Adapter.Dispose()
        End Using

    End Sub

    ''' <summary>
    ''' Turns a database value into a number: DBNull becomes 0, and anything else goes through Val,
    ''' so "12.50" gives 12.5 and text that does not start with a number gives 0.
    ''' </summary>
    Private Function FixNull(ByVal PassedValue As Object) As Double
        If IsDBNull(PassedValue) Then
            FixNull = 0.0#
        Else
            FixNull = Val(PassedValue)
        End If
    End Function

    ''' <summary>
    ''' All four start and stop boxes send their changes to CalcDfltHoursToBill, so the hours follow
    ''' whichever field was edited last.
    ''' </summary>
    Protected Sub txtStartDate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartDate.TextChanged
        Call CalcDfltHoursToBill()
    End Sub

    Protected Sub txtStartTime_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartTime.TextChanged
        Call CalcDfltHoursToBill()
    End Sub

    Protected Sub txtStopDate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStopDate.TextChanged
        Call CalcDfltHoursToBill()
    End Sub

    Protected Sub txtStopTime_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStopTime.TextChanged
        Call CalcDfltHoursToBill()
    End Sub

    Private Sub CalcDfltHoursToBill()
        ' Any runtime error skips just the failing statement. If the invoicing lookup fails, the
        ' raw hours still reach txtHrsToBill, rounded to two places.
        On Error Resume Next
        ' Each Now button is enabled only while its date box does not yet hold a valid date.
        If IsDate(txtStartDate.Text) Then
            ButtonStartNow.Enabled = False
        Else
            ButtonStartNow.Enabled = True
        End If
        If IsDate(txtStopDate.Text) Then
            ButtonStopNow.Enabled = False
        Else
            ButtonStopNow.Enabled = True
        End If

        ' Hours are recalculated only when all four fields parse as dates; otherwise txtHrsToBill
        ' is left as it was.
        If IsDate(txtStartDate.Text) And IsDate(txtStartTime.Text) And IsDate(txtStopDate.Text) And IsDate(txtStopTime.Text) Then
            'Nothings left to calc until we enable another type of billing
            Dim ConnectString As String
            Dim dteStart As Date
            Dim dteStop As Date
            Dim dblHrsToBill As Double
            ' The date part and the time part are joined as text and converted back into one Date
            ' value.
            dteStart = DateValue(txtStartDate.Text) & " " & TimeValue(txtStartTime.Text)
            dteStop = DateValue(txtStopDate.Text) & " " & TimeValue(txtStopTime.Text)
            ' Whole minutes between start and stop, turned into hours: 90 minutes gives 1.5. A
            ' stop before the start gives a negative value.
            dblHrsToBill = DateDiff(DateInterval.Minute, dteStart, dteStop)
            dblHrsToBill = dblHrsToBill / 60.0#
            '2014.11.07  The hrs to bill must be based on 60ths, not 100ths

            ' Now, set the ToBill to the appropriate minimum
            ConnectString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") _
                & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
            Using connection As New SqlConnection(ConnectString)
                connection.Open()
                Dim sqlString As String = "select Code, MIN_LBR_TIME_REG, MIN_LBR_TIME_OT, MIN_LBR_TIME_SPEC, LBR_TIME_INCR_REG, LBR_TIME_INCR_OT, LBR_TIME_INCR_SPEC from INVOICING_CODE where Code = @Code"
                Dim sqlComm As New SqlCommand(sqlString, connection)
                sqlComm.Parameters.AddWithValue("@Code", lblInvcCode.Text)
                Dim DS As New DataSet
                Dim Adapter As New SqlDataAdapter(sqlComm)
                Adapter.Fill(DS)
                ' Without a matching invoicing code row, no minimum or increment is applied.
                If DS.Tables(0).Rows.Count > 0 Then   'there is an invoicing code override

                    ' Hours are rounded to two places before they are compared with the minimum.
                    dblHrsToBill = Math.Round(dblHrsToBill, 2)

                    If RadioButtonList1.SelectedIndex = 2 Then  'Dispatch or temp help-I.E; SPECIAL
                        ' Minimums and increments are stored in minutes and divided by 60 to give
                        ' hours. With a minimum of 60, a 0.5-hour job is raised to 1.0 before
                        ' RoundTimeForIncr applies the increment.
                        If dblHrsToBill < FixNull(DS.Tables(0).Rows(DS.Tables(0).Rows.Count - 1)("MIN_LBR_TIME_SPEC")) / 60.0# Then dblHrsToBill = FixNull(DS.Tables(0).Rows(DS.Tables(0).Rows.Count - 1)("MIN_LBR_TIME_SPEC")) / 60.0#
                        dblHrsToBill = RoundTimeForIncr(FixNull(DS.Tables(0).Rows(DS.Tables(0).Rows.Count - 1)("LBR_TIME_INCR_SPEC")) / 60.0#, dblHrsToBill)
                    ElseIf RadioButtonList1.SelectedIndex = 1 Then  'OverTime
                        If dblHrsToBill < FixNull(DS.Tables(0).Rows(DS.Tables(0).Rows.Count - 1)("MIN_LBR_TIME_OT")) / 60.0# Then dblHrsToBill = FixNull(DS.Tables(0).Rows(DS.Tables(0).Rows.Count - 1)("MIN_LBR_TIME_OT")) / 60.0#
                        dblHrsToBill = RoundTimeForIncr(FixNull(DS.Tables(0).Rows(DS.Tables(0).Rows.Count - 1)("LBR_TIME_INCR_OT")) / 60.0#, dblHrsToBill)
                    Else
                        If dblHrsToBill < FixNull(DS.Tables(0).Rows(DS.Tables(0).Rows.Count - 1)("MIN_LBR_TIME_REG")) / 60.0# Then dblHrsToBill = FixNull(DS.Tables(0).Rows(DS.Tables(0).Rows.Count - 1)("MIN_LBR_TIME_REG")) / 60.0#
                        dblHrsToBill = RoundTimeForIncr(FixNull(DS.Tables(0).Rows(DS.Tables(0).Rows.Count - 1)("LBR_TIME_INCR_REG")) / 60.0#, dblHrsToBill)
                    End If
                End If
                connection.Close()
                connection.Dispose()
                sqlComm.Dispose()
                DS.Dispose()
                Adapter.Dispose()
            End Using
            ' The last rounding gives two decimals: 100 minutes is 1.666… hours, which shows as
            ' 1.67.
            txtHrsToBill.Text = Math.Round(dblHrsToBill, 2)
            'Take advantage of the RoundTimeforIncr Function to calculate the HrsToBill
        End If
    End Sub

End Class
