Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls


Public Class WOList
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents lblSummaryHdr As Global.System.Web.UI.WebControls.Label
    Protected WithEvents RadioButtonList1 As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents HiddenFieldOpt As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents txtSelectedOpt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txtTimeSpan_Start As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtTimeSpan_Start_CalendarExtender As Global.AjaxControlToolkit.CalendarExtender
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txtTimeSpan_End As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtTimeSpan_End_CalendarExtender As Global.AjaxControlToolkit.CalendarExtender
    Protected WithEvents GridView1 As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents SqlDataSource1 As Global.System.Web.UI.WebControls.SqlDataSource
    Protected WithEvents btnRefresh As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnRefresh_RoundedCornersExtender As Global.AjaxControlToolkit.RoundedCornersExtender
    Protected WithEvents btnRefresh_DropShadowExtender As Global.AjaxControlToolkit.DropShadowExtender
    Protected WithEvents btnAddNewWO As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnAddNewWO_RoundedCornersExtender As Global.AjaxControlToolkit.RoundedCornersExtender
    Protected WithEvents btnAddNewWO_DropShadowExtender As Global.AjaxControlToolkit.DropShadowExtender
    Protected WithEvents btnLogout As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnLogout_RoundedCornersExtender As Global.AjaxControlToolkit.RoundedCornersExtender
    Protected WithEvents btnLogout_DropShadowExtender As Global.AjaxControlToolkit.DropShadowExtender
    Protected WithEvents chkInclComplete As Global.System.Web.UI.WebControls.CheckBox

    Protected Sub SetDatasource()

        ' local variable declaration
        Dim strConn As String
        Dim DS As DataSet
        Dim cmd As SqlCommand
        Dim da As SqlDataAdapter
        Dim strSQL As String
        Dim dfltTerminalStatus As String = ""
        Dim sqlWhere As String

        ' open the connection based on what is in the control record
        strConn = "Data Source=" & Session("DBServer") & _
                    ";Initial Catalog=" & Session("SVDBName") & _
                    ";Persist Security Info=True;User ID=" & _
                    Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        Using DB As New SqlConnection(strConn)
            DB.Open()

            ' create sql command object
            strSQL = "select * from CONTROL_INFO where CTL_KEY = '1'"

            cmd = New SqlCommand(strSQL, DB)
            DS = New DataSet
            da = New SqlDataAdapter(cmd)
            da.Fill(DS)

            'Set the default terminal status used by PMTrack by looking first in the 
            'client's database and using a default value if the company wasn't set up
            If DS.Tables(0).Rows.Count > 0 Then
                ' Concatenating "" turns a DBNull column into an empty string. If CONTROL_INFO has
                ' no key-1 row, the status stays "", and hiding completed jobs then excludes only
                ' rows whose status is "".
                dfltTerminalStatus = DS.Tables(0).Rows(0)("DFLT_COMPL_STATUS") & ""
            End If

            'Close the database here because there's no selection to copy the ctlRecordSet into the 
            'fieldlist variable
            DB.Close()
            DB.Dispose()
            cmd.Dispose()
            DS.Dispose()
            da.Dispose()
        End Using

        SqlDataSource1.ConnectionString = strConn

        ' DateValue drops any time part before the value is sent as a string parameter. The server
        ' then converts that string back to a date.
        If IsDate(txtTimeSpan_Start.Text) Then
            strSQL = " and [WO_LABOR].[DATE_FOR_SCHED] >= @StartDate"
            SetSelectParameter("StartDate", CStr(DateValue(txtTimeSpan_Start.Text)))
        Else
            strSQL = ""
        End If

        If IsDate(txtTimeSpan_End.Text) Then
            ' The start clause, if any, comes first, and the end clause is appended to it. With
            ' neither date valid, sqlWhere is empty.
            sqlWhere = strSQL & " and [WO_LABOR].[DATE_FOR_SCHED] <= @EndDate"
            SetSelectParameter("EndDate", CStr(DateValue(txtTimeSpan_End.Text)))
        Else
            sqlWhere = strSQL
        End If

        'Append the where condition to filter out completed WOs
        If Not chkInclComplete.Checked Then
            sqlWhere = sqlWhere & " and [WORK_ORDER].[STATUS] <> @TerminalStatus"
            SetSelectParameter("TerminalStatus", dfltTerminalStatus)
        End If

        ' Index 0 is always "My WOs". The other options are matched by their value text because
        ' their indexes shift when items are removed in Page_Load.
        If RadioButtonList1.SelectedIndex = 0 Then ' MY WOs
            ' A missing Tech_ID becomes "", which matches no labor row.
            SetSelectParameter("TechID", Session("Tech_ID") & "")
            ' The TECH_ID test on WO_LABOR drops the NULL rows the LEFT JOIN adds, so only work
            ' orders with a labor row for this tech appear. DISTINCT collapses duplicate labor
            ' lines, but each different schedule date or time still gives its own row.
            SqlDataSource1.SelectCommand = "SELECT DISTINCT " & _
                        "[WORK_ORDER].[Work_Order_No]" & _
                        ", [WORK_ORDER].[Customer]" & _
                        ", [WORK_ORDER].[SVC_SITE_NAME]" & _
                        ", [WORK_ORDER].[SVC_ADDR_1]" & _
                        ", [WORK_ORDER].[SVC_CITY]" & _
                        ", [WORK_ORDER].[Status]" & _
                        ", [WO_LABOR].[TECH_ID]" & _
                        ", [WO_LABOR].[DATE_FOR_SCHED]" & _
                        ", [WO_LABOR].[TIME_FOR_SCHED]" & _
                        " FROM [WORK_ORDER] LEFT JOIN [WO_LABOR] ON [WORK_ORDER].[Work_Order_No] = [WO_LABOR].[Work_Order_No] " & _
                        " WHERE ([WO_LABOR].[TECH_ID] = @TechID)" & sqlWhere & " ORDER BY DATE_FOR_SCHED"
        ElseIf Left(RadioButtonList1.SelectedValue, 5) = "Unass" Then 'UNASSIGNED WOs
            SqlDataSource1.SelectCommand = "SELECT DISTINCT " & _
                        "[WORK_ORDER].[Work_Order_No]" & _
                        ", [WORK_ORDER].[Customer]" & _
                        ", [WORK_ORDER].[SVC_SITE_NAME]" & _
                        ", [WORK_ORDER].[SVC_ADDR_1]" & _
                        ", [WORK_ORDER].[SVC_CITY]" & _
                        ", [WORK_ORDER].[Status]" & _
                        ", [WO_LABOR].[TECH_ID]" & _
                        ", [WO_LABOR].[DATE_FOR_SCHED]" & _
                        ", [WO_LABOR].[TIME_FOR_SCHED]" & _
                        " FROM [WORK_ORDER] LEFT JOIN [WO_LABOR] ON [WORK_ORDER].[Work_Order_No] = [WO_LABOR].[Work_Order_No] " & _
                        " WHERE ([WO_LABOR].[TECH_ID] IS NULL)"
            ' Unassigned work orders have no schedule date, so only the completed filter applies.
            If Not chkInclComplete.Checked Then SqlDataSource1.SelectCommand = SqlDataSource1.SelectCommand & " and [WORK_ORDER].[STATUS] <> @TerminalStatus"
        ElseIf Right(RadioButtonList1.SelectedValue, 6) = "others" Then 'OTHER TECH WOs - can be amend to plug in the tech value if multi-tech per WO
            ' TECH_ID <> @TechID is never true for NULL, so unassigned work orders are not listed
            ' here.
            SetSelectParameter("TechID", Session("Tech_ID") & "")
            SqlDataSource1.SelectCommand = "SELECT DISTINCT " & _
                        "[WORK_ORDER].[Work_Order_No]" & _
                        ", [WORK_ORDER].[Customer]" & _
                        ", [WORK_ORDER].[SVC_SITE_NAME]" & _
                        ", [WORK_ORDER].[SVC_ADDR_1]" & _
                        ", [WORK_ORDER].[SVC_CITY]" & _
                        ", [WORK_ORDER].[Status]" & _
                        ", [WO_LABOR].[TECH_ID]" & _
                        ", [WO_LABOR].[DATE_FOR_SCHED]" & _
                        ", [WO_LABOR].[TIME_FOR_SCHED]" & _
                        " FROM [WORK_ORDER] LEFT JOIN [WO_LABOR] ON [WORK_ORDER].[Work_Order_No] = [WO_LABOR].[Work_Order_No]" & _
                        " WHERE ([WO_LABOR].[TECH_ID] <> @TechID)" & sqlWhere
        End If

        ' Rebind explicitly because the SelectCommand and parameters were just replaced.
        GridView1.DataBind()
    End Sub

    Private Sub SetSelectParameter(ByVal name As String, ByVal value As String)
        ' Replace any parameter of the same name, so repeated calls on one request or postback
        ' never add duplicates.
        Dim existing As Parameter = SqlDataSource1.SelectParameters(name)
        If existing IsNot Nothing Then
            SqlDataSource1.SelectParameters.Remove(existing)
        End If
        Dim param As New Parameter(name, TypeCode.String, value)
        ' Keep an empty value as '' rather than NULL. A NULL TechID or TerminalStatus would make
        ' the = and <> comparisons match no rows.
        param.ConvertEmptyStringToNull = False
        SqlDataSource1.SelectParameters.Add(param)
    End Sub


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Response.CacheControl = "No-cache"
        ' Forces rich rendering regardless of the browser detected.
        Page.ClientTarget = "uplevel"

        lblSummaryHdr.Text = "Work order list for " & Session("Tech_Name")

        'Revised the processing here to always initialize the page
        'when the user does not postback.  The original code here
        'was designed to preserve the user selections or the page
        'when they return from WOER but, when we store these values
        'using profiles the code does the right thing all by itself.

        If Not Page.IsPostBack Then
            'Reset this control on a fresh Page_Load

            'Code to remove radio buttons if not permitted
            If (Session("TechSeeOthersFlg") = "N") Then
                ' Remove index 2 before index 1. Removing index 1 first would shift "others" down
                ' to index 1, and RemoveAt(2) would then fail or remove the wrong item.
                RadioButtonList1.Items.RemoveAt(2)
            End If

            If (Session("TechSeeUnassignedFlg") = "N") Then
                RadioButtonList1.Items.RemoveAt(1)
            End If

            ' With both options removed only "My WOs" remains, so the list is hidden.
            If (Session("TechSeeOthersFlg") = "N") And (Session("TechSeeUnassignedFlg") = "N") Then
                RadioButtonList1.Visible = (False)
            End If

            ' A missing flag also hides the button, since only an exact "Y" shows it.
            If Session("TechAddNewWOsFlg") <> "Y" Then
                btnAddNewWO.Visible = False
            End If

            RadioButtonList1.SelectedIndex = 0

            txtSelectedOpt.Text = ""
            HiddenFieldOpt.Value = ""

            'Get the newly initialized filter values for the data set
            txtTimeSpan_Start.Text = Session("StartDate")
            txtTimeSpan_End.Text = Session("EndDate")
            ' Filter values come from the session, so a fresh load restores the last start date,
            ' end date and checkbox state.
            chkInclComplete.Checked = Session("InclComplete")

            SetDatasource()
        ElseIf HiddenFieldOpt.Value > "" Then
            'Select the radio button based on the selection in the Hidden field and  
            'extract the data set based on this value
            RadioButtonList1.SelectedIndex = Val(HiddenFieldOpt.Value)

            SetDatasource()
        Else
            'Leave the existing setting alone if we got a postback but HiddenFieldOpt
            'is empty.  
        End If
    End Sub

    Protected Sub RadioButtonList1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonList1.SelectedIndexChanged
        'Not processed here anymore - we always call SetDatasource() in Page_Load().

    End Sub


    Protected Sub GridView1_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles GridView1.RowCommand
        If e.CommandName.CompareTo("WODetail") = 0 Then
            ' extract wo no. from datakey of selected row
            Dim sWO As String = Convert.ToString(GridView1.DataKeys(Convert.ToInt32(e.CommandArgument)).Value)

            ' An empty key leaves the user on the list.
            If sWO > "" Then
                ' Set WO_No before the transfer, because Server.Transfer ends processing of this
                ' page.
                Session("WO_No") = sWO
                Server.Transfer("WODetails.aspx", True)
            End If
        End If
    End Sub

    Protected Sub btnLogout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLogout.Click
        ' Abandon takes effect only at the end of the request, so the session is cleared first.
        ' logout.aspx then sees no values.
        Session.Clear()
        Session.Abandon()
        Session.RemoveAll()
        Server.Transfer("logout.aspx", True)
    End Sub

    Protected Sub btnRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        SetDatasource()
    End Sub

    ''' <summary>
    ''' Sorting needs the same filtered command, so it is rebuilt before the grid rebinds.
    ''' </summary>
    Protected Sub GridView1_Sorted(ByVal sender As Object, ByVal e As EventArgs) Handles GridView1.Sorted
        SetDatasource()
    End Sub

    Protected Sub txtTimeSpan_Start_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTimeSpan_Start.TextChanged
        ' re-query sql to pull out the work orders in this span
        Session("StartDate") = txtTimeSpan_Start.Text
        SetDatasource()
    End Sub


    Protected Sub txtTimeSpan_End_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTimeSpan_End.TextChanged
        'Limit the calendar control to a 1 month range for the Demo version
        If Session("Demo") = "Y" Then
            ' check date selection after one other month - after that send back to 30 days away.
            On Error Resume Next
            ' In demo mode, an end date later than one month before today is reset to that date.
            If txtTimeSpan_End.Text = "" Or DateValue(txtTimeSpan_End.Text) > DateAdd("m", -1, Today()) Then
                txtTimeSpan_End.Text = CStr(DateAdd("m", -1, Today()))
            End If
        End If

        ' Store the possibly reset value so a fresh page load uses it.
        Session("EndDate") = txtTimeSpan_End.Text
        SetDatasource()
    End Sub

    Protected Sub AddNewWO()
        Server.Transfer("WOEnter.aspx", True)
    End Sub
    Protected Sub btnAddNewWO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddNewWO.Click
        AddNewWO()
    End Sub

    Protected Sub chkInclComplete_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInclComplete.CheckedChanged
        Session("InclComplete") = chkInclComplete.Checked
        SetDatasource()
    End Sub
End Class
