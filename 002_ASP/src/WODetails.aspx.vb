' Shows one work order's header, service-site address, user-defined fields and task grid, and lets
' the user edit a task's equipment in a modal popup. Every query builds its connection string from
' the same session values, and Session("WO_No") is the key that the detail query, the task grid,
' the popup load and the save all filter on. Page_Load calls SetDatasource, which reads the
' database only on the first request; on postbacks it does nothing. The Labor, Parts, Notes and
' Summary buttons put the selected task's sequence number in Session("Task_Seq_No") before
' transferring. Saving inserts a stub task row when none exists, updates it, then rebinds the
' grid.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Partial Class WODetails
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    ''' <summary>
    ''' Runs two queries over one connection: the CONTROL_INFO row with CTL_KEY '1' decides which
    ''' user-defined rows appear and their captions, then the WORK_ORDER row fills the labels. It
    ''' then binds the task grid through SqlDataSource1 and either selects the first task or
    ''' disables the task buttons.
    ''' </summary>
    Protected Sub SetDatasource()
        '  need to populate data source before begin
        If Not Page.IsPostBack Then
            ' Labels are emptied first, so if no work order row is found below they show blanks.
            lblCustNo.Text = ""
            lblStatus.Text = ""
            lblOpenDate.Text = ""
            lblContact.Text = ""
            lblPhone.Text = ""
            lblAddrID.Text = ""
            lblName.Text = ""
            lblAddr1.Text = ""
            lblAddr2.Text = ""
            lblCityStZip.Text = ""
            lblDispNoteVal.Text = ""
            ' Each user-defined row stays hidden unless the control row gives a non-blank type for
            ' it.
            trUdef1.Visible = False
            trUdef2.Visible = False
            trUdef3.Visible = False
            trUdef4.Visible = False
            Dim ConnectionString As String
            ' The same four session keys build the connection string in each method, so a change
            ' to its format has to be made in every copy.
            ConnectionString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
            Using conn As New SqlConnection(ConnectionString)
                Dim sAddrFormat As String
                Dim strSql As String = "select * from CONTROL_INFO where CTL_KEY = '1'"
                Dim command As New SqlCommand(strSql, conn)
                Dim ds As New DataSet()
                Dim adapter As New SqlDataAdapter(command)
                ' The connection is still closed here, and Fill opens it and closes it again by
                ' itself.
                adapter.Fill(ds)
                If ds.Tables(0).Rows.Count > 0 Then
                    sAddrFormat = ds.Tables(0).Rows(0).Item("USE_ADDRESS_FORMAT") & ""
                    ' Appending "" turns DBNull into an empty string before the string comparison.
                    ' An empty type or a single space is not greater than " " and leaves the row
                    ' hidden, while a type such as "T" sorts after a space and shows it.
                    If ds.Tables(0).Rows(0).Item("UDEF_1_TYPE") & "" > " " Then
                        lblUdef1Lbl.Text = Convert.ToString(ds.Tables(0).Rows(0).Item("UDEF_1_DESC"))
                        lblUdef1Val.Text = ""
                        trUdef1.Visible = True
                    End If
                    If ds.Tables(0).Rows(0).Item("UDEF_2_TYPE") & "" > " " Then
                        lblUdef2Lbl.Text = Convert.ToString(ds.Tables(0).Rows(0).Item("UDEF_2_DESC"))
                        lblUdef2Val.Text = ""
                        trUdef2.Visible = True
                    End If
                    If ds.Tables(0).Rows(0).Item("UDEF_3_TYPE") & "" > " " Then
                        lblUdef3Lbl.Text = Convert.ToString(ds.Tables(0).Rows(0).Item("UDEF_3_DESC"))
                        lblUdef3Val.Text = ""
                        trUdef3.Visible = True
                    End If
                    If ds.Tables(0).Rows(0).Item("UDEF_4_TYPE") & "" > " " Then
                        lblUdef4Lbl.Text = Convert.ToString(ds.Tables(0).Rows(0).Item("UDEF_4_DESC"))
                        lblUdef4Val.Text = ""
                        trUdef4.Visible = True
                    End If
                End If
                ' A missing or empty work order number fails this test, so the unfiltered query
                ' runs and the labels show the first row returned.
                If Session("WO_No") > "" Then
                    strSql = "SELECT * FROM [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[WORK_ORDER] WHERE ([Work_Order_No] = @WoNo)"
                    ' The control query had no parameters, so this command now carries only @WoNo
                    ' for the new text.
                    command.Parameters.AddWithValue("@WoNo", CStr(Session("WO_No")))
                Else
                    strSql = "SELECT * FROM [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[WORK_ORDER]"
                End If
                ds.Dispose()
                command.CommandText = strSql
                adapter.Dispose()
                adapter.SelectCommand = command
                ' Clearing removes the control row, so Tables(0) afterwards holds only work order
                ' rows.
                ds.Clear()
                adapter.Fill(ds)
                If ds.Tables(0).Rows.Count > 0 Then
                    lblCustNo.Text = Convert.ToString(ds.Tables(0).Rows(0).Item("CUSTOMER"))
                    lblStatus.Text = Convert.ToString(ds.Tables(0).Rows(0).Item("STATUS"))
                    lblPri.Text = Convert.ToString(ds.Tables(0).Rows(0).Item("PRIORITY"))
                    ' The date is converted to DateTime and then to text in the current culture; a
                    ' DBNull OPEN_DATE makes Convert.ToDateTime throw.
                    lblOpenDate.Text = Convert.ToDateTime(ds.Tables(0).Rows(0).Item("OPEN_DATE"))
                    lblContact.Text = Convert.ToString(ds.Tables(0).Rows(0).Item("CONTACT_1_NAME"))
                    lblPhone.Text = Convert.ToString(ds.Tables(0).Rows(0).Item("CONTACT_1_PHONE"))
                    lblAddrID.Text = Convert.ToString(ds.Tables(0).Rows(0).Item("ADDRESS_ID"))
                    lblName.Text = Convert.ToString(ds.Tables(0).Rows(0).Item("SVC_SITE_NAME"))
                    lblAddr1.Text = Convert.ToString(ds.Tables(0).Rows(0).Item("SVC_ADDR_1"))
                    lblAddr2.Text = Convert.ToString(ds.Tables(0).Rows(0).Item("SVC_ADDR_2"))
                    ' City, state and zip are joined in three steps, e.g. "Anytown", then
                    ' "Anytown, ST", then "Anytown, ST 12345". A null state still leaves the comma
                    ' and both spaces.
                    lblCityStZip.Text = Convert.ToString(ds.Tables(0).Rows(0).Item("SVC_CITY"))
                    lblCityStZip.Text = Convert.ToString(lblCityStZip.Text & ", " & ds.Tables(0).Rows(0).Item("SVC_STATE"))
                    lblCityStZip.Text = Convert.ToString(lblCityStZip.Text & " " & ds.Tables(0).Rows(0).Item("SVC_ZIP_CODE"))
                    lblDispNoteVal.Text = Convert.ToString(ds.Tables(0).Rows(0).Item("DISPATCH_NOTE"))
                    ' Values are assigned even for user-defined rows that stayed hidden.
                    lblUdef1Val.Text = Convert.ToString(ds.Tables(0).Rows(0).Item("USR_DEFINED_1"))
                    lblUdef2Val.Text = Convert.ToString(ds.Tables(0).Rows(0).Item("USR_DEFINED_2"))
                    lblUdef3Val.Text = Convert.ToString(ds.Tables(0).Rows(0).Item("USR_DEFINED_3"))
                    lblUdef4Val.Text = Convert.ToString(ds.Tables(0).Rows(0).Item("USR_DEFINED_4"))
                End If
                conn.Close()
                conn.Dispose()
                command.Dispose()
                ds.Dispose()
                adapter.Dispose()
            End Using
            ' The grid's data source gets the same connection string, and its WoNo parameter takes
            ' the session work order number; a missing number becomes an empty string.
            SqlDataSource1.ConnectionString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
            SqlDataSource1.SelectCommand = "SELECT [Task_Seq_No],[Name],[Model],[Serial_No],[Description],[Problem] FROM [WO_TASK]  WHERE ([WORK_ORDER_NO] = @WoNo)"
            SqlDataSource1.SelectParameters.Clear()
            SqlDataSource1.SelectParameters.Add("WoNo", CStr(Session("WO_No")))
            ' Binding runs the select immediately, so Rows.Count below reflects this work order's
            ' tasks.
            GridView1.DataBind()
            If GridView1.Rows.Count > 0 Then
                ' Selecting row 0 gives the task buttons a SelectedRow to read. With no tasks they
                ' are disabled instead, because their handlers read GridView1.SelectedRow.
                GridView1.SelectedIndex = 0
            Else
                ButtonLabor.Enabled = False
                ButtonParts.Enabled = False
                ButtonNotes.Enabled = False
                ButtonSummary.Enabled = False
            End If
            SqlDataSource1.Dispose()
        Else
        End If
    End Sub
    ''' <summary>
    ''' Runs on every request. The header is rebuilt each time, and the button hiding comes after
    ''' SetDatasource, so a hidden button stays hidden whatever SetDatasource set its Enabled to.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lblDetailsHdr.Text = "ServicePoint Work Order " & Session("WO_No")
        If Session("Demo") = "Y" Then
            lblDetailsHdr.Text = lblDetailsHdr.Text + " *DEMO*"
        End If
        SetDatasource()
        ' Any flag other than "Y", including a missing session value, hides the button. The
        ' Summary button has no such flag.
        If Not Session("bolShowLbrButton") = "Y" Then
            ButtonLabor.Visible = False
        End If
        If Not Session("bolShowPtsButton") = "Y" Then
            ButtonParts.Visible = False
        End If
        If Not Session("bolShowNotesButton") = "Y" Then
            ButtonNotes.Visible = False
        End If

    End Sub
    Protected Sub btnLogout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLogout.Click

        ' Clears the values and abandons the session before handing the request to the logout
        ' page.
        Session.Clear()
        Session.Abandon()
        Session.RemoveAll()
        Server.Transfer("logout.aspx", True)
    End Sub
    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        ' Returns to the list with the current form values preserved for the target page.
        Server.Transfer("WOList.aspx", True)
    End Sub
    ''' <summary>
    ''' Cell index 1 of the selected row is taken as the task sequence number, so this depends on
    ''' the grid's column order and on a row being selected. The same holds for the Notes, Parts and
    ''' Summary handlers.
    ''' </summary>
    Protected Sub ButtonLabor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonLabor.Click
        ' vb to send parameters to server via session for labor, parts, notes
        Session("Task_Seq_No") = GridView1.SelectedRow.Cells(1).Text
        Server.Transfer("WOLabor.aspx", True)
    End Sub
    Protected Sub ButtonNotes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonNotes.Click
        ' vb to send parameters to server via session for labor, parts, notes
        Session("Task_Seq_No") = GridView1.SelectedRow.Cells(1).Text
        Server.Transfer("WONotes.aspx", True)
    End Sub
    Protected Sub ButtonParts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonParts.Click
        ' vb to send parameters to server via session for labor, parts, notes
        Session("Task_Seq_No") = GridView1.SelectedRow.Cells(1).Text
        Server.Transfer("WOParts.aspx", True)
    End Sub
    Protected Sub ButtonSummary_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSummary.Click
        ' vb to send parameters to server via session for labor, parts, notes
        Session("Task_Seq_No") = GridView1.SelectedRow.Cells(1).Text
        Server.Transfer("WOSummary.aspx", True)
    End Sub
    ''' <summary>
    ''' Only the "UpdateThisEqp" command is handled. Its CommandArgument must be a valid row index,
    ''' otherwise Convert or the Rows indexer throws.
    ''' </summary>
    Protected Sub GridView1_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles GridView1.RowCommand
        'check for edit to open modal for popup
        If e.CommandName.CompareTo("UpdateThisEqp") = 0 Then
            Dim index As Int32 = Convert.ToInt32(e.CommandArgument.ToString())
            Dim row As GridViewRow = GridView1.Rows(index)
            Dim ConnectionString As String = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")

            ' The hidden textbox carries the task sequence number across the popup's later
            ' postback, where SaveEquipment reads it.
            txtEqpHiddenTaskSeq.Text = GridView1.Rows(index).Cells(1).Text
            PopulateEqpEdit()
            ModalPopupExtender1.Show()
        End If
    End Sub
    ''' <summary>
    ''' Clears every editor field first, so a failed lookup opens a blank editor. "WO_NO" reads the
    ''' same session entry as "WO_No" because session keys ignore case.
    ''' </summary>
    Protected Sub PopulateEqpEdit()
        lblEqpWo.Text = Session("WO_NO")
        ' The site name comes from the label filled on the first request, not from a new query.
        lblEqpSiteName.Text = lblName.Text
        txtEqpTaskName.Text = ""
        txtEqpModel.Text = ""
        txtEqpSerial.Text = ""
        txtEqpDescription.Text = ""
        txtEqpSvcCode.Text = ""
        txtEqpModel.Text = ""
        txtEqpModel.Text = ""
        chkPM.Checked = False
        chkRepair.Checked = False
        Dim ConnectionString As String = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")

        Using conn As New SqlConnection(ConnectionString)
            Dim strSql As String
            ' If either key is missing the method leaves early; the Using block still disposes the
            ' connection.
            If Session("WO_No") > "" And txtEqpHiddenTaskSeq.Text > "" Then
                strSql = "SELECT TOP 1 [NAME],[MODEL],[SERIAL_NO],[DESCRIPTION],[PROBLEM],[IS_PM],[IS_REPAIR] FROM [WO_TASK] WHERE ([WORK_ORDER_NO] = @WoNo and [TASK_SEQ_NO] = @TaskSeq)"
            Else
                'can't find right task
                Exit Sub
            End If

            Dim command As New SqlCommand(strSql, conn)
            command.Parameters.AddWithValue("@WoNo", CStr(Session("WO_NO")))
            command.Parameters.AddWithValue("@TaskSeq", txtEqpHiddenTaskSeq.Text)
            Dim ds As New DataSet()
            Dim adapter As New SqlDataAdapter(command)
            adapter.Fill(ds)
            ' A checkbox is ticked only for an exact "Y"; "N", null or any other value leaves it
            ' cleared from above.
            If ds.Tables(0).Rows.Count > 0 Then
                txtEqpTaskName.Text = Convert.ToString(ds.Tables(0).Rows(0).Item("NAME"))
                txtEqpModel.Text = Convert.ToString(ds.Tables(0).Rows(0).Item("MODEL"))
                txtEqpSerial.Text = Convert.ToString(ds.Tables(0).Rows(0).Item("SERIAL_NO"))
                txtEqpDescription.Text = Convert.ToString(ds.Tables(0).Rows(0).Item("DESCRIPTION"))
                txtEqpSvcCode.Text = Convert.ToString(ds.Tables(0).Rows(0).Item("PROBLEM"))
                If Convert.ToString(ds.Tables(0).Rows(0).Item("IS_PM")) = "Y" Then
                    chkPM.Checked = True
                End If
                If Convert.ToString(ds.Tables(0).Rows(0).Item("IS_REPAIR")) = "Y" Then
                    chkRepair.Checked = True
                End If
            End If
            conn.Close()
            conn.Dispose()
            command.Dispose()
            ds.Dispose()
            adapter.Dispose()
        End Using
    End Sub
    Protected Sub ButtonSaveEqp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSaveEqp.Click
        SaveEquipment()
    End Sub
    Protected Sub SaveEquipment()
        ' Or evaluates both sides; a missing session value compares equal to "" here and also
        ' exits.
        If Session("WO_NO") = "" Or txtEqpHiddenTaskSeq.Text = "" Then
            Exit Sub
        Else
            Dim ConnectionString As String = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
            Using conn As New SqlConnection(ConnectionString)
                Dim commandText As String
                commandText = "SELECT [Work_Order_No] FROM [WO_TASK] WHERE ([WORK_ORDER_NO] = @WoNo and [TASK_SEQ_NO] = @TaskSeq)"
                Dim command As New SqlCommand(commandText, conn)
                command.Parameters.AddWithValue("@WoNo", CStr(Session("WO_NO")))
                command.Parameters.AddWithValue("@TaskSeq", txtEqpHiddenTaskSeq.Text)
                Dim dtWO As New DataTable
                Dim dataAdapter As New SqlDataAdapter(command)
                dataAdapter.Fill(dtWO)
                If dtWO.Rows.Count > 0 Then
                    'work order task items exist - will update
                Else
                    'insert blank record to update below
                    conn.Open()
                    commandText = "INSERT INTO [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[WO_TASK] " & _
                    "([WORK_ORDER_NO],[TASK_SEQ_NO])" & _
                    " VALUES (@WoNo,@TaskSeq)"
                    command.CommandText = commandText
                    Dim retValue As Integer = command.ExecuteNonQuery
                End If
                ' The connection is opened here only when the insert branch did not already open
                ' it.
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                commandText = "UPDATE [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[WO_TASK] SET "
                commandText = commandText + "[NAME] = @Name"
                ' The name is cut to 30 characters, so a 35-character name loses its last 5; the
                ' other fields are sent whole.
                command.Parameters.AddWithValue("@Name", Left(txtEqpTaskName.Text, 30))
                commandText = commandText + ",[MODEL] = @Model"
                command.Parameters.AddWithValue("@Model", txtEqpModel.Text)
                commandText = commandText + ",[SERIAL_NO] = @SerialNo"
                command.Parameters.AddWithValue("@SerialNo", txtEqpSerial.Text)
                commandText = commandText + ",[DESCRIPTION] = @Description"
                command.Parameters.AddWithValue("@Description", txtEqpDescription.Text)
                commandText = commandText + ",[PROBLEM] = @Problem"
                command.Parameters.AddWithValue("@Problem", txtEqpSvcCode.Text)
                ' The flags are written as the literals 'Y' or 'N' from the checkboxes rather than
                ' as parameters.
                If chkPM.Checked Then
                    commandText = commandText + ",[IS_PM] = 'Y'"
                Else
                    commandText = commandText + ",[IS_PM] = 'N'"
                End If
                If chkRepair.Checked Then
                    commandText = commandText + ",[IS_REPAIR] = 'Y'"
                Else
                    commandText = commandText + ",[IS_REPAIR] = 'N'"
                End If
                commandText = commandText + " WHERE ([WORK_ORDER_NO] = @WoNo and [TASK_SEQ_NO] = @TaskSeq)"
                command.CommandText = commandText
                Dim returnValue As Integer = command.ExecuteNonQuery
                conn.Close()
                conn.Dispose()
                command.Dispose()
                dtWO.Dispose()
                dataAdapter.Dispose()
            End Using
            'now update grid
            SqlDataSource1.ConnectionString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
            SqlDataSource1.SelectCommand = "SELECT [Task_Seq_No],[Name],[Model],[Serial_No],[Description],[Problem] FROM [WO_TASK]  WHERE ([WORK_ORDER_NO] = @WoNo)"
            SqlDataSource1.SelectParameters.Clear()
            SqlDataSource1.SelectParameters.Add("WoNo", CStr(Session("WO_No")))
            GridView1.DataBind()
        End If
    End Sub
    Protected Sub ImageButtonPhone_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButtonPhone.Click
        ' tap and call customer phone
        Dim uriStr As String = "tel:" + Trim(lblPhone.Text)
        Response.Redirect(uriStr)
    End Sub
    Protected Sub ImageButtonMap_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButtonMap.Click
        Dim address As String = "http://maps.google.com/maps?q=" + EncodeMapQueryPart(lblAddr1.Text) + "+" + EncodeMapQueryPart(lblCityStZip.Text) + "+(" + EncodeMapQueryPart(lblName.Text) + ")&z=14"
        Dim sb As New System.Text.StringBuilder()
        sb.Append("<script type = 'text/javascript'>")
        sb.Append("window.open('")
        sb.Append(address)
        sb.Append("');")
        sb.Append("</script>")
        ' The script runs when the returned page loads and opens the map in a new window. The key
        ' "script" is shared with the print handler.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "script", sb.ToString())

    End Sub
    ''' <summary>
    ''' Trims the value and percent-escapes it, e.g. "Main St" becomes "Main%20St". Any apostrophe
    ''' left after escaping becomes %27, so the value cannot end the single-quoted string in the
    ''' window.open call.
    ''' </summary>
    Private Shared Function EncodeMapQueryPart(ByVal value As String) As String
        Return Uri.EscapeDataString(Trim(value)).Replace("'", "%27")
    End Function
    ''' <summary>
    ''' Opens the printable form in a new window with no query string, using the same script key as
    ''' the map button.
    ''' </summary>
    Protected Sub ImageButtonPrintWO_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButtonPrintWO.Click
        Dim address As String = "WorkOrderForm.aspx"
        Dim sb As New System.Text.StringBuilder()
        sb.Append("<script type = 'text/javascript'>")
        sb.Append("window.open('")
        sb.Append(address)
        sb.Append("');")
        sb.Append("</script>")
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "script", sb.ToString())

    End Sub
End Class
