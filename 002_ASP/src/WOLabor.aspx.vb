' Shows and edits the labor entries recorded against one work-order task. SetDatasource fills the
' header labels from WO_TASK joined to WORK_ORDER, then binds GridView1 to that task's WO_LABOR
' rows. PopulateLabor loads the labor row named by Session("Lbr_Seq_No") into the detail boxes and
' radio list. The Session object holds the connection parts and the WO_No, Task_Seq_No and
' Lbr_Seq_No keys that the handlers share. Each handler that changes rows calls SetDatasource
' first, then copies the selected row's second cell into Lbr_Seq_No before PopulateLabor reads it.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports ASP

Partial Public Class WOLabor
    Inherits System.Web.UI.Page
    'NOTE Each WO_TASK has a WO_LABOR rec which records the labor for that task.

    Protected Sub SetDatasource()
        ' Most labels are blanked first, so a lookup that returns no row leaves them empty instead
        ' of showing values from an earlier call.
        lblName.Text = ""
        lblTaskName.Text = ""
        lblInvcCode.Text = ""
        lblModel.Text = ""
        lblSerial.Text = ""
        lblEqpDesc.Text = ""
        lblProblem.Text = ""

        Dim strConnString As String
        ' The connection string is rebuilt from session values on every call; the same string is
        ' built again in each method below.
        strConnString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")

        Using conn As SqlConnection = New SqlConnection(strConnString)

            Dim strSQL2 As String
            ' A session value compares greater than "" only when it is a non-empty string, so the
            ' filtered query needs both keys to be present.
            If (Session("WO_No") > "") And (Session("Task_Seq_No") > "") Then
                strSQL2 = "SELECT [WORK_ORDER].[Work_Order_No], [WORK_ORDER].[Customer], [WORK_ORDER].[SVC_SITE_NAME], " & _
                          "[WORK_ORDER].[CONTACT_1_EMAIL], [WORK_ORDER].[ENTRY_USER], [WORK_ORDER].[LAST_MAINT_USER], " & _
                          "[WO_TASK].[NAME], [WO_TASK].[INVOICING_CODE], [WO_TASK].[MODEL], [WO_TASK].[SERIAL_NO], " & _
                          "[WO_TASK].[DESCRIPTION], [WO_TASK].[PROBLEM], [WORK_ORDER].[TOT_PAYMENTS], " & _
                          "[WORK_ORDER].[TOT_TAX_AMT], [WORK_ORDER].[TOTAL_SALES] FROM [WO_TASK] LEFT JOIN [WORK_ORDER] " & _
                          "ON [WORK_ORDER].[Work_Order_No] = [WO_TASK].[Work_Order_No] WHERE ([WO_TASK].[WORK_ORDER_NO] = @WO_NO and [WO_TASK].[TASK_SEQ_NO] = @TASK_SEQ_NO)"
            Else
                ' Without both keys the query has no WHERE clause, and only the first row returned
                ' is mapped into the labels below.
                strSQL2 = "SELECT [WORK_ORDER].[Work_Order_No], [WORK_ORDER].[Customer], [WORK_ORDER].[SVC_SITE_NAME], " & _
                          "[WORK_ORDER].[CONTACT_1_EMAIL], [WORK_ORDER].[ENTRY_USER], [WORK_ORDER].[LAST_MAINT_USER], " & _
                          "[WO_TASK].[NAME], [WO_TASK].[INVOICING_CODE], [WO_TASK].[MODEL], [WO_TASK].[SERIAL_NO], " & _
                          "[WO_TASK].[DESCRIPTION], [WO_TASK].[PROBLEM], [WORK_ORDER].[TOT_PAYMENTS], " & _
                          "[WORK_ORDER].[TOT_TAX_AMT], [WORK_ORDER].[TOTAL_SALES] FROM [WO_TASK] LEFT JOIN [WORK_ORDER] " & _
                          "ON [WORK_ORDER].[Work_Order_No] = [WO_TASK].[Work_Order_No]"
            End If
            Dim WOAdptr As SqlDataAdapter
            Dim WOSqlCmd As SqlCommand
            Dim resultSet As DataSet
            WOSqlCmd = New SqlCommand(strSQL2, conn)
            ' ASP.NET session keys are case-insensitive, so "WO_NO" reads the same entry as
            ' "WO_No"; appending "" turns a missing value into an empty string.
            WOSqlCmd.Parameters.AddWithValue("@WO_NO", Session("WO_NO") & "")
            WOSqlCmd.Parameters.AddWithValue("@TASK_SEQ_NO", Session("Task_Seq_No") & "")
            resultSet = New DataSet()
            WOAdptr = New SqlDataAdapter(WOSqlCmd)
            ' Fill opens the closed connection itself and closes it again, which is why no Open
            ' call appears here.
            WOAdptr.Fill(resultSet)
            ' Only row 0 is read; with no match the cleared labels stay blank.
            If resultSet.Tables(0).Rows.Count > 0 Then
                lblCustNo.Text = Convert.ToString(resultSet.Tables(0).Rows(0)("CUSTOMER"))
                lblName.Text = Convert.ToString(resultSet.Tables(0).Rows(0)("SVC_SITE_NAME"))
                lblTaskName.Text = Convert.ToString(resultSet.Tables(0).Rows(0)("NAME"))
                lblInvcCode.Text = Convert.ToString(resultSet.Tables(0).Rows(0)("INVOICING_CODE"))
                lblModel.Text = Convert.ToString(resultSet.Tables(0).Rows(0)("MODEL"))
                lblSerial.Text = Convert.ToString(resultSet.Tables(0).Rows(0)("SERIAL_NO"))
                lblEqpDesc.Text = Convert.ToString(resultSet.Tables(0).Rows(0)("DESCRIPTION"))
                lblProblem.Text = Convert.ToString(resultSet.Tables(0).Rows(0)("PROBLEM"))
                lblPmntsRcvd.Text = resultSet.Tables(0).Rows(0)("TOT_PAYMENTS") & ""
                lblTaxAmt.Text = resultSet.Tables(0).Rows(0)("TOT_TAX_AMT") & ""
                lblBalDue.Text = resultSet.Tables(0).Rows(0)("TOTAL_SALES") & ""
                lblWOContact1Email.Text = Convert.ToString(resultSet.Tables(0).Rows(0)("CONTACT_1_EMAIL"))
                lblWOEntryUser.Text = Convert.ToString(resultSet.Tables(0).Rows(0)("ENTRY_USER"))
                lblWOLastMaintUser.Text = Convert.ToString(resultSet.Tables(0).Rows(0)("LAST_MAINT_USER"))
            End If
            ' End Using would also dispose conn; the command, dataset and adapter are released
            ' only by these explicit calls.
            conn.Close()
            conn.Dispose()
            WOSqlCmd.Dispose()
            resultSet.Dispose()
            WOAdptr.Dispose()

        End Using

        '-------------------------------------
        SqlDataSource1.ConnectionString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        ' SetDatasource runs again after deletes and saves, so clearing here stops a repeated call
        ' from adding a second WO_NO or TASK_SEQ_NO parameter.
        SqlDataSource1.SelectParameters.Clear()
        SqlDataSource1.SelectCommand = "SELECT [WORK_ORDER_NO], [TASK_SEQ_NO], [Lbr_Seq_No], [Tech_ID], [Work_Description], " & _
                   "[SCHED_TIME], [Hourly_Price], [Hours_To_Bill], [Date_For_Sched] " & _
                   "FROM [WO_LABOR] WHERE ([WORK_ORDER_NO] = @WO_NO and [TASK_SEQ_NO] = @TASK_SEQ_NO"
        SqlDataSource1.SelectParameters.Add("WO_NO", Session("WO_NO") & "")
        SqlDataSource1.SelectParameters.Add("TASK_SEQ_NO", Session("Task_Seq_No") & "")

        If (Session("TechSeeOthersFlg") = "N") Then
            SqlDataSource1.SelectCommand = SqlDataSource1.SelectCommand + " and [TECH_ID] = @TECH_ID"
            SqlDataSource1.SelectParameters.Add("TECH_ID", Session("Tech_ID") & "")
        End If
        ' SqlDataSource cancels its select when a parameter is null, by default. Keeping empty
        ' strings as '' lets the query still run.
        For Each prm As System.Web.UI.WebControls.Parameter In SqlDataSource1.SelectParameters
            prm.ConvertEmptyStringToNull = False
        Next
        SqlDataSource1.SelectCommand = SqlDataSource1.SelectCommand + ")"
        ' DataBind runs the query at once, so the Rows.Count check below sees the fresh rows.
        GridView1.DataBind()

        If GridView1.Rows.Count > 0 Then
            ' The first row is selected here; Page_Load's first-request path then moves the
            ' selection to the last row.
            GridView1.SelectedIndex = 0

        Else
            ' With no labor rows the add button is shown and DisableAllDetail is called instead of
            ' selecting a row.
            cmdAddNew.Visible = True

            DisableAllDetail()

        End If
    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Initial setup runs only on the first request; later postbacks handle only the popup
        ' option below.
        If Not Page.IsPostBack Then

            lblDetailsHdr.Text = "Work Order " & Session("WO_No") & " - Labor"
            If Session("Demo") = "Y" Then
                lblDetailsHdr.Text = lblDetailsHdr.Text + " *DEMO*"
            End If
            ' SetDatasource must run before the GridView1.Rows checks further down, because it
            ' binds the grid.
            SetDatasource()
            '-----------------------------------------
            SqlDataSource3.ConnectionString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
            ' GridView3 is bound to a single predefined note row.
            SqlDataSource3.SelectCommand = "SELECT TOP 1 [NOTE_ID], [DESCRIPTION] FROM [PREDEF_NOTES]"
            GridView3.DataBind()
            '------------------------
            RadioButtonList1.Items(0).Selected = True


            'Perform postback activities for an Initial-entry
            Session("Lbr_Seq_No") = ""
            If GridView1.Rows.Count > 0 Then
                ' On first load the last labor row is selected, and its second cell's text is
                ' taken as the labor sequence number for PopulateLabor.
                GridView1.SelectedIndex = GridView1.Rows.Count - 1
                Session("Lbr_Seq_No") = GridView1.SelectedRow.Cells(1).Text

                PopulateLabor()
            End If

            ' Any value other than "Y", including a missing one, hides the button.
            If Session("bolShowPtsButton") <> "Y" Then
                ButtonParts.Visible = False
            End If
            If Session("bolShowNotesButton") <> "Y" Then
                ButtonNotes.Visible = False
            End If


            ' When manual entry is off, the four time boxes are locked and only the Start and Stop
            ' buttons fill them.
            If Session("TechNoManualTimeEntryFlg") = "Y" Then
                txtStartDate.Enabled = False
                txtStartTime.Enabled = False
                txtStopDate.Enabled = False
                txtStopTime.Enabled = False
            End If
        Else
            'Perform postback activities for subsequent (after initial) POSTBACK
            'Check hiddenField for ModalPopup returned to screen menu option selected.
            If HiddenFieldOpt.Value > "" Then
                ' Val turns the hidden value into an item index, for example "2" selects the third
                ' radio item. The field is cleared afterwards so later postbacks do not repeat the
                ' recalculation.
                RadioButtonList1.SelectedIndex = Val(HiddenFieldOpt.Value)
                CalcLaborChargeAndCost()
                HiddenFieldOpt.Value = ""
            End If
        End If
    End Sub
    Protected Sub btnLogout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLogout.Click
        ' All session values are dropped before the transfer, so the logout page sees no login
        ' data.
        Session.Clear()
        Session.Abandon()
        Session.RemoveAll()
        Server.Transfer("logout.aspx", True)
    End Sub
    Protected Sub GridView_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles GridView1.RowCommand
        If (e.CommandName.CompareTo("DeleteThisLabor") = 0) Then
            ' Convert the row index stored in the CommandArgument
            ' property to an Integer.
            Dim index As Integer = Convert.ToInt32(e.CommandArgument.ToString())

            ' Get the GridViewRow that contains the command
            Dim row As GridViewRow = GridView1.Rows(index)

            'User wanted to delete a labor entry from the task

            Dim strConnString As String
            strConnString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")

            Using conn As SqlConnection = New SqlConnection(strConnString)
                Dim strSQL As String
                Dim rowCnt As Integer

                conn.Open() 'Open DB connection
                strSQL = "DELETE FROM [WO_LABOR] WHERE ([WORK_ORDER_NO] = @WO_NO and [TASK_SEQ_NO] = @TASK_SEQ_NO and [LBR_SEQ_NO] = @LBR_SEQ_NO)"
                Dim WOLaborSqlCmd As SqlCommand
                WOLaborSqlCmd = New SqlCommand(strSQL, conn)
                ' CreateCommand replaces the command built on the line above, which is why
                ' CommandText is assigned again next.
                WOLaborSqlCmd = conn.CreateCommand
                WOLaborSqlCmd.CommandText = strSQL
                WOLaborSqlCmd.Parameters.AddWithValue("@WO_NO", Session("WO_NO") & "")
                WOLaborSqlCmd.Parameters.AddWithValue("@TASK_SEQ_NO", Session("Task_Seq_No") & "")
                ' The labor number comes from the clicked row, not from the session, so a row
                ' other than the selected one can be deleted.
                WOLaborSqlCmd.Parameters.AddWithValue("@LBR_SEQ_NO", row.Cells(1).Text & "")
                rowCnt = WOLaborSqlCmd.ExecuteNonQuery() 'Delete the selected WO_LABOR row
                conn.Close()
                conn.Dispose()
                WOLaborSqlCmd.Dispose()
            End Using
        End If

        ' Reloading resets the selection to the first row. The session key is refreshed only when
        ' rows remain; otherwise PopulateLabor uses the value already there.
        SetDatasource()
        If GridView1.Rows.Count > 0 Then
            Session("Lbr_Seq_No") = ""
            Session("Lbr_Seq_No") = GridView1.SelectedRow.Cells(1).Text
        End If
        PopulateLabor()
    End Sub
    Protected Sub GridView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridView1.SelectedIndexChanged
        Session("Lbr_Seq_No") = ""
        ' The second cell of the chosen row is copied into Lbr_Seq_No before PopulateLabor reads
        ' it.
        Session("Lbr_Seq_No") = GridView1.SelectedRow.Cells(1).Text
        PopulateLabor()
    End Sub
    Protected Sub PopulateLabor()
        ' The detail boxes are cleared first, so they stay empty when no labor row matches.
        txtStartDate.Text = ""
        txtStartTime.Text = ""
        txtStopDate.Text = ""
        txtStopTime.Text = ""
        txtHrlyRate.Text = ""
        txtHrsToBill.Text = ""
        txtWorkDesc.Text = ""

        Dim strConnString As String
        strConnString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        Using conn As SqlConnection = New SqlConnection(strConnString)

            Dim strSQL2 As String
            ' All three keys must be non-empty. Returning here also skips the Start/Stop enabling
            ' at the end, so those buttons keep their earlier state.
            If (Session("WO_No") > "") And (Session("Task_Seq_No") > "") And Session("Lbr_Seq_No") > "" Then
                strSQL2 = "SELECT [WORK_DESCRIPTION],[TYPE_FLG],[START_DATE],[START_TIME],[STOP_DATE],[STOP_TIME],[HOURLY_PRICE],[HOURS_TO_BILL] " & _
                          "FROM [WO_LABOR] WHERE ([WORK_ORDER_NO] = @WO_NO and [TASK_SEQ_NO] = @TASK_SEQ_NO and [LBR_SEQ_NO] = @LBR_SEQ_NO)"

            Else
                Return
            End If
            Dim WOLaborAdptr As SqlDataAdapter
            Dim WOLaborSqlCmd As SqlCommand
            Dim resultSet As DataSet
            WOLaborSqlCmd = New SqlCommand(strSQL2, conn)
            WOLaborSqlCmd.Parameters.AddWithValue("@WO_NO", Session("WO_NO") & "")
            WOLaborSqlCmd.Parameters.AddWithValue("@TASK_SEQ_NO", Session("Task_Seq_No") & "")
            WOLaborSqlCmd.Parameters.AddWithValue("@LBR_SEQ_NO", Session("Lbr_Seq_No") & "")
            resultSet = New DataSet()
            WOLaborAdptr = New SqlDataAdapter(WOLaborSqlCmd)
            ' Fill opens and closes the connection for this single query.
            WOLaborAdptr.Fill(resultSet)
            If resultSet.Tables(0).Rows.Count > 0 Then
                'Assign values whether populated or not

                'The coming values are System.DateTime, so convert to standard string and then apply format
                txtStartDate.Text = Format(Convert.ToString(resultSet.Tables(0).Rows(0)("START_DATE")), "Short Date")
                txtStartTime.Text = Format(Convert.ToString(resultSet.Tables(0).Rows(0)("START_TIME")), "Short Time")
                txtStopDate.Text = Format(Convert.ToString(resultSet.Tables(0).Rows(0)("STOP_DATE")), "Short Date")
                txtStopTime.Text = Format(Convert.ToString(resultSet.Tables(0).Rows(0)("STOP_TIME")), "Short Time")

                txtHrlyRate.Text = Convert.ToString(resultSet.Tables(0).Rows(0)("HOURLY_PRICE"))
                txtHrsToBill.Text = Convert.ToString(resultSet.Tables(0).Rows(0)("HOURS_TO_BILL"))
                txtWorkDesc.Text = Convert.ToString(resultSet.Tables(0).Rows(0)("WORK_DESCRIPTION"))

                RadioButtonList1.Items(0).Selected = False
                RadioButtonList1.Items(1).Selected = False
                RadioButtonList1.Items(2).Selected = False
                ' TYPE_FLG maps "S" to item 2 and "O" to item 1; any other value, including null,
                ' selects item 0. The list must have at least three items.
                If Convert.ToString(resultSet.Tables(0).Rows(0)("TYPE_FLG")) = "S" Then
                    RadioButtonList1.Items(2).Selected = True
                Else
                    If Convert.ToString(resultSet.Tables(0).Rows(0)("TYPE_FLG")) = "O" Then
                        RadioButtonList1.Items(1).Selected = True
                    Else
                        RadioButtonList1.Items(0).Selected = True
                    End If
                End If
            End If

            '------------------------------------
            PopulateNote()
            '------------------------------------
            If txtNoteText.Text = "" Then
                ButtonLaborNote.Text = "Add note"
            Else
                ButtonLaborNote.Text = "Edit note"
            End If

            conn.Close()
            conn.Dispose()
            WOLaborSqlCmd.Dispose()
            resultSet.Dispose()
            WOLaborAdptr.Dispose()
        End Using

        'Enable/disable the Start and Stop Buttons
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

    End Sub
    ''' <summary>
    ''' Saves first, then reloads the grid so new or changed rows appear.
    ''' </summary>
    Protected Sub ButtonSaveLabor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSaveLabor.Click
        SaveLabor()

        Dim last_selected_Index As Integer

        ' The index is saved before SetDatasource resets the selection to 0. For example, index 2
        ' is restored when the reload yields 3 or more rows; with 2 rows the selection stays at 0.
        last_selected_Index = GridView1.SelectedIndex
        SetDatasource() 'Reload the GridView after a Save to display any new entry

        If last_selected_Index >= 0 And GridView1.Rows.Count > last_selected_Index Then
            GridView1.SelectedIndex = last_selected_Index
        End If

        'Set the Lbr_Seq_No for the now selected row
        Session("Lbr_Seq_No") = ""
        ' An empty grid leaves Lbr_Seq_No as "".
        If GridView1.Rows.Count = 0 Then
            Return
        Else
            Session("Lbr_Seq_No") = GridView1.SelectedRow.Cells(1).Text
        End If
    End Sub
    Protected Sub ButtonStartNow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonStartNow.Click
        ' DateTime.Now is the web server's local clock, not the user's. The boxes are filled
        ' before CalcDfltHoursToBill and SaveLabor run, so both calls see the new start time.
        txtStartDate.Text = Format(Convert.ToString(System.DateTime.Now), "Short Date")
        txtStartTime.Text = Format(Convert.ToString(System.DateTime.Now), "Short Time")
        CalcDfltHoursToBill()

        SaveLabor()
    End Sub
    Protected Sub ButtonStopNow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonStopNow.Click
        'Before completeing the Labor, make sure the customer Signature has been collected.
        If Session("bolBNoClockOutIfNoSig") = "Y" AndAlso Not PassesSigCheck() Then
            Return  'No clockout is db record updates occur.
        End If

        ' As with Start, the stop stamp is set before CalcDfltHoursToBill and SaveLabor so they
        ' read it from the text boxes.
        txtStopDate.Text = Format(Convert.ToString(System.DateTime.Now), "Short Date")
        txtStopTime.Text = Format(Convert.ToString(System.DateTime.Now), "Short Time")
        CalcDfltHoursToBill()
        SaveLabor()
    End Sub
End Class
