' Shows and edits the parts used on one work-order task, keyed by the session values WO_No and
' Task_Seq_No. SetDatasource fills the header labels and the parts grid from the database named by
' Session("SVDBName"). Picking a row puts its part sequence number into Session("Pts_Seq_No"), and
' PopulatePart loads that part into the detail boxes; ButtonSavePart_Click and SavePart then
' insert or update WO_PARTS, depending on Session("bolAddingNewPart"). Two modal popups search
' item and location tables in the database named by Session("DBName"), whose table and column
' names depend on Session("Platform") being "PBS", "GP" or any other value. The server validators
' check the item and location and, while adding, fill in the blank fields and reprice the part;
' the save flag that Page_Load sets early keeps a save from overwriting values the user entered.
Imports System.Data
Imports System.Text
Imports System.Drawing.Color
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient

Public Class WOParts
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Item lookup popup. Every handler that acts inside it calls Show() again, so the popup is
    ''' open again once the postback has rendered.
    ''' </summary>
    Protected WithEvents ModalPopupExtender1 As Global.AjaxControlToolkit.ModalPopupExtender
    ''' <summary>
    ''' Location lookup popup. It is handled the same way as ModalPopupExtender1 and shares
    ''' Session("LookupItem") with it.
    ''' </summary>
    Protected WithEvents ModalPopupExtender2 As Global.AjaxControlToolkit.ModalPopupExtender
    Protected WithEvents lblDetailsHdr As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblTaskName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblModel As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblSerial As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblEqpDesc As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblInvcCode As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblProblem As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Parts grid for the task. The code here reads each row's part sequence number from Cells(1),
    ''' so it depends on that value sitting in the cell at index 1.
    ''' </summary>
    Protected WithEvents GridView1 As Global.System.Web.UI.WebControls.GridView
    ''' <summary>
    ''' Re-pointed at the service database and given its query and parameters on every call to
    ''' SetDatasource.
    ''' </summary>
    Protected WithEvents SqlDataSource1 As Global.System.Web.UI.WebControls.SqlDataSource
    Protected WithEvents cmdAddNew As Global.System.Web.UI.WebControls.Button
    Protected WithEvents cmdAddNew_RoundedCornersExtender As Global.AjaxControlToolkit.RoundedCornersExtender
    Protected WithEvents cmdAddNew_DropShadowExtender As Global.AjaxControlToolkit.DropShadowExtender
    Protected WithEvents hfForItemLookup As Global.System.Web.UI.WebControls.HiddenField
    ''' <summary>
    ''' Its handler checks the item and, in add mode, fills the other detail fields;
    ''' ButtonSavePart_Click refuses the save when it fails.
    ''' </summary>
    Protected WithEvents CustomValidator1 As Global.System.Web.UI.WebControls.CustomValidator
    Protected WithEvents txtItem As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents btnLookupItem As Global.System.Web.UI.WebControls.Button
    ''' <summary>
    ''' Its text is compared with "phone" to choose 6 or 10 rows per page in both lookup grids.
    ''' </summary>
    Protected WithEvents txtDeviceType As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents hfForLocLookup As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents txtDesc As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtUnitCost As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Location check. Like CustomValidator1, it stops ButtonSavePart_Click from saving when the
    ''' location is not found.
    ''' </summary>
    Protected WithEvents CustomValidator2 As Global.System.Web.UI.WebControls.CustomValidator
    Protected WithEvents txtLocation As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents btnLookupWhse As Global.System.Web.UI.WebControls.Button
    Protected WithEvents lblCustNo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txtQtyUsed As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Its handler only puts 1 into a blank quantity and never marks the page invalid.
    ''' </summary>
    Protected WithEvents CustomValidator3 As Global.System.Web.UI.WebControls.CustomValidator
    Protected WithEvents ButtonSavePart As Global.System.Web.UI.WebControls.Button
    Protected WithEvents ButtonSavePart_RoundedCornersExtender As Global.AjaxControlToolkit.RoundedCornersExtender
    Protected WithEvents ButtonSavePart_DropShadowExtender As Global.AjaxControlToolkit.DropShadowExtender
    Protected WithEvents txtUnitPrice As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents ButtonDetails As Global.System.Web.UI.WebControls.Button
    Protected WithEvents ButtonDetails_RoundedCornersExtender As Global.AjaxControlToolkit.RoundedCornersExtender
    Protected WithEvents ButtonDetails_DropShadowExtender As Global.AjaxControlToolkit.DropShadowExtender
    Protected WithEvents ButtonLabor As Global.System.Web.UI.WebControls.Button
    Protected WithEvents ButtonLabor_RoundedCornersExtender As Global.AjaxControlToolkit.RoundedCornersExtender
    Protected WithEvents ButtonLabor_DropShadowExtender As Global.AjaxControlToolkit.DropShadowExtender
    Protected WithEvents ButtonNotes As Global.System.Web.UI.WebControls.Button
    Protected WithEvents ButtonNotes_RoundedCornersExtender As Global.AjaxControlToolkit.RoundedCornersExtender
    Protected WithEvents ButtonNotes_DropShadowExtender As Global.AjaxControlToolkit.DropShadowExtender
    Protected WithEvents ButtonSummary As Global.System.Web.UI.WebControls.Button
    Protected WithEvents ButtonSummary_RoundedCornersExtender As Global.AjaxControlToolkit.RoundedCornersExtender
    Protected WithEvents ButtonSummary_DropShadowExtender As Global.AjaxControlToolkit.DropShadowExtender
    Protected WithEvents btnBack As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnBack_RoundedCornersExtender As Global.AjaxControlToolkit.RoundedCornersExtender
    Protected WithEvents btnBack_DropShadowExtender As Global.AjaxControlToolkit.DropShadowExtender
    Protected WithEvents btnLogout As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnLogout_RoundedCornersExtender As Global.AjaxControlToolkit.RoundedCornersExtender
    Protected WithEvents btnLogout_DropShadowExtender As Global.AjaxControlToolkit.DropShadowExtender
    Protected WithEvents PanelA As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents txtItemLookupItemNo As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtItemLookupDescr As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents BtnItemSearch As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Panel3 As Global.System.Web.UI.WebControls.Panel
    ''' <summary>
    ''' Item lookup results. The trimmed text of cell 1 in the chosen row becomes
    ''' Session("LookupItem").
    ''' </summary>
    Protected WithEvents GridView2 As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents OkButton As Global.System.Web.UI.WebControls.Button
    Protected WithEvents OkButton_RoundedCornersExtender As Global.AjaxControlToolkit.RoundedCornersExtender
    Protected WithEvents OkButton_DropShadowExtender As Global.AjaxControlToolkit.DropShadowExtender
    Protected WithEvents CancelButton As Global.System.Web.UI.WebControls.Button
    Protected WithEvents CancelButton_RoundedCornersExtender As Global.AjaxControlToolkit.RoundedCornersExtender
    Protected WithEvents CancelButton_DropShadowExtender As Global.AjaxControlToolkit.DropShadowExtender
    ''' <summary>
    ''' Feeds GridView2. Its connection, query and parameters are rebuilt in code before each bind.
    ''' </summary>
    Protected WithEvents SqlDataSource2 As Global.System.Web.UI.WebControls.SqlDataSource
    Protected WithEvents Panel1 As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents txtLocLookupLocNo As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtLocLookupDescr As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents BtnLocSearch As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Panel5 As Global.System.Web.UI.WebControls.Panel
    ''' <summary>
    ''' Location lookup results, read the same way as GridView2.
    ''' </summary>
    Protected WithEvents GridView3 As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents OkLocButton As Global.System.Web.UI.WebControls.Button
    Protected WithEvents OkLocButton_RoundedCornersExtender As Global.AjaxControlToolkit.RoundedCornersExtender
    Protected WithEvents OkLocButton_DropShadowExtender As Global.AjaxControlToolkit.DropShadowExtender
    Protected WithEvents CancelLocButton As Global.System.Web.UI.WebControls.Button
    Protected WithEvents CancelLocButton_RoundedCornersExtender As Global.AjaxControlToolkit.RoundedCornersExtender
    Protected WithEvents CancelLocButton_DropShadowExtender As Global.AjaxControlToolkit.DropShadowExtender
    Protected WithEvents SqlDataSource3 As Global.System.Web.UI.WebControls.SqlDataSource
    Protected WithEvents Panel4 As Global.System.Web.UI.WebControls.Panel

    ''' <summary>
    ''' Fills the header labels from the task joined to its work order, then rebinds the parts grid
    ''' and selects its first row. With no parts it shows the Add button and disables the detail
    ''' controls. Callers that want a different row selected must set SelectedIndex after calling
    ''' this, because it always resets the selection to row 0.
    ''' </summary>
    Protected Sub SetDatasource()
        ' Populate the WO Description for Header Display
        lblCustNo.Text = ""
        lblName.Text = ""
        lblTaskName.Text = ""
        lblInvcCode.Text = ""
        lblModel.Text = ""
        lblSerial.Text = ""
        lblEqpDesc.Text = ""
        lblProblem.Text = ""
        Dim ds As DataSet
        Dim dscmd As SqlDataAdapter
        Dim cmd As SqlCommand
        Dim ConnectionString As String = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        Using cn As New SqlConnection(ConnectionString)
            Dim SelectCommand As String
            ' Both keys must be non-empty. A missing session value compares as an empty string
            ' here, so the query falls back to the unfiltered join and the header shows whichever
            ' task row comes back first.
            If Session("WO_No") > "" And Session("Task_Seq_No") > "" Then
                SelectCommand = "SELECT [WORK_ORDER].[Work_Order_No], [WORK_ORDER].[Customer], [WORK_ORDER].[SVC_SITE_NAME], [WO_TASK].[NAME], [WO_TASK].[INVOICING_CODE], " & _
                    "[WO_TASK].[MODEL], [WO_TASK].[SERIAL_NO], [WO_TASK].[DESCRIPTION], [WO_TASK].[PROBLEM] FROM [WO_TASK] LEFT JOIN [WORK_ORDER] ON " & _
                    "[WORK_ORDER].[Work_Order_No] = [WO_TASK].[Work_Order_No] WHERE ([WO_TASK].[WORK_ORDER_NO] = @WoNo" & _
                    " and [WO_TASK].[TASK_SEQ_NO] = @TaskSeqNo)"
            Else
                SelectCommand = "SELECT [WORK_ORDER].[Work_Order_No], [WORK_ORDER].[Customer], [WORK_ORDER].[SVC_SITE_NAME], [WO_TASK].[NAME], [WO_TASK].[INVOICING_CODE], " & _
                    "[WO_TASK].[MODEL], [WO_TASK].[SERIAL_NO], [WO_TASK].[DESCRIPTION], [WO_TASK].[PROBLEM] FROM [WO_TASK] LEFT JOIN [WORK_ORDER] ON " & _
                    "[WORK_ORDER].[Work_Order_No] = [WO_TASK].[Work_Order_No]"
            End If
            cmd = New SqlCommand(SelectCommand, cn)
            ' Session keys are not case-sensitive, so "WO_NO" here reads the same value as
            ' "WO_No". Appending "" turns a missing value into an empty string.
            cmd.Parameters.AddWithValue("@WoNo", Session("WO_NO") & "")
            cmd.Parameters.AddWithValue("@TaskSeqNo", Session("Task_Seq_No") & "")
            ds = New DataSet()
            dscmd = New SqlDataAdapter(cmd)
            dscmd.Fill(ds)
            ' Only the first row is read. Convert.ToString turns a database null into empty text,
            ' so null columns show as blank labels.
            If ds.Tables(0).Rows.Count > 0 Then
                lblCustNo.Text = Convert.ToString(ds.Tables(0).Rows(0)("CUSTOMER"))
                lblName.Text = Convert.ToString(ds.Tables(0).Rows(0)("SVC_SITE_NAME"))
                lblTaskName.Text = Convert.ToString(ds.Tables(0).Rows(0)("NAME"))
                lblInvcCode.Text = Convert.ToString(ds.Tables(0).Rows(0)("INVOICING_CODE"))
                lblModel.Text = Convert.ToString(ds.Tables(0).Rows(0)("MODEL"))
                lblSerial.Text = Convert.ToString(ds.Tables(0).Rows(0)("SERIAL_NO"))
                lblEqpDesc.Text = Convert.ToString(ds.Tables(0).Rows(0)("DESCRIPTION"))
                lblProblem.Text = Convert.ToString(ds.Tables(0).Rows(0)("PROBLEM"))
            End If
            cn.Close()
            cn.Dispose()
            cmd.Dispose()
            ds.Dispose()
            dscmd.Dispose()
        End Using

        ' The grid's data source is rebuilt on every call because the connection details live in
        ' session. Clearing the parameters first keeps exactly one WoNo and one TaskSeqNo
        ' parameter, however often this runs.
        SqlDataSource1.ConnectionString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        SqlDataSource1.SelectCommand = "SELECT [Pts_Seq_No], [Item_No], [Description], [Qty_Used], [Unit_Price] FROM [WO_PARTS] WHERE ([WORK_ORDER_NO] = @WoNo and [TASK_SEQ_NO] = @TaskSeqNo)"
        SqlDataSource1.SelectParameters.Clear()
        SqlDataSource1.SelectParameters.Add("WoNo", CStr(Session("WO_NO")))
        SqlDataSource1.SelectParameters.Add("TaskSeqNo", CStr(Session("Task_Seq_No")))
        ' DataBind runs the select now, so Rows.Count below reflects the current task's parts.
        GridView1.DataBind()

        ' Selecting the first row gives Page_Load and GridView1_RowCommand a SelectedRow to read
        ' the part sequence number from.
        If GridView1.Rows.Count > 0 Then
            GridView1.SelectedIndex = 0
        Else
            ' An empty grid leaves nothing to edit, so only adding is offered. When parts exist,
            ' the Add button's visibility is left as it was.
            cmdAddNew.Visible = True
            DisableAllDetail()
        End If
    End Sub

    ''' <summary>
    ''' On the first request it builds the header, loads the parts grid, reads the item-lookup
    ''' suppress flag, primes both lookup grids and loads the first part into the detail boxes. On
    ''' postbacks it only sets the save flag and leaves the rest to the event handlers.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A save that posts a changed item number validates the page before ButtonSavePart_Click
        ' runs, so the save flag is set here already.
        If Request.Form(ButtonSavePart.UniqueID) > "" Then Session("bolSaveButtonClicked") = "Y"
        If Not Page.IsPostBack Then
            'Populate the WO Description for Header Display
            lblDetailsHdr.Text = "Work Order " & Session("WO_No") & " - Parts"
            ' Demo mode is marked in the header. AddNewPart also applies its three-part limit in
            ' that mode.
            If Session("Demo") = "Y" Then lblDetailsHdr.Text = lblDetailsHdr.Text & " *DEMO*"
            ' initialize hidden field so that open of item lookup works correctly
            Session("LookupItem") = ""
            ' Fill the Data in the GridView
            SetDatasource()

            ' get the current setting of the suppress in control table
            Session("bolSuppressItemLookup") = "N"
            Dim ds As DataSet
            Dim dscmd As SqlDataAdapter
            Dim cmd As SqlCommand
            Dim ConnectionString As String = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
            Using cn As New SqlConnection(ConnectionString)
                Dim SelectCommand As String
                ' Uses a three-part table name built from the session database and owner. The
                ' control row read is the one whose CTL_KEY is '1'.
                SelectCommand = "SELECT SUPPRESS_AUTO_ITEM_LOOKUP_FLG FROM [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[CONTROL_INFO] WHERE ([CTL_KEY] = '1')"
                cmd = New SqlCommand(SelectCommand, cn)
                ds = New DataSet()
                dscmd = New SqlDataAdapter(cmd)
                dscmd.Fill(ds)
                If ds.Tables(0).Rows.Count > 0 Then
                    ' Only a stored "Y" is copied. A null, blank or other value keeps the "N" set
                    ' above, so AddNewPart opens the item popup automatically.
                    If ds.Tables(0).Rows(0)("SUPPRESS_AUTO_ITEM_LOOKUP_FLG") & "" = "Y" Then Session("bolSuppressItemLookup") = ds.Tables(0).Rows(0)("SUPPRESS_AUTO_ITEM_LOOKUP_FLG")
                End If
                cn.Close()
                cn.Dispose()
                cmd.Dispose()
                ds.Dispose()
                dscmd.Dispose()
            End Using

            ' The lookup grids use the database in Session("DBName"), not the service database
            ' that holds the work-order tables.
            SqlDataSource2.ConnectionString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("DBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")

            'Set the SQL based on the platform
            If Session("Platform") = "PBS" Then   ' PBS
                ' TOP 1 gives the grid a single row to bind on first load. AddNewPart and
                ' btnLookupItem_Click replace this with the full search through
                ' SetItemLookupDataSource before the popup is shown.
                SqlDataSource2.SelectCommand = "SELECT TOP 1 [ITEM_NO], [ITEM_DESC_1] as [DESCR], [ITEM_PROD_CAT] as [CATEG_COD], [ITEM_PRC_1] as [PRC_1] FROM [ITMFIL00]"
            ElseIf Session("Platform") = "GP" Then
                ' This was originally parameter based like the others.  I had it changed because the original was too slow.
                SqlDataSource2.SelectCommand = "SELECT TOP 1 [ItemNmbr] as [ITEM_NO], [ItemDesc] as [DESCR], [ITMCLSCD] as [CATEG_COD], '0' as [PRC_1] FROM [IV00101]"
            Else   '  CP
                SqlDataSource2.SelectCommand = "SELECT TOP 1 [ITEM_NO], [DESCR], [CATEG_COD], [PRC_1] FROM [IM_ITEM]"
            End If

            ' Fill the Item List for the item lookup popup for the Grid
            GridView2.DataBind()  ' this is required to make sure the sort works correctly.

            SqlDataSource3.ConnectionString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("DBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")

            'Set the SQL based on the platform
            If Session("Platform") = "PBS" Then   ' PBS
                SqlDataSource3.SelectCommand = "SELECT TOP 1 [WHS] as [LOC_ID], [WHS_NAM] as [DESCR] FROM [WHSFIL00]"
            ElseIf Session("Platform") = "GP" Then
                SqlDataSource3.SelectCommand = "SELECT TOP 1 [LOCNCODE] as [LOC_ID], [LOCNDSCR] as [DESCR] FROM [IV40700]"
            Else   '  CP
                SqlDataSource3.SelectCommand = "SELECT TOP 1 [LOC_ID], [DESCR] FROM [IM_LOC]"
            End If

            ' Fill the Location List for the Work Order Location lookup popup for the Grid
            GridView3.DataBind()  ' this is required to make sure the sort works correctly.

            ' Pts_Seq_No is reset, so an empty grid leaves PopulatePart with no key. Otherwise it
            ' comes from the first row that SetDatasource selected.
            Session("Pts_Seq_No") = ""
            If GridView1.Rows.Count > 0 Then
                Session("Pts_Seq_No") = GridView1.SelectedRow.Cells(1).Text
                ' Populate the screen with the Record data
                PopulatePart()
            End If

            ' The Labor and Notes buttons are shown only when their session flags are exactly "Y".
            If Session("bolShowLbrButton") <> "Y" Then
                ButtonLabor.Visible = False
            End If
            If Session("bolShowNotesButton") <> "Y" Then
                ButtonNotes.Visible = False
            End If
        End If
    End Sub

    Protected Sub btnLogout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLogout.Click
        ' Clears and abandons the session before moving to the logout page, so no work-order keys
        ' survive into it.
        Session.Clear()
        Session.Abandon()
        Session.RemoveAll()
        Server.Transfer("logout.aspx", True)
    End Sub

    ''' <summary>
    ''' Runs for every command raised by a grid row, not only deletes. After any row button it
    ''' reloads the grid and the detail boxes.
    ''' </summary>
    Protected Sub GridView1_RowCommand(ByVal sender As Object, ByVal e As GridViewCommandEventArgs) Handles GridView1.RowCommand
        ' Exit Sub if Add Part and the Item field is blank
        If Session("bolAddingNewPart") = "Y" And Me.txtItem.Text = "" Then
            ' In add mode with no item typed, row commands are ignored, so the blank new-part form
            ' is not replaced by a reloaded row.
            Exit Sub
        End If

        ' If Clicked Row Command is DeleteThisPart, execute a SQL Delete Command
        If e.CommandName.CompareTo("DeleteThisPart") = 0 Then
            ' Convert the row index stored in the CommandArgument property
            ' to an Integer.
            Dim index As Integer = Convert.ToInt32(e.CommandArgument.ToString())
            ' Retrieve the row that contains the button clicked by the user
            ' from the Rows collection.
            Dim row As GridViewRow = GridView1.Rows(index)
            ' Do the Work Here
            Dim ConnectionString As String = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
            Using SQLconnection As New SqlConnection(ConnectionString)
                SQLconnection.Open()
                Dim SelectCommand As String
                SelectCommand = "DELETE FROM [WO_PARTS] WHERE ([WORK_ORDER_NO] = @WoNo" & _
                    " and [TASK_SEQ_NO] = @TaskSeqNo and [PTS_SEQ_NO] = @PtsSeqNo)"
                ' Setup the command object
                Dim SQLcommand As New SqlCommand(SelectCommand, SQLconnection)
                SQLcommand = SQLconnection.CreateCommand()
                SQLcommand.CommandText = SelectCommand
                ' Add the parameters.
                SQLcommand.Parameters.AddWithValue("@WoNo", Session("WO_NO") & "")
                SQLcommand.Parameters.AddWithValue("@TaskSeqNo", Session("Task_Seq_No") & "")
                SQLcommand.Parameters.AddWithValue("@PtsSeqNo", row.Cells(1).Text)
                Dim rows As Integer = SQLcommand.ExecuteNonQuery()
                SQLconnection.Close()
                SQLconnection.Dispose()
                SQLcommand.Dispose()
            End Using

        End If

        ' Take care of normal row selection (same as Row Select Changing routine)
        SetDatasource()
        ' SetDatasource has just rebound the grid and selected row 0, so after a delete or any
        ' other row command the first part is the one loaded. With an empty grid, Pts_Seq_No keeps
        ' its earlier value.
        If GridView1.Rows.Count > 0 Then
            Session("Pts_Seq_No") = ""
            ' On Error Resume Next covers only the read of the selected row; an error raised in
            ' PopulatePart below is not skipped.
            On Error Resume Next
            Session("Pts_Seq_No") = GridView1.SelectedRow.Cells(1).Text
            On Error GoTo 0
        End If
        ' Populate the screen with the Record data
        PopulatePart()

    End Sub

    ''' <summary>
    ''' Runs after the user picks a row; the new row's cell 1 becomes the key PopulatePart reads.
    ''' Add mode is not cleared here, so Session("bolAddingNewPart") stays as it was.
    ''' </summary>
    Protected Sub GridView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GridView1.SelectedIndexChanged
        Session("Pts_Seq_No") = ""
        Session("Pts_Seq_No") = GridView1.SelectedRow.Cells(1).Text
        ' Populate the screen with the Record data
        PopulatePart()
    End Sub

    ''' <summary>
    ''' Loads one WO_PARTS row into the detail boxes, using the work order, task and part keys from
    ''' session. Five boxes are blanked first, so a missing key or a row that no longer exists
    ''' leaves them empty. txtLocation is not blanked and keeps its last value in those cases.
    ''' </summary>
    Protected Sub PopulatePart()
        ' Set all Text boxes to Blank
        txtItem.Text = ""
        txtQtyUsed.Text = ""
        txtDesc.Text = ""
        txtUnitPrice.Text = ""
        txtUnitCost.Text = ""

        Dim ds As DataSet
        Dim dscmd As SqlDataAdapter
        Dim cmd As SqlCommand
        Dim ConnectionString As String = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        Using cn As New SqlConnection(ConnectionString)
            Dim SelectCommand As String
            ' All three keys must be non-empty. Exit Sub inside the Using block still disposes the
            ' connection.
            If Session("WO_No") > "" And Session("Task_Seq_No") > "" And Session("Pts_Seq_No") > "" Then
                SelectCommand = "SELECT [ITEM_NO],[DESCRIPTION],[INV_LOC],[QTY_USED],[UNIT_PRICE],[UNIT_COST] FROM [WO_PARTS] " & _
                    "WHERE ([WORK_ORDER_NO] = @WoNo and " & _
                    "[TASK_SEQ_NO] = @TaskSeqNo and " & _
                    "[PTS_SEQ_NO] = @PtsSeqNo)"
            Else
                Exit Sub
            End If
            cmd = New SqlCommand(SelectCommand, cn)
            cmd.Parameters.AddWithValue("@WoNo", Session("WO_NO") & "")
            cmd.Parameters.AddWithValue("@TaskSeqNo", Session("Task_Seq_No") & "")
            cmd.Parameters.AddWithValue("@PtsSeqNo", Session("Pts_Seq_No") & "")
            ds = New DataSet()
            dscmd = New SqlDataAdapter(cmd)
            dscmd.Fill(ds)
            ' Convert.ToString turns null columns into empty text; numeric columns arrive in their
            ' default string form.
            If ds.Tables(0).Rows.Count > 0 Then
                txtItem.Text = Convert.ToString(ds.Tables(0).Rows(0)("ITEM_NO"))
                txtDesc.Text = Convert.ToString(ds.Tables(0).Rows(0)("DESCRIPTION"))
                txtLocation.Text = Convert.ToString(ds.Tables(0).Rows(0)("INV_LOC"))
                txtQtyUsed.Text = Convert.ToString(ds.Tables(0).Rows(0)("QTY_USED"))
                txtUnitPrice.Text = Convert.ToString(ds.Tables(0).Rows(0)("UNIT_PRICE"))
                txtUnitCost.Text = Convert.ToString(ds.Tables(0).Rows(0)("UNIT_COST"))
            End If
            cn.Close()
            cn.Dispose()
            cmd.Dispose()
            ds.Dispose()
            dscmd.Dispose()
        End Using
    End Sub

    ''' <summary>
    ''' The save flag is set first so that validation running inside SavePart keeps what the user
    ''' entered. A refused save clears it; both flags are cleared at the end, which also ends add
    ''' mode.
    ''' </summary>
    Protected Sub ButtonSavePart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSavePart.Click
        Session("bolSaveButtonClicked") = "Y"
        ' IsValid reflects the validation already run for this postback. A failure clears the save
        ' flag, so later validation in add mode again fills every field.
        If CustomValidator1.IsValid = False Or CustomValidator2.IsValid = False Then Session("bolSaveButtonClicked") = ""
        If CustomValidator1.IsValid = False Then Exit Sub
        If CustomValidator2.IsValid = False Then Exit Sub
        SavePart()
        ' The selected index is kept because SetDatasource reselects row 0.
        Dim x As Integer = GridView1.SelectedIndex
        SetDatasource()
        ' A new part is taken to be the last row, the same position AddNewPart reads as the
        ' highest sequence number.
        If Session("bolAddingNewPart") = "Y" Then
            GridView1.SelectedIndex = GridView1.Rows.Count - 1
        ElseIf GridView1.Rows.Count > x Then
            ' While editing, the earlier row is reselected if it still exists; otherwise row 0
            ' from SetDatasource stays selected.
            GridView1.SelectedIndex = x
        End If
        Session("Pts_Seq_No") = ""
        ' The detail boxes are not reloaded, so they keep the values just saved. Pts_Seq_No now
        ' points at the selected row for the next save.
        Session("Pts_Seq_No") = GridView1.SelectedRow.Cells(1).Text
        Session("bolAddingNewPart") = ""
        Session("bolSaveButtonClicked") = ""
    End Sub

    ''' <summary>
    ''' Writes the detail boxes to WO_PARTS. While adding it runs an INSERT with the sequence number
    ''' AddNewPart prepared; otherwise it runs an UPDATE of the part in Session("Pts_Seq_No"). It
    ''' reads the item validator's field values, so validation must have run first.
    ''' </summary>
    Protected Sub SavePart()
        Dim ConnectionString As String = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        Using SQLconnection As New SqlConnection(ConnectionString)
            SQLconnection.Open()
            ' If bolAddingNewPart, do an Insert, otherwise an Update
            Dim SQLcommand As SqlCommand
            Dim SelectCommand As String
            ' In add mode, a blank cost makes this run the item validator again before inserting.
            ' With the save flag set, the validator fills only blank fields and keeps an edited
            ' price; its result is not checked here.
            If Session("bolAddingNewPart") = "Y" Then
                ' Get the Parts Cost and Pricing before we save the record.
                If Me.txtUnitCost.Text = "" Then CustomValidator1.Validate()

                ' SAVE THE RECORD - SQL Insert Command
                SelectCommand = "INSERT INTO [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[WO_PARTS] ([WORK_ORDER_NO],[TASK_SEQ_NO],[PTS_SEQ_NO]" & _
                ",[ITEM_NO],[INV_LOC],[DESCRIPTION],[QTY_USED],[UNIT_COST],[UNIT_PRICE],[DISCOUNT_PCT]" & _
                ",[IS_TAXABLE])" & _
                " VALUES (@WoNo,@TaskSeqNo,@NxtPtsSeqNo," & _
                "@ItemNo,@InvLoc,@Description," & _
                "@QtyUsed,@UnitCost,@UnitPrice,'" & "0.00" & "','Y" & "')"
            Else
                ' The update leaves the stored UNIT_COST unchanged and writes the price as the
                ' number Val parses from the box.
                SelectCommand = "UPDATE [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[WO_PARTS] SET "
                SelectCommand += "[ITEM_NO] = @ItemNo"
                SelectCommand += ",[DESCRIPTION] = @Description"
                SelectCommand += ",[INV_LOC] = @InvLoc"
                SelectCommand += ",[QTY_USED] = @QtyUsed"
                SelectCommand += ",[UNIT_PRICE] = @UnitPriceVal"
                SelectCommand += " WHERE ([WORK_ORDER_NO] = @WoNo and [TASK_SEQ_NO] = @TaskSeqNo and [PTS_SEQ_NO] = @PtsSeqNo)"
            End If
            ' Setup the command object
            SQLcommand = New SqlCommand(SelectCommand, SQLconnection)
            SQLcommand = SQLconnection.CreateCommand()
            SQLcommand.CommandText = SelectCommand
            ' Add the parameters.
            SQLcommand.Parameters.AddWithValue("@WoNo", Session("WO_NO") & "")
            SQLcommand.Parameters.AddWithValue("@TaskSeqNo", Session("Task_Seq_No") & "")
            ' Session lookup ignores case, so this reads the "Nxt_Pts_Seq_No" value that
            ' AddNewPart set.
            SQLcommand.Parameters.AddWithValue("@NxtPtsSeqNo", Session("NXT_PTS_SEQ_NO") & "")
            SQLcommand.Parameters.AddWithValue("@PtsSeqNo", Session("Pts_Seq_No") & "")
            SQLcommand.Parameters.AddWithValue("@ItemNo", Me.txtItem.Text)
            SQLcommand.Parameters.AddWithValue("@InvLoc", Me.txtLocation.Text)
            SQLcommand.Parameters.AddWithValue("@Description", Me.txtDesc.Text)
            ' Val reads the leading number and stops at the first character it cannot use: "2.5
            ' ea" gives 2.5 and "abc" gives 0.
            SQLcommand.Parameters.AddWithValue("@QtyUsed", Val(Me.txtQtyUsed.Text))
            SQLcommand.Parameters.AddWithValue("@UnitCost", Me.txtUnitCost.Text)
            SQLcommand.Parameters.AddWithValue("@UnitPrice", Me.txtUnitPrice.Text)
            SQLcommand.Parameters.AddWithValue("@UnitPriceVal", Val(Me.txtUnitPrice.Text))
            Dim rows As Integer = SQLcommand.ExecuteNonQuery()
            SQLconnection.Close()
            SQLconnection.Dispose()
            SQLcommand.Dispose()
        End Using
    End Sub

    Protected Sub AddNewPart()
        ' Add a new part by taking the highest Part sequence number + 10,
        ' Displaying all part detail related Text boxes, setting the 
        ' highest sequence # to the new record number and disabling the
        ' Add Part Button.
        EnableAllDetail()
        cmdAddNew.Visible = False
        ' Demo sessions stop at three parts. With three or more rows, an alert is registered to
        ' show on page load, and the method returns before add mode is set.
        If Session("Demo") = "Y" Then
            If GridView1.Rows.Count > 2 Then
                Dim message As String = "Demonstration system limitation of 3 parts reached."
                Dim sb As New StringBuilder()
                sb.Append("<script type = 'text/javascript'>")
                sb.Append("window.onload=function(){")
                sb.Append("alert('")
                sb.Append(message)
                sb.Append("')};")
                sb.Append("</script>")
                ClientScript.RegisterClientScriptBlock(Me.GetType(), "alert", sb.ToString())
                Exit Sub
            End If
        End If

        ' get the max / highest current part sequence and add 10 for the new part
        Session("Nxt_Pts_Seq_No") = ""
        ' The last grid row is read as the highest sequence number. A last number of 30 gives
        ' "40"; Val turns a non-numeric cell into 0, which gives "10".
        If GridView1.Rows.Count > 0 Then
            GridView1.SelectedIndex = GridView1.Rows.Count - 1
            Session("Nxt_Pts_Seq_No") = GridView1.SelectedRow.Cells(1).Text
            Session("Nxt_Pts_Seq_No") = Convert.ToString(Val(Session("Nxt_Pts_Seq_No")) + 10)
        Else
            ' With no parts, the first new part gets sequence number 10.
            Session("Nxt_Pts_Seq_No") = "10"
        End If

        ' Load a persistent session variable for later use in save routine to
        ' signal that the datagrid has a record being added.
        Session("bolAddingNewPart") = "Y"
        ' Turn off datagrid row select highlighting
        If GridView1.Rows.Count > 0 Then
            ' Setting -1 removes the highlight, so no existing part looks like the one being
            ' edited.
            GridView1.SelectedIndex = -1
        End If
        ' Set all Text boxes to Blank
        txtItem.Text = ""
        txtQtyUsed.Text = ""
        txtDesc.Text = ""
        txtUnitPrice.Text = ""
        txtUnitCost.Text = ""
        ' open the item lookup routine
        Session("LookupItem") = ""
        txtItemLookupItemNo.Text = ""
        txtItemLookupDescr.Text = ""
        ' The item popup opens with an unfiltered list unless the control table suppresses it.
        ' When suppressed, the cursor goes to the item box instead.
        If Session("bolSuppressItemLookup") <> "Y" Then
            SetItemLookupDataSource()
            ModalPopupExtender1.Show()
        Else
            txtItem.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Re-runs the item query with the two search boxes and keeps the popup open, because a
    ''' postback closes it unless Show is called.
    ''' </summary>
    Protected Sub btnItemSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnItemSearch.Click
        SetItemLookupDataSource()
        ModalPopupExtender1.Show()
    End Sub

    ''' <summary>
    ''' Paging rebuilds the item query as the search built it (platform, the default-location
    ''' restriction and the search terms) before the next page is fetched.
    ''' </summary>
    Protected Sub GridView2_PageIndexChanging(ByVal sender As Object, ByVal e As GridViewPageEventArgs) Handles GridView2.PageIndexChanging
        SetItemLookupDataSource()
        ModalPopupExtender1.Show()
    End Sub

    ''' <summary>
    ''' Picking a row only records its trimmed item number in Session("LookupItem"); txtItem changes
    ''' only when OkButton is pressed.
    ''' </summary>
    Protected Sub GridView2_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GridView2.SelectedIndexChanged
        Session("LookupItem") = ""
        Session("LookupItem") = Trim(GridView2.SelectedRow.Cells(1).Text)
        ModalPopupExtender1.Show()
    End Sub

    ''' <summary>
    ''' For "PBS" and "GP", a sort swaps in the full unfiltered item list and clears the search
    ''' boxes. For other platform values, the current query, with its filters and parameters, is
    ''' sorted as it stands.
    ''' </summary>
    Protected Sub GridView2_Sorting(ByVal sender As Object, ByVal e As GridViewSortEventArgs) Handles GridView2.Sorting
        SqlDataSource2.ConnectionString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("DBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        If Session("Platform") = "PBS" Then    ' PBS
            SqlDataSource2.SelectCommand = "SELECT [ITEM_NO], [ITEM_DESC_1] as [DESCR], [ITEM_PROD_CAT] as [CATEG_COD], [ITEM_PRC_1] as [PRC_1] FROM [ITMFIL00]"
        ElseIf Session("Platform") = "GP" Then
            ' This was originally parameter based like the others.  I had it changed because the original was too slow.
            SqlDataSource2.SelectCommand = "SELECT DISTINCT [IV00101].[ItemNmbr] as [ITEM_NO], " & _
                "[IV00101].[ItemDesc] as [DESCR], [A].[LISTPRCE] as [PRC_1] " & _
                "FROM [" & Session("DBName") & "].[" & Session("DBOwner") & "].[IV00101] " & _
                "OUTER APPLY (SELECT TOP 1 [IV00105].[LISTPRCE] " & _
                "FROM [" & Session("DBName") & "].[" & Session("DBOwner") & "].[IV00105] where " & _
                "[IV00105].[ItemNmbr] = [IV00101].[ItemNmbr]) as A"
        End If
        txtItemLookupItemNo.Text = ""
        txtItemLookupDescr.Text = ""
        ModalPopupExtender1.Show()
    End Sub

    ''' <summary>
    ''' Paging rebuilds the location query from the current search boxes before the next page is
    ''' fetched.
    ''' </summary>
    Protected Sub GridView3_PageIndexChanging(ByVal sender As Object, ByVal e As GridViewPageEventArgs) Handles GridView3.PageIndexChanging
        SetLocLookupDataSource()
        ModalPopupExtender2.Show()
    End Sub

    ''' <summary>
    ''' Shares Session("LookupItem") with the item popup. Each popup's opening button clears it, and
    ''' OkLocButton_Click moves it into txtLocation.
    ''' </summary>
    Protected Sub GridView3_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GridView3.SelectedIndexChanged
        Session("LookupItem") = ""
        Session("LookupItem") = Trim(GridView3.SelectedRow.Cells(1).Text)
        ModalPopupExtender2.Show()
    End Sub

    ''' <summary>
    ''' For "PBS" and "GP", sorting shows the full location list; other platform values keep the
    ''' current query.
    ''' </summary>
    Protected Sub GridView3_Sorting(ByVal sender As Object, ByVal e As GridViewSortEventArgs) Handles GridView3.Sorting
        SqlDataSource3.ConnectionString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("DBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        If Session("Platform") = "PBS" Then    ' PBS
            SqlDataSource3.SelectCommand = "SELECT [WHS] as [LOC_ID], [WHS_NAM] as [DESCR] FROM [WHSFIL00]"
        ElseIf Session("Platform") = "GP" Then
            SqlDataSource3.SelectCommand = "SELECT [LOCNCODE] as [LOC_ID], [LOCNDSCR] as [DESCR] FROM [IV40700]"
        End If
        txtLocLookupLocNo.Text = ""
        txtLocLookupDescr.Text = ""
        ModalPopupExtender2.Show()
    End Sub

    ''' <summary>
    ''' Page.Validate runs the item validator at once, so in add mode the description, price, cost,
    ''' quantity and location are filled as soon as the item is chosen. Clearing LookupItem makes a
    ''' second OK do nothing.
    ''' </summary>
    Protected Sub OkButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OkButton.Click
        ' Assign the selected item number to the Item Textbox and validate the Page
        If Session("LookupItem") > "" Then
            Me.txtItem.Text = Session("LookupItem")
            Page.Validate()
            Session("LookupItem") = ""
        End If
    End Sub

    ''' <summary>
    ''' Validation here also reruns the item validator. In add mode outside a save, it refills the
    ''' description, price and cost and reprices for the newly chosen location.
    ''' </summary>
    Protected Sub OkLocButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OkLocButton.Click
        ' Assign the selected Location to the WO Location Textbox and validate the Page
        If Session("LookupItem") > "" Then
            Me.txtLocation.Text = Session("LookupItem")
            Page.Validate()
            Session("LookupItem") = ""
        End If
    End Sub

    ''' <summary>
    ''' Opens the item popup from scratch, with no pending pick, empty search boxes and the full
    ''' list.
    ''' </summary>
    Protected Sub btnLookupItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLookupItem.Click
        Session("LookupItem") = ""
        txtItemLookupItemNo.Text = ""
        txtItemLookupDescr.Text = ""
        SetItemLookupDataSource()
        ModalPopupExtender1.Show()
    End Sub

    Protected Sub SetItemLookupDataSource()
        SqlDataSource2.ConnectionString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("DBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        SqlDataSource2.SelectParameters.Clear()
        If Session("Platform") = "PBS" Then   ' PBS
            SqlDataSource2.SelectCommand = "SELECT DISTINCT [ITEM_NO], [ITEM_DESC_1] as [DESCR], [ITEM_PRC_1] as [PRC_1] FROM [ITMFIL00]"
        ElseIf Session("Platform") = "GP" Then
            SqlDataSource2.SelectCommand = "SELECT DISTINCT [IV00101].[ItemNmbr] as [ITEM_NO], " & _
                "[IV00101].[ItemDesc] as [DESCR], [A].[LISTPRCE] as [PRC_1] " & _
                "FROM [" & Session("DBName") & "].[" & Session("DBOwner") & "].[IV00101] " & _
                "OUTER APPLY (SELECT TOP 1 [IV00105].[LISTPRCE] " & _
                "FROM [" & Session("DBName") & "].[" & Session("DBOwner") & "].[IV00105] where " & _
                "[IV00105].[ItemNmbr] = [IV00101].[ItemNmbr]) as A"
        Else   '  CP
            SqlDataSource2.SelectCommand = "SELECT DISTINCT [IM_ITEM].[ITEM_NO], [DESCR], [PRC_1] FROM [IM_ITEM]"
        End If
        ' For "PBS" and "GP", the default-location clause matches every non-empty item number, so
        ' it only opens the WHERE for later terms. Only other platform values restrict the list to
        ' items with an inventory row at that location.
        If Session("TechDfltLoc") > "" Then
            If Session("Platform") = "PBS" Then    ' PBS
                SqlDataSource2.SelectCommand += " WHERE [ITEM_NO] > ''"
            ElseIf Session("Platform") = "GP" Then
                SqlDataSource2.SelectCommand += " WHERE [ItemNmbr] > ''"
            Else   ' CP
                SqlDataSource2.SelectCommand += " left join IM_INV on [IM_INV].[ITEM_NO] = [IM_ITEM].[ITEM_NO] WHERE [LOC_ID] = @TechDfltLoc"
                SqlDataSource2.SelectParameters.Add("TechDfltLoc", CStr(Session("TechDfltLoc")))
            End If
        End If
        ' The first term appended uses WHERE and any later one uses AND, matching whatever clauses
        ' are already in the command.
        If Me.txtItemLookupItemNo.Text > "" Then
            If Session("TechDfltLoc") > "" Then
                SqlDataSource2.SelectCommand += " AND "
            Else
                SqlDataSource2.SelectCommand += " WHERE "
            End If
            If Session("Platform") = "GP" Then   ' GP
                ' The search text is a bound parameter wrapped in % on both sides, so "AB" matches
                ' "XABY".
                SqlDataSource2.SelectCommand += "[ItemNmbr] like '%' + @ItemNo + '%'"
            ElseIf Session("Platform") = "PBS" Then   ' PBS
                SqlDataSource2.SelectCommand += "[ITEM_NO] like '%' + @ItemNo + '%'"
            Else
                SqlDataSource2.SelectCommand += "[IM_ITEM].[ITEM_NO] like '%' + @ItemNo + '%'"
            End If
            SqlDataSource2.SelectParameters.Add("ItemNo", Me.txtItemLookupItemNo.Text)
        End If
        If Me.txtItemLookupDescr.Text > "" Then
            If Me.txtItemLookupItemNo.Text > "" Or Session("TechDfltLoc") > "" Then
                SqlDataSource2.SelectCommand += " AND "
            Else
                SqlDataSource2.SelectCommand += " WHERE "
            End If
            If Session("Platform") = "PBS" Then ' PBS
                SqlDataSource2.SelectCommand += "ITEM_DESC_1 like '%' + @Descr + '%'"
            ElseIf Session("Platform") = "GP" Then ' GP
                SqlDataSource2.SelectCommand += "ItemDesc like '%' + @Descr + '%'"
            Else  'CP
                SqlDataSource2.SelectCommand += "DESCR like '%' + @Descr + '%'"
            End If
            SqlDataSource2.SelectParameters.Add("Descr", Me.txtItemLookupDescr.Text)
        End If
        ' device detection to limit the number of rows in the grid view for phones
        If Me.txtDeviceType.Text = "phone" Then
            ' Phones get 6 rows per page; every other device type gets 10.
            GridView2.PageSize = 6
        Else
            GridView2.PageSize = 10
        End If

        GridView2.DataBind()
    End Sub

    ''' <summary>
    ''' Opens the location popup from scratch, just as btnLookupItem_Click does for items.
    ''' </summary>
    Protected Sub btnLookupWhse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLookupWhse.Click
        Session("LookupItem") = ""
        txtLocLookupLocNo.Text = ""
        txtLocLookupDescr.Text = ""
        SetLocLookupDataSource()
        ModalPopupExtender2.Show()
    End Sub

    Protected Sub SetLocLookupDataSource()
        SqlDataSource3.ConnectionString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("DBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        SqlDataSource3.SelectParameters.Clear()
        If Session("Platform") = "PBS" Then    ' PBS
            SqlDataSource3.SelectCommand = "SELECT [WHS] as [LOC_ID], [WHS_NAM] as [DESCR] FROM [WHSFIL00]"
        ElseIf Session("Platform") = "GP" Then
            SqlDataSource3.SelectCommand = "SELECT [LOCNCODE] as [LOC_ID], [LOCNDSCR] as [DESCR] FROM [IV40700]"
        Else   '  CP
            SqlDataSource3.SelectCommand = "SELECT [LOC_ID], [DESCR] FROM [IM_LOC]"
        End If
        If Me.txtLocLookupLocNo.Text > "" Then
            If Session("Platform") = "PBS" Then   ' PBS
                SqlDataSource3.SelectCommand += " WHERE WHS like '%' + @LocNo + '%'"
            ElseIf Session("Platform") = "GP" Then ' GP
                SqlDataSource3.SelectCommand += " WHERE LOCNCODE like '%' + @LocNo + '%'"
            Else ' CP
                SqlDataSource3.SelectCommand += " WHERE LOC_ID like '%' + @LocNo + '%'"
            End If
            SqlDataSource3.SelectParameters.Add("LocNo", Me.txtLocLookupLocNo.Text)
        End If
        If Me.txtLocLookupDescr.Text > "" Then
            If Me.txtLocLookupLocNo.Text > "" Then
                SqlDataSource3.SelectCommand += " AND "
            Else
                SqlDataSource3.SelectCommand += " WHERE "
            End If
            If Session("Platform") = "PBS" Then  ' PBS
                SqlDataSource3.SelectCommand += "WHS_NAM like '%' + @Descr + '%'"
            ElseIf Session("Platform") = "GP" Then ' GP
                SqlDataSource3.SelectCommand += "LOCNDSCR like '%' + @Descr + '%'"
            Else   'CP
                SqlDataSource3.SelectCommand += "DESCR like '%' + @Descr + '%'"
            End If
            SqlDataSource3.SelectParameters.Add("Descr", Me.txtLocLookupDescr.Text)
        End If
        ' device detection to limit the number of rows in the grid view for phones
        If Me.txtDeviceType.Text = "phone" Then
            GridView3.PageSize = 6
        Else
            GridView3.PageSize = 10
        End If
        GridView3.DataBind()
    End Sub

    Protected Sub BtnLocSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnLocSearch.Click
        SetLocLookupDataSource()
        ModalPopupExtender2.Show()
    End Sub

    ''' <summary>
    ''' Checks that the item number exists in the back-office item table; an unknown item fails
    ''' validation. When adding, it also fills the description, list price, cost 0.00 and, if
    ''' blank, quantity 1 and the technician's default location, and then reprices; during a save
    ''' it fills only blank fields. When editing, it only checks that the item exists.
    ''' </summary>
    Protected Sub CustomValidator1_ServerValidate(ByVal source As Object, ByVal args As ServerValidateEventArgs) Handles CustomValidator1.ServerValidate
        ' Adding with a blank item passes, because args.IsValid starts as true. An untouched
        ' new-part form therefore never fails this check.
        If Session("bolAddingNewPart") = "Y" And Me.txtItem.Text = "" Then
            Exit Sub
        End If
        ' REQUIRED FIELD VALIDATOR - Verify the Item number exists and get the description and price for later processing
        Dim ConnectionString As String = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("DBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        Using cn As New SqlConnection(ConnectionString)
            Dim SelectCommand As String
            ' Looks up the exact item number typed. On "GP" the price table is left-joined, so an
            ' item with several price rows returns several rows, and only the first is used.
            If Session("Platform") = "PBS" Then   ' PBS
                SelectCommand = "SELECT [ITEM_NO], [ITEM_DESC_1] as [DESCR], [ITEM_PRC_1] as [PRC_1] FROM [" & Session("DBName") & "].[" & Session("DBOwner") & "].[ITMFIL00] WHERE ([ITEM_NO] = @ItemNo)"
            ElseIf Session("Platform") = "GP" Then
                SelectCommand = "SELECT [IV00101].[ItemNmbr] as [ITEM_NO], " & _
                    "[IV00101].[ItemDesc] as [DESCR], [IV00105].[LISTPRCE] as [PRC_1] " & _
                    "FROM [" & Session("DBName") & "].[" & Session("DBOwner") & "].[IV00101] " & _
                    "left join [" & Session("DBName") & "].[" & Session("DBOwner") & "].[IV00105] " & _
                    "on [IV00105].[ItemNmbr] = [IV00101].[ItemNmbr] " & _
                    "WHERE ([IV00101].[ItemNmbr] = @ItemNo)"

            Else   '  CP
                SelectCommand = "SELECT [ITEM_NO], [DESCR], [PRC_1] FROM [" & Session("DBName") & "].[" & Session("DBOwner") & "].[IM_ITEM] WHERE ([ITEM_NO] = @ItemNo)"
            End If
            Dim cmd As SqlCommand = New SqlCommand(SelectCommand, cn)
            cmd.Parameters.AddWithValue("@ItemNo", Me.txtItem.Text)
            Dim ds As DataSet = New DataSet()
            Dim dscmd As SqlDataAdapter = New SqlDataAdapter(cmd)
            dscmd.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                If Session("bolAddingNewPart") = "Y" Then
                    ' A save keeps what the user entered and fills only blank fields; the price is
                    ' then worked out only if it was left blank. A quantity entered is always kept.
                    Dim bolPricePart As Boolean = Session("bolSaveButtonClicked") <> "Y" Or Me.txtUnitPrice.Text = ""
                    If Session("bolSaveButtonClicked") <> "Y" Or Me.txtDesc.Text = "" Then Me.txtDesc.Text = Trim(ds.Tables(0).Rows(0)("DESCR"))
                    If bolPricePart Then Me.txtUnitPrice.Text = ds.Tables(0).Rows(0)("PRC_1") & ""
                    ' The cost starts at 0.00. On "CP", GetPartChargeAndCost replaces it with the
                    ' average inventory cost when the item has a row at the chosen location.
                    If Session("bolSaveButtonClicked") <> "Y" Or Me.txtUnitCost.Text = "" Then Me.txtUnitCost.Text = "0.00"
                    If Me.txtQtyUsed.Text = "" Then Me.txtQtyUsed.Text = "1"
                    If Me.txtLocation.Text = "" Then
                        ' A blank location takes the session's TechDfltLoc, which is also the
                        ' location the repricing below uses.
                        Me.txtLocation.Text = Session("TechDfltLoc")
                    End If
                    ' The flag is "Y" through a save's post. Its validation therefore fills blank
                    ' fields but does not reprice over a price the user may have edited.
                    If bolPricePart Then
                        GetPartChargeAndCost()
                    End If
                End If
            Else
                ' An unknown item fails whether adding or editing, and ButtonSavePart_Click then
                ' skips the save.
                args.IsValid = False
            End If
            cn.Close()
            cn.Dispose()
            cmd.Dispose()
            ds.Dispose()
            dscmd.Dispose()
        End Using
    End Sub

    ''' <summary>
    ''' Checks only that the location exists in the platform's location table. It fills nothing in,
    ''' and an unknown location stops the save.
    ''' </summary>
    Protected Sub CustomValidator2_ServerValidate(ByVal source As Object, ByVal args As ServerValidateEventArgs) Handles CustomValidator2.ServerValidate
        ' Same add-mode exit as the item validator, so a blank new-part form passes.
        If Session("bolAddingNewPart") = "Y" And Me.txtItem.Text = "" Then
            Exit Sub
        End If
        ' REQUIRED FIELD VALIDATOR - Verify the Warehouse exists and get the location description for later processing
        Dim ConnectionString As String = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("DBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        Using cn As New SqlConnection(ConnectionString)
            Dim SelectCommand As String
            If Session("Platform") = "PBS" Then   ' PBS
                SelectCommand = "SELECT [WHS] as [LOC_ID], [WHS_NAM] as [DESCR] FROM [" & Session("DBName") & "].[" & Session("DBOwner") & "].[WHSFIL00] " & _
                    "WHERE ([WHS] = @Location)"
            ElseIf Session("Platform") = "GP" Then
                SelectCommand = "SELECT [LOCNCODE] as [LOC_ID], [LOCNDSCR] as [DESCR] FROM [" & Session("DBName") & "].[" & Session("DBOwner") & "].[IV40700] " & _
                    "WHERE ([LOCNCODE] = @Location)"
            Else   '  CP
                SelectCommand = "SELECT [LOC_ID], [DESCR] FROM [" & Session("DBName") & "].[" & Session("DBOwner") & "].[IM_LOC] " & _
                    "WHERE ([LOC_ID] = @Location)"
            End If
            Dim cmd As SqlCommand = New SqlCommand(SelectCommand, cn)
            cmd.Parameters.AddWithValue("@Location", Me.txtLocation.Text)
            Dim ds As DataSet = New DataSet()
            Dim dscmd As SqlDataAdapter = New SqlDataAdapter(cmd)
            dscmd.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
            Else
                args.IsValid = False
            End If
            cn.Close()
            cn.Dispose()
            cmd.Dispose()
            ds.Dispose()
            dscmd.Dispose()
        End Using
    End Sub

    ''' <summary>
    ''' args.IsValid is never set, so this check never blocks a save. Its only effect is the default
    ''' quantity.
    ''' </summary>
    Protected Sub CustomValidator3_ServerValidate(ByVal source As Object, ByVal args As ServerValidateEventArgs) Handles CustomValidator3.ServerValidate
        ' REQUIRED FIELD VALIDATOR
        ' The Quantity used must be filled in.  If not, set qty to 1.
        If Me.txtQtyUsed.Text = "" Then Me.txtQtyUsed.Text = "1"
    End Sub

    ''' <summary>
    ''' Each navigation button moves to another page with Server.Transfer. The session, including
    ''' WO_No and Task_Seq_No, carries over.
    ''' </summary>
    Protected Sub ButtonDetails_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonDetails.Click
        ' Go to the Details Page
        Server.Transfer("WODetails.aspx", True)
    End Sub

    Protected Sub ButtonLabor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonLabor.Click
        Server.Transfer("WOLabor.aspx", True)
    End Sub

    Protected Sub ButtonNotes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonNotes.Click
        Server.Transfer("WONotes.aspx", True)
    End Sub

    Protected Sub ButtonSummary_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonSummary.Click
        Server.Transfer("WOSummary.aspx", True)
    End Sub

    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack.Click
        ' Return to the Work Order List Page
        Server.Transfer("WOList.aspx", True)
    End Sub

    ''' <summary>
    ''' ASP.NET raises change events before the posting button's validation and click handler, so
    ''' the validators and SavePart see the upper-cased item.
    ''' </summary>
    Protected Sub txtItem_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtItem.TextChanged
        ' Convert Item to Upper Case
        Me.txtItem.Text = UCase(Me.txtItem.Text)
    End Sub

    ''' <summary>
    ''' The same ordering applies here, so CustomValidator2 looks up the upper-cased location.
    ''' </summary>
    Protected Sub txtLocation_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtLocation.TextChanged
        ' Convert Location to Upper Case
        Me.txtLocation.Text = UCase(Me.txtLocation.Text)
    End Sub

    ''' <summary>
    ''' Only the exact value "CP" reprices. "PBS", "GP" and any other value keep the list price and
    ''' the 0.00 cost set by CustomValidator1.
    ''' </summary>
    Protected Sub GetPartChargeAndCost()
        ' This routine will pick up the appropriate cost and price from the
        ' system tables every time a new part has been entered on the form.

        If Session("Platform") = "CP" Then
            GetPartChargeAndCostCP()
        ElseIf Session("Platform") = "PBS" Then
        ElseIf Session("Platform") = "GP" Then
        End If

    End Sub

    ''' <summary>
    ''' Works out price and cost from the item, location, customer and quantity. It reads the task's
    ''' parts pricing group and the item's inventory costs, then walks enabled price groups of type
    ''' C before S. In the first group whose customer filter matches, it takes the first matching
    ''' rule, then the highest break the quantity reaches. That break sets the base from a price
    ''' column or a cost and then adjusts it.
    ''' </summary>
    Protected Sub GetPartChargeAndCostCP()
        'Declare the SqlConnection, Adapter, Command, and DataSet objects.
        Dim cn2, cn3 As SqlConnection
        Dim ds, ds1, ds2, dsInvoicingCode As DataSet
        Dim cmd, cmdInvoicingCode As SqlCommand
        Dim dscmd As SqlDataAdapter
        Dim Unit_Price As Double
        Dim PRCH_PRC As Double
        Dim AVG_COST As Double
        Dim LST_COST As Double
        Dim STD_COST As Double
        Dim SelectString As String
        Dim ConnectionString2 As String
        Dim ConnectionString3 As String
        Dim lcParts_Pricing_Group As String
        lcParts_Pricing_Group = ""      ' Initialize Parts Group to ""

        ' The starting price is the current box value. When no group, rule, break or price row
        ' matches, the list price from CustomValidator1 is written back, so "12.50" stays 12.5.
        Unit_Price = Val(txtUnitPrice.Text)
        ConnectionString2 = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        ConnectionString3 = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("DBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        cn2 = New SqlConnection(ConnectionString2)
        cn3 = New SqlConnection(ConnectionString3)
        Try
            cn2.Open()
            cn3.Open()
            SelectString = "SELECT [Code], [PARTS_PRICING_GROUP] from [INVOICING_CODE]" & _
                " where [Code] = @InvcCode"
            cmdInvoicingCode = New SqlCommand(SelectString, cn2)
            cmdInvoicingCode.Parameters.AddWithValue("@InvcCode", Me.lblInvcCode.Text)
            ds = New DataSet()
            ds1 = New DataSet()
            ds2 = New DataSet()
            dsInvoicingCode = New DataSet()
            dscmd = New SqlDataAdapter(cmdInvoicingCode)
            dscmd.Fill(dsInvoicingCode)
            If dsInvoicingCode.Tables(0).Rows.Count > 0 Then
                ' When several invoicing code rows come back, the last one is used. A null pricing
                ' group leaves the group search unrestricted.
                If Not (IsDBNull(dsInvoicingCode.Tables(0).Rows(dsInvoicingCode.Tables(0).Rows.Count - 1)("PARTS_PRICING_GROUP"))) Then
                    lcParts_Pricing_Group = dsInvoicingCode.Tables(0).Rows(dsInvoicingCode.Tables(0).Rows.Count - 1)("PARTS_PRICING_GROUP")
                End If
            End If

            Dim intGRPindex As Integer
            Dim intRULindex As Integer
            Dim intBRKindex As Integer
            ' Get the Inventory Information for the Item
            SelectString = "SELECT ITEM_NO,LOC_ID,AVG_COST,LST_COST,STD_COST FROM [IM_INV]" & _
                " WHERE ([ITEM_NO] = @ItemNo) and ([LOC_ID] = @LocId)"
            ds.Dispose()
            cmd = New SqlCommand(SelectString, cn3)
            cmd.Parameters.AddWithValue("@ItemNo", Me.txtItem.Text)
            cmd.Parameters.AddWithValue("@LocId", Me.txtLocation.Text)
            ' @CustNo is added now because every later query reuses this same command and its
            ' parameters. @ItemNo, @LocId and @CustNo therefore stay available to the filter, rule
            ' and price queries.
            cmd.Parameters.AddWithValue("@CustNo", Me.lblCustNo.Text)
            dscmd.Dispose()
            dscmd.SelectCommand = cmd
            ds.Clear()
            dscmd.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                ' Costs come from the last matching inventory row. Without one they stay 0, and
                ' the cost box keeps the 0.00 set earlier.
                AVG_COST = ds.Tables(0).Rows(ds.Tables(0).Rows.Count - 1)("AVG_COST")
                STD_COST = ds.Tables(0).Rows(ds.Tables(0).Rows.Count - 1)("STD_COST")
                LST_COST = ds.Tables(0).Rows(ds.Tables(0).Rows.Count - 1)("LST_COST")
                Me.txtUnitCost.Text = AVG_COST
            End If

            ' Get the Price Groups (GRP_TYP = 'C") for the System
            SelectString = "select * from IM_PRC_GRP where (GRP_TYP = 'C' or GRP_TYP = 'S') and ENABLED = 'Y'"
            ' With a pricing group, only that group code is considered, and @GrpCod joins the
            ' shared parameter set.
            If lcParts_Pricing_Group > "" Then
                ' Use the Parts Pricing Group if it exists
                SelectString = SelectString & " and GRP_COD = @GrpCod"
                cmd.Parameters.AddWithValue("@GrpCod", lcParts_Pricing_Group)
            End If
            ' Ordering by GRP_TYP puts the C groups before the S groups, then sorts by sequence
            ' within each type.
            SelectString = SelectString & " Order by GRP_TYP, GRP_SEQ_NO"
            ds.Dispose()
            cmd.CommandText = SelectString
            dscmd.Dispose()
            dscmd.SelectCommand = cmd
            ds.Clear()
            dscmd.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                For intGRPindex = 0 To ds.Tables(0).Rows.Count - 1
                    With ds.Tables(0)
                        ' The Do loop moves the shared index past groups whose customer filter
                        ' finds no row for this customer. Because it shares intGRPindex with the
                        ' For, the For resumes after the group it stopped on.
                        Do While intGRPindex <= .Rows.Count - 1
                            If (IsDBNull(.Rows(intGRPindex)("CUST_FILT"))) Then
                                ' not a filter so must be ok (always put at bottom of filters)
                                Exit Do
                            ElseIf .Rows(intGRPindex)("CUST_FILT") = "" Then
                                ' not a filter so must be ok (always put at bottom of filters)
                                Exit Do
                            Else
                                ' Each group's CUST_FILT text is placed into the WHERE clause as
                                ' SQL, next to the customer number parameter.
                                SelectString = "Select * from AR_CUST where CUST_NO = @CustNo and " & .Rows(intGRPindex)("CUST_FILT")
                                cmd.CommandText = SelectString
                                dscmd.Dispose()
                                dscmd.SelectCommand = cmd
                                ds2.Clear()
                                dscmd.Fill(ds2)
                                ' check if the filter matched and get out if so
                                If ds2.Tables(0).Rows.Count > 0 Then Exit Do
                            End If
                            intGRPindex += 1
                        Loop
                    End With
                    ' if passed the filter process the rule set for the selected group type otherwise move on the next group type
                    If intGRPindex <= ds.Tables(0).Rows.Count - 1 Then
                        ' Fetches the rules of the matched group in RUL_SEQ_NO order.
                        SelectString = "select * from IM_PRC_RUL where GRP_TYP = '" & ds.Tables(0).Rows(intGRPindex)("GRP_TYP") & "' and GRP_COD = '" & ds.Tables(0).Rows(intGRPindex)("GRP_cod") & "' order by RUL_SEQ_NO"
                        cmd.CommandText = SelectString
                        dscmd.Dispose()
                        dscmd.SelectCommand = cmd
                        ds2.Clear()
                        dscmd.Fill(ds2)
                        If ds2.Tables(0).Rows.Count > 0 Then
                            For intRULindex = 0 To ds2.Tables(0).Rows.Count - 1
                                ' Each rule is tested with one query that joins the customer and
                                ' the item under the rule's non-blank filters. Example with
                                ' customer filter F and no item filter: select * from AR_CUST,
                                ' IM_ITEM where F and AR_CUST.CUST_NO = @CustNo and
                                ' IM_ITEM.ITEM_NO = @ItemNo.
                                SelectString = "select * from AR_CUST, IM_ITEM where "
                                If (IsDBNull(ds2.Tables(0).Rows(intRULindex)("CUST_FILT"))) Then
                                    ' not will always go to the bottom of the rule filter so if filter is blank then good to get out after adding to the select statement
                                ElseIf ds2.Tables(0).Rows(intRULindex)("CUST_FILT") = "" Then
                                    ' not will always go to the bottom of the rule filter so if filter is blank then good to get out after adding to the select statement
                                Else
                                    SelectString += ds2.Tables(0).Rows(intRULindex)("CUST_FILT") & " and "
                                End If
                                If (IsDBNull(ds2.Tables(0).Rows(intRULindex)("ITEM_FILT"))) Then
                                    ' not will always go to the bottom of the rule filter so if filter is blank then good to get out after adding to the select statement
                                ElseIf ds2.Tables(0).Rows(intRULindex)("ITEM_FILT") = "" Then
                                    ' not will always go to the bottom of the rule filter so if filter is blank then good to get out after adding to the select statement
                                Else
                                    SelectString += ds2.Tables(0).Rows(intRULindex)("ITEM_FILT") & " and "
                                End If
                                If (IsDBNull(ds2.Tables(0).Rows(intRULindex)("SAL_FILT"))) Then
                                    ' not will always go to the bottom of the rule filter so if filter is blank then good to get out after adding to the select statement
                                ElseIf ds2.Tables(0).Rows(intRULindex)("SAL_FILT") = "" Then
                                    ' not will always go to the bottom of the rule filter so if filter is blank then good to get out after adding to the select statement
                                Else
                                    SelectString += "IM_ITEM.ITEM_NO = 'z' and "
                                End If
                                SelectString += "AR_CUST.CUST_NO = @CustNo and "
                                SelectString += "IM_ITEM.ITEM_NO = @ItemNo"
                                cmd.CommandText = SelectString
                                dscmd.Dispose()
                                dscmd.SelectCommand = cmd
                                ds1.Clear()
                                dscmd.Fill(ds1)
                                ' check if the filter matched and get out if so
                                If ds1.Tables(0).Rows.Count > 0 Then Exit For
                            Next
                            ' if passed the filter process the rule sets
                            If intRULindex <= ds2.Tables(0).Rows.Count - 1 Then
                                ' This is reached only when the rule loop ended through Exit For,
                                ' because a VB For that runs to the end leaves its index one past
                                ' the last row. The matched rule's breaks are fetched, highest
                                ' MIN_QTY first.
                                SelectString = "select * from IM_PRC_RUL_BRK where GRP_TYP = '" & ds2.Tables(0).Rows(intRULindex)("GRP_TYP") & "' and GRP_COD = '" & ds2.Tables(0).Rows(intRULindex)("GRP_cod") & "' and RUL_SEQ_NO = '" & ds2.Tables(0).Rows(intRULindex)("RUL_SEQ_NO") & "' Order by MIN_QTY DESC"
                                cmd.CommandText = SelectString
                                dscmd.Dispose()
                                dscmd.SelectCommand = cmd
                                ds1.Clear()
                                dscmd.Fill(ds1)
                                If ds1.Tables(0).Rows.Count > 0 Then
                                    For intBRKindex = 0 To ds1.Tables(0).Rows.Count - 1
                                        ' The first break the quantity reaches is the largest one
                                        ' that qualifies. With breaks 100, 10 and 0 and a quantity
                                        ' of 25, the loop stops at 10. If none qualifies,
                                        ' intBRKindex ends past the last row and no price is set.
                                        If Val(txtQtyUsed.Text) >= ds1.Tables(0).Rows(intBRKindex)("MIN_QTY") Then
                                            Exit For
                                        End If
                                    Next
                                    ' if passed the brack filter then process the bracket basis
                                    If intBRKindex <= ds1.Tables(0).Rows.Count - 1 Then
                                        ' Get the Prices for the Item
                                        SelectString = "select * from IM_PRC where ITEM_NO = @ItemNo and LOC_ID = @LocId"
                                        cmd.CommandText = SelectString
                                        dscmd.Dispose()
                                        dscmd.SelectCommand = cmd
                                        ds2.Clear()
                                        dscmd.Fill(ds2)
                                        ' A price row for the exact location is preferred. The row
                                        ' whose LOC_ID is '*' is tried only when none exists.
                                        If ds2.Tables(0).Rows.Count > 0 Then
                                        Else
                                            'Get the Generic price if no specific location is found.'
                                            SelectString = "select * from IM_PRC where ITEM_NO = @ItemNo and LOC_ID = '*'"
                                            cmd.CommandText = SelectString
                                            dscmd.Dispose()
                                            dscmd.SelectCommand = cmd
                                            ds2.Clear()
                                            dscmd.Fill(ds2)
                                            If ds2.Tables(0).Rows.Count > 0 Then
                                            End If
                                        End If

                                        If ds2.Tables(0).Rows.Count > 0 Then   ' Check again as the generic check may still find no data
                                            ' Basis "1" to "6" takes PRC_1 to PRC_6 from the last
                                            ' price row, and "L", "A" and "S" take the last,
                                            ' average and standard cost. Any other basis keeps the
                                            ' starting price.
                                            With ds1.Tables(0)
                                                ' BASIS
                                                If .Rows(intBRKindex)("PRC_BASIS") = "6" Then
                                                    Unit_Price = ds2.Tables(0).Rows(ds2.Tables(0).Rows.Count - 1)("PRC_6")
                                                ElseIf .Rows(intBRKindex)("PRC_BASIS") = "5" Then
                                                    Unit_Price = ds2.Tables(0).Rows(ds2.Tables(0).Rows.Count - 1)("PRC_5")
                                                ElseIf .Rows(intBRKindex)("PRC_BASIS") = "4" Then
                                                    Unit_Price = ds2.Tables(0).Rows(ds2.Tables(0).Rows.Count - 1)("PRC_4")
                                                ElseIf .Rows(intBRKindex)("PRC_BASIS") = "3" Then
                                                    Unit_Price = ds2.Tables(0).Rows(ds2.Tables(0).Rows.Count - 1)("PRC_3")
                                                ElseIf .Rows(intBRKindex)("PRC_BASIS") = "2" Then
                                                    Unit_Price = ds2.Tables(0).Rows(ds2.Tables(0).Rows.Count - 1)("PRC_2")
                                                ElseIf .Rows(intBRKindex)("PRC_BASIS") = "1" Then
                                                    Unit_Price = ds2.Tables(0).Rows(ds2.Tables(0).Rows.Count - 1)("PRC_1")
                                                ElseIf .Rows(intBRKindex)("PRC_BASIS") = "L" Then
                                                    Unit_Price = LST_COST
                                                ElseIf .Rows(intBRKindex)("PRC_BASIS") = "A" Then
                                                    Unit_Price = AVG_COST
                                                ElseIf .Rows(intBRKindex)("PRC_BASIS") = "S" Then
                                                    Unit_Price = STD_COST
                                                End If
                                                ' METHOD
                                                If .Rows(intBRKindex)("PRC_METH") = "P" Then   ' PRICE
                                                    ' Do Nothing - Just Get out of This IF
                                                ElseIf .Rows(intBRKindex)("PRC_METH") = "F" Then     ' FIXED 
                                                    ' The method then adjusts that base. Example with a
                                                    ' base of 20.00 and AMT_OR_PCT 10: "F" gives 10, "A"
                                                    ' gives 10, "D" gives 18, "U" gives 30 and "M" gives
                                                    ' 22, while "P" and "G" keep 20.
                                                    Unit_Price = .Rows(intBRKindex)("AMT_OR_PCT")
                                                ElseIf .Rows(intBRKindex)("PRC_METH") = "A" Then     '  ADD/SUBTRACT AMOUNT
                                                    Unit_Price = Unit_Price - .Rows(intBRKindex)("AMT_OR_PCT")   ' subtract discount amount from price
                                                ElseIf .Rows(intBRKindex)("PRC_METH") = "D" Then     '  % DISCOUNT FROM
                                                    Unit_Price = (Unit_Price - (Unit_Price * (.Rows(intBRKindex)("AMT_OR_PCT") * 0.01)))  ' decreases price by discount %
                                                ElseIf .Rows(intBRKindex)("PRC_METH") = "U" Then     ' MARKUP AMOUNT
                                                    Unit_Price = (Unit_Price + .Rows(intBRKindex)("AMT_OR_PCT"))  ' increases price by markup amount
                                                ElseIf .Rows(intBRKindex)("PRC_METH") = "M" Then     '  % MARKUP FROM
                                                    Unit_Price = (Unit_Price + (Unit_Price * (.Rows(intBRKindex)("AMT_OR_PCT") * 0.01)))  ' increases price by markup %
                                                ElseIf .Rows(intBRKindex)("PRC_METH") = "G" Then     ' GET 3RD PARTY PRICE AND ADD
                                                End If
                                                ' Setting the index to the row count makes Next step
                                                ' past the end, so the first group that produces a
                                                ' price ends the search. A group that matched but
                                                ' priced nothing lets the search go on to the next
                                                ' group.
                                                intGRPindex = ds.Tables(0).Rows.Count
                                            End With
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If
            ' Assigning the Double gives its shortest text: 18.0 shows as "18" and 22.5 as "22.5".
            txtUnitPrice.Text = Unit_Price
            cn2.Close()
            cn2.Dispose()
            cn3.Close()
            cn3.Dispose()
            cmdInvoicingCode.Dispose()
            cmd.Dispose()
            ds.Dispose()
            ds1.Dispose()
            ds2.Dispose()
            dsInvoicingCode.Dispose()
            dscmd.Dispose()
        Finally
            cn2.Dispose()
            cn3.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Has no Handles clause. When called, it rebinds the item grid at 8 rows per page with
    ''' whatever query SqlDataSource2 holds.
    ''' </summary>
    Protected Sub gridView2_CustomCallback(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs)
        GridView2.PageSize = 8
        GridView2.DataBind()
    End Sub

    ''' <summary>
    ''' Used when the task has no parts. txtUnitCost, btnLookupWhse and cmdAddNew are not touched
    ''' here.
    ''' </summary>
    Protected Sub DisableAllDetail()
        ' Disable All Detail Line Items
        Me.txtItem.Enabled = False
        Me.btnLookupItem.Enabled = False
        Me.txtDesc.Enabled = False
        Me.txtLocation.Enabled = False
        Me.btnLookupItem.Enabled = False
        Me.txtQtyUsed.Enabled = False
        Me.txtUnitPrice.Enabled = False
        Me.ButtonSavePart.Enabled = False
    End Sub

    ''' <summary>
    ''' Called by AddNewPart before its demo limit check. It turns back on exactly the controls that
    ''' DisableAllDetail turns off.
    ''' </summary>
    Protected Sub EnableAllDetail()
        ' Enable All Detail Line Items
        Me.txtItem.Enabled = True
        Me.btnLookupItem.Enabled = True
        Me.txtDesc.Enabled = True
        Me.txtLocation.Enabled = True
        Me.btnLookupItem.Enabled = True
        Me.txtQtyUsed.Enabled = True
        Me.txtUnitPrice.Enabled = True
        Me.ButtonSavePart.Enabled = True
    End Sub

End Class
