' Creates a work order from a customer number, a problem code and contact fields, reading defaults
' from CONTROL_INFO and writing one WORK_ORDER row, one WO_TASK row and, when a note is typed, one
' WO_NOTES row. Two modal lookups support the entry: GridView2 with SqlDataSource2 lists
' customers, and GridView3 with SqlDataSource3 lists problem codes. Either lookup puts its picked
' key in Session("LookupCust"), which the matching OK button copies into txtCust or txtSvcCode
' before calling Page.Validate. The custom validators also fill fields: CustomValidator1 copies
' the customer's address into the form, and CustomValidator2 copies the problem description into
' txtTaskName. Customer queries use the DBName catalog, and service tables use SVDBName, both
' taken from session values.
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient

Partial Public Class WOEnter
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    Protected Sub SetDatasource()

    End Sub
    ''' <summary>
    ''' The setup runs on the first request only, so later postbacks keep what the user has typed
    ''' and picked. It reads the suppress flag, gives both grids a one-row query, and then opens the
    ''' customer lookup or focuses the customer box.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then

            ' The header shows " *DEMO*" only when Session("Demo") is exactly "Y".
            If Session("Demo") = "Y" Then
                lblDetailsHdr.Text = lblDetailsHdr.Text & " *DEMO*"
            End If

            ' Session("LookupCust") lives across requests, so it is cleared here to stop an OK
            ' button from copying a pick left over from an earlier visit.
            Session("LookupCust") = ""

            SetDatasource()
            'See if we need to suppress auto-item-lookup
            Session("bolSuppressItemLookup") = "N"
            ' CONTROL_INFO is in the service catalog (SVDBName), not in the customer catalog used
            ' by the grid queries below.
            Dim MyConnectionString As String = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
            Using MyConnection As New SqlConnection(MyConnectionString)
                Dim SQL As String = "SELECT SUPPRESS_AUTO_ITEM_LOOKUP_FLG FROM [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[CONTROL_INFO] WHERE ([CTL_KEY] = '1')"
                Dim Command As SqlCommand = New SqlCommand(SQL, MyConnection)
                Dim dSet As DataSet = New DataSet()
                Dim sda As SqlDataAdapter = New SqlDataAdapter(Command)
                sda.Fill(dSet)
                ' The session flag becomes "Y" only when the row exists and the column holds
                ' exactly "Y". Appending "" turns a NULL into "", so a NULL, "N", "y" or a missing
                ' row all leave the "N" set above.
                If dSet.Tables(0).Rows.Count > 0 Then
                    If (dSet.Tables(0).Rows(0)("SUPPRESS_AUTO_ITEM_LOOKUP_FLG") & "") = "Y" Then
                        Session("bolSuppressItemLookup") = dSet.Tables(0).Rows(0)("SUPPRESS_AUTO_ITEM_LOOKUP_FLG")
                    Else
                        'Carry on
                    End If
                Else
                    'Carry on
                End If
                MyConnection.Close()
                MyConnection.Dispose()
                Command.Dispose()
                dSet.Dispose()
                sda.Dispose()
            End Using


            'bind gridview2 datasource to
            'a query which returns only one row
            'for startup processing
            SqlDataSource2.ConnectionString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("DBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
            ' For PBS, CUSFIL00 columns are aliased to NAM and PHONE_1, so the grid gets the same
            ' column names from either customer table.
            If Session("Platform") = "PBS" Then
                SqlDataSource2.SelectCommand = "SELECT TOP 1 [CUST_NO], [CUST_NAM] as [NAM], [PRIMARY_PHONE] as [PHONE_1] FROM [CUSFIL00]"
            Else
                SqlDataSource2.SelectCommand = "SELECT TOP 1 [CUST_NO], [NAM], [PHONE_1] FROM [AR_CUST]"
            End If
            ' The TOP 1 query gives the grid a small first bind. SetCustLookupDataSource replaces
            ' it with the real list when a lookup opens.
            GridView2.DataBind()

            'bind gridview3 datasource to
            'a query which returns only one row
            'for startup processing
            SqlDataSource3.ConnectionString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
            ' The problem-code grid gets the same one-row first bind. SetLocLookupDataSource
            ' replaces it later.
            SqlDataSource3.SelectCommand = "SELECT TOP 1 [CODE], [DESCRIPTION] FROM [PROBLEM_CODE]"
            GridView3.DataBind()

            Session("LookupCust") = ""
            txtItemLookupCustNo.Text = ""
            txtCustookupName.Text = ""

            ' With auto lookup on, the customer popup opens straight away with no filters, because
            ' the search boxes were just cleared. With it suppressed, the user types the number
            ' into txtCust.
            If Session("bolSuppressItemLookup") <> "Y" Then
                SetCustLookupDataSource()
                ModalPopupExtender1.Show()
            Else
                txtCust.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The session is emptied before the transfer, so logout.aspx runs with none of the connection
    ''' or user values set.
    ''' </summary>
    Protected Sub btnLogout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLogout.Click
        Session.Clear()
        Session.Abandon()
        Session.RemoveAll()
        Server.Transfer("logout.aspx", True)
    End Sub

    ''' <summary>
    ''' bolSaveButtonClicked is "Y" only while this handler runs. It is reset to "" at the end
    ''' whether or not the save happened.
    ''' </summary>
    Protected Sub ButtonSavePart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSavePart.Click
        Dim strMessage As String = ""
        Session("bolSaveButtonClicked") = "Y"

        ' All four validators run before any result is checked, and their order matters.
        ' CustomValidator1 can fill txtName, which CustomValidator3 then requires, and
        ' CustomValidator2 can fill txtTaskName, which CustomValidator4 then requires.
        CustomValidator1.Validate()
        CustomValidator2.Validate()
        CustomValidator3.Validate()
        CustomValidator4.Validate()
        ' SaveWO runs only when all four validators passed. Any failure leaves the page as posted,
        ' with no database writes.
        If CustomValidator1.IsValid Then
            If CustomValidator2.IsValid Then
                If CustomValidator3.IsValid Then
                    If CustomValidator4.IsValid Then
                        SaveWO()
                    End If
                End If
            End If
        End If
        Session("bolSaveButtonClicked") = ""

    End Sub
    ''' <summary>
    ''' Takes the next number from the CONTROL_INFO counter, then inserts the header, the task and
    ''' the optional note with that number, all on one open connection. It then shows the
    ''' confirmation popup.
    ''' </summary>
    Protected Sub SaveWO()
        Dim myConnection As SqlConnection
        Dim r As Integer
        Dim strSelect As String
        Dim nxtcallno As String
        Dim dfltLoggedCallStatus, dfltInvcCode As String
        Dim strDfltNotePrint, strDfltNotePrintOnInvoice As String
        Dim myCommand As SqlCommand

        ' These defaults stay in force only when CONTROL_INFO has no row with CTL_KEY '1'.
        ' Otherwise the values read below replace them.
        dfltLoggedCallStatus = "LOG"
        dfltInvcCode = ""
        strDfltNotePrint = "N"
        strDfltNotePrintOnInvoice = "N"
        strSelect = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        myConnection = New SqlConnection(strSelect)
        Try
            myConnection.Open()

' The conditional update below jumps back here when it changes no row, so the counter and defaults
' are read again before the next try.
ReadNextCallNo:
            strSelect = "select * from CONTROL_INFO where CTL_KEY = '1'"
            myCommand = New SqlCommand(strSelect, myConnection)
            Dim dSet As DataSet = New DataSet()
            Dim sda As SqlDataAdapter = New SqlDataAdapter(myCommand)
            sda.Fill(dSet)
            If dSet.Tables(0).Rows.Count > 0 Then
                ' Appending "" turns NULL columns into empty strings, so a NULL default status or
                ' invoice code is stored as ''.
                dfltLoggedCallStatus = dSet.Tables(0).Rows(0)("DFLT_LOGGED_STATUS") & ""
                nxtcallno = dSet.Tables(0).Rows(0)("NXT_CALL_NO") & ""
                dfltInvcCode = dSet.Tables(0).Rows(0)("DFLT_INVC_CODE") & ""
                strDfltNotePrint = dSet.Tables(0).Rows(0)("NOTE_DFLT_PRINT_ON_WO") & ""
                strDfltNotePrintOnInvoice = dSet.Tables(0).Rows(0)("NOTE_DFLT_PRINT_ON_INVOICE") & ""
            End If

            'increment nxt-call-no
            strSelect = "UPDATE [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[CONTROL_INFO] SET "
            ' The work order takes the number read above, and the counter stores that number plus
            ' one. For example, NXT_CALL_NO "1500" gives work order 1500 and leaves "1501". A
            ' non-numeric value makes CDbl throw before anything is written. The counter is only
            ' updated while it still holds the number read, so two saves at the same moment never
            ' take the same number: the one that finds it changed reads it again.
            strSelect = strSelect & "[NXT_CALL_NO] = '" & CStr(CDbl(nxtcallno) + 1)
            strSelect = strSelect & "' WHERE (CTL_KEY = '1' AND [NXT_CALL_NO] = @NxtCallNo)"
            dSet.Dispose()
            myCommand.CommandText = strSelect
            ' The parameter holds the exact text read from NXT_CALL_NO, so the WHERE clause
            ' matches only if no other save has changed the counter since the read.
            myCommand.Parameters.AddWithValue("@NxtCallNo", nxtcallno & "")
            sda.Dispose()
            sda.SelectCommand = myCommand
            r = myCommand.ExecuteNonQuery()
            If r = 0 And nxtcallno > "" Then GoTo ReadNextCallNo

            ' The header row takes the claimed number, the status from DFLT_LOGGED_STATUS, and
            ' open date and time text from the server clock. Typed fields go in as parameters, and
            ' ENTRY_USER and the dispatch note both come from Session("TECH_ID").
            strSelect = "INSERT INTO [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[WORK_ORDER] (" & _
"[WORK_ORDER_NO],[CUSTOMER],[ADDRESS_ID],[STATUS],[OPEN_DATE],[OPEN_TIME]," & _
"[SVC_SITE_NAME],[SVC_ADDR_1],[SVC_ADDR_2],[SVC_CITY],[SVC_STATE],[SVC_ZIP_CODE]," & _
"[CONTACT_1_NAME],[CONTACT_1_PHONE],[CONTACT_1_EMAIL],[TAX_CODE],[SALES_REP],[TERMS_CODE]," & _
"[ENTRY_USER],[ENTRY_DATE],[DISPATCH_NOTE])" & _
" VALUES ('" & nxtcallno & _
"',@CUSTOMER" & _
",'" & """MAIN""" & _
"','" & dfltLoggedCallStatus & _
"','" & Format(Convert.ToString(Date.Now), "Short Date") & _
"','" & Format(Convert.ToString(Date.Now), "Short Time") & _
"',@SVC_SITE_NAME,@SVC_ADDR_1,@SVC_ADDR_2,@SVC_CITY,@SVC_STATE,@SVC_ZIP_CODE" & _
",@CONTACT_1_NAME,@CONTACT_1_PHONE,@CONTACT_1_EMAIL,@TAX_CODE,@SALES_REP,@TERMS_CODE" & _
",@ENTRY_USER" & _
",'" & Format(Convert.ToString(Date.Now), "Short Date") & " " & Format(Convert.ToString(Date.Now), "Short Time") & _
"',@DISPATCH_NOTE)"

            myCommand = myConnection.CreateCommand()
            myCommand.CommandText = strSelect
            myCommand.Parameters.AddWithValue("@CUSTOMER", txtCust.Text)
            myCommand.Parameters.AddWithValue("@SVC_SITE_NAME", txtName.Text)
            myCommand.Parameters.AddWithValue("@SVC_ADDR_1", txtAddr1.Text)
            myCommand.Parameters.AddWithValue("@SVC_ADDR_2", txtAddr2.Text)
            myCommand.Parameters.AddWithValue("@SVC_CITY", txtCity.Text)
            myCommand.Parameters.AddWithValue("@SVC_STATE", txtST.Text)
            myCommand.Parameters.AddWithValue("@SVC_ZIP_CODE", txtZip.Text)
            myCommand.Parameters.AddWithValue("@CONTACT_1_NAME", txtContact.Text)
            myCommand.Parameters.AddWithValue("@CONTACT_1_PHONE", txtPhone.Text)
            myCommand.Parameters.AddWithValue("@CONTACT_1_EMAIL", txtEmail.Text)
            myCommand.Parameters.AddWithValue("@TAX_CODE", txtTaxCode.Text)
            myCommand.Parameters.AddWithValue("@SALES_REP", txtSalesRep.Text)
            myCommand.Parameters.AddWithValue("@TERMS_CODE", txtTermsCode.Text)
            myCommand.Parameters.AddWithValue("@ENTRY_USER", Session("TECH_ID") & "")
            myCommand.Parameters.AddWithValue("@DISPATCH_NOTE", "Created remotely by " & Session("TECH_ID"))

            r = myCommand.ExecuteNonQuery()

            ' The single task always gets TASK_SEQ_NO 10, an empty MODEL, IS_REPAIR and IS_PM, and
            ' ESTIMATED_TTR 0. Its invoicing code is DFLT_INVC_CODE, and PROBLEM is the code that
            ' CustomValidator2 checked.
            strSelect = "INSERT INTO [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[WO_TASK] (" & _
"[WORK_ORDER_NO],[TASK_SEQ_NO],[NAME],[MODEL],[SERIAL_NO]," & _
"[DESCRIPTION],[INVOICING_CODE],[PROBLEM],[IS_REPAIR],[IS_PM],[ESTIMATED_TTR])" & _
" VALUES ('" & nxtcallno & "'," & "10" & _
",@NAME,'" & "" & "',@SERIAL_NO," & _
"@DESCRIPTION,'" & dfltInvcCode & "',@PROBLEM,'" & "" & "','" & "" & "'," & "0" & ")"
            myCommand = myConnection.CreateCommand()
            myCommand.CommandText = strSelect
            myCommand.Parameters.AddWithValue("@NAME", txtTaskName.Text)
            myCommand.Parameters.AddWithValue("@SERIAL_NO", txtEqpSerial.Text)
            myCommand.Parameters.AddWithValue("@DESCRIPTION", txtEqpDesc.Text)
            myCommand.Parameters.AddWithValue("@PROBLEM", txtSvcCode.Text)
            r = myCommand.ExecuteNonQuery()


            ' A note row is written only when txtNoteText has text. NOTE_ID is the current date
            ' and time text, and DESCRIPTION is the first 30 characters of the note.
            If txtNoteText.Text > "" Then
                strSelect = "INSERT INTO [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[WO_NOTES] (" & _
    "[WORK_ORDER_NO],[NOTE_ID]," & _
    "[DESCRIPTION],[NOTE_TEXT],[RAW_TEXT]," & _
    "[PRT_ON_WO],[PRT_ON_INVOICE])" & _
    " VALUES ('" & nxtcallno & "','" & Format(Convert.ToString(Date.Now), "Short Date") & " " & Format(Convert.ToString(Date.Now), "Short Time") & _
    "','" & Replace(Left(txtNoteText.Text, 30), "'", "''") & _
    "','" & Replace(txtNoteText.Text, "'", "''") & _
    "','" & Replace(txtNoteText.Text, "'", "''") & _
    "','" & strDfltNotePrint & _
    "','" & strDfltNotePrintOnInvoice & _
    "')"
                myCommand = myConnection.CreateCommand()
                myCommand.CommandText = strSelect
                r = myCommand.ExecuteNonQuery()
            End If

            myConnection.Close()
            myConnection.Dispose()
            myCommand.Dispose()
            dSet.Dispose()
            sda.Dispose()
        Finally
            'Close the connection when done with it
            If Not myConnection Is Nothing Then
                myConnection.Dispose()
            End If
        End Try

        ' The message is reached only when every statement in the Try block succeeded. It reports
        ' the number claimed from the counter.
        lblWOCreatedMsg.Text = " Work order " & nxtcallno & " has been submitted."
        ModalPopupExtender3.Show()
    End Sub

    ''' <summary>
    ''' The search rebuilds the customer query from whatever is in the two search boxes now.
    ''' </summary>
    Protected Sub btnItemSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnItemSearch.Click
        SetCustLookupDataSource()
        ModalPopupExtender1.Show()
    End Sub

    Protected Sub GridView2_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles GridView2.PageIndexChanging
        ' The next page comes from the same query as the search: the platform's customer table
        ' and the filters in the search boxes.
        SetCustLookupDataSource()
        ModalPopupExtender1.Show()
    End Sub

    ''' <summary>
    ''' The second cell's text is kept in the session until OkButton copies it. The popup is shown
    ''' again so the user can confirm or pick another row.
    ''' </summary>
    Protected Sub GridView2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridView2.SelectedIndexChanged
        Session("LookupCust") = ""
        Session("LookupCust") = GridView2.SelectedRow.Cells(1).Text
        ModalPopupExtender1.Show()
    End Sub

    ''' <summary>
    ''' Sorting clears the search boxes. Only the PBS branch rewrites the query here, as an
    ''' unfiltered DISTINCT list; for other platforms the command is left as it is.
    ''' </summary>
    Protected Sub GridView2_Sorting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSortEventArgs) Handles GridView2.Sorting
        SqlDataSource2.ConnectionString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("DBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        If Session("Platform") = "PBS" Then
            SqlDataSource2.SelectCommand = "SELECT DISTINCT [CUST_NO], [CUST_NAM] as [NAM], [PRIMARY_PHONE] as [PHONE_1] FROM [CUSFIL00]"
        End If
        txtItemLookupCustNo.Text = ""
        txtCustookupName.Text = ""
        ModalPopupExtender1.Show()
    End Sub

    ''' <summary>
    ''' Paging rebuilds the problem-code query with the current filters, so every page stays inside
    ''' the same filtered list.
    ''' </summary>
    Protected Sub GridView3_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles GridView3.PageIndexChanging
        SetLocLookupDataSource()
        ModalPopupExtender2.Show()
    End Sub

    ''' <summary>
    ''' The problem-code pick uses the same session key as the customer pick. Each lookup's open
    ''' button clears that key first, so the two picks do not mix.
    ''' </summary>
    Protected Sub GridView3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridView3.SelectedIndexChanged
        Session("LookupCust") = ""
        Session("LookupCust") = GridView3.SelectedRow.Cells(1).Text
        ModalPopupExtender2.Show()
    End Sub

    Protected Sub GridView3_Sorting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSortEventArgs) Handles GridView3.Sorting
        SqlDataSource3.ConnectionString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        txtLocLookupCode.Text = ""
        txtLocLookupDescr.Text = ""
        ModalPopupExtender2.Show()
    End Sub

    ''' <summary>
    ''' CustChanging is set to "Y" before Page.Validate, so CustomValidator1 looks the customer up
    ''' and fills the address fields from it. An empty pick leaves txtCust unchanged.
    ''' </summary>
    Protected Sub OkButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkButton.Click
        If Session("LookupCust") > "" Then
            txtCust.Text = Session("LookupCust")
            Session("CustChanging") = "Y"
            Page.Validate()
            Session("LookupCust") = ""
        End If
    End Sub

    ''' <summary>
    ''' Page.Validate runs CustomValidator2 on the picked code, which fills txtTaskName when it is
    ''' blank. CustomValidator1 skips its lookup unless CustChanging is already "Y".
    ''' </summary>
    Protected Sub OkLocButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkLocButton.Click
        If Session("LookupCust") > "" Then
            txtSvcCode.Text = Session("LookupCust")
            Page.Validate()
            Session("LookupCust") = ""
        End If
    End Sub

    ''' <summary>
    ''' Opens the customer lookup with empty filters and no pending pick, so the grid starts with
    ''' the full list.
    ''' </summary>
    Protected Sub btnLookupCust_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLookupCust.Click
        Session("LookupCust") = ""
        txtItemLookupCustNo.Text = ""
        txtCustookupName.Text = ""
        SetCustLookupDataSource()
        ModalPopupExtender1.Show()
    End Sub
    ''' <summary>
    ''' Builds the customer list from the platform's table, adding a substring filter for each
    ''' search box that has text. Quotes are doubled first: number "AB" and name "O'Neil" give WHERE
    ''' [CUST_NO] like '%AB%' AND NAM like '%O''Neil%'.
    ''' </summary>
    Protected Sub SetCustLookupDataSource()
        SqlDataSource2.ConnectionString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("DBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        If Session("Platform") = "PBS" Then
            SqlDataSource2.SelectCommand = "SELECT DISTINCT [CUST_NO], [CUST_NAM] as [NAM], [PRIMARY_PHONE] as [PHONE_1] FROM [CUSFIL00]"
        Else
            SqlDataSource2.SelectCommand = "SELECT DISTINCT [AR_CUST].[CUST_NO], [NAM], [PHONE_1] FROM [AR_CUST]"
        End If

        If txtItemLookupCustNo.Text > "" Then
            SqlDataSource2.SelectCommand = SqlDataSource2.SelectCommand & " WHERE "
            SqlDataSource2.SelectCommand = SqlDataSource2.SelectCommand & "[CUST_NO] like '%" & Replace(txtItemLookupCustNo.Text, "'", "''") & "%'"
        End If
        If txtCustookupName.Text > "" Then
            If txtItemLookupCustNo.Text > "" Then
                SqlDataSource2.SelectCommand = SqlDataSource2.SelectCommand & " AND "
            Else
                SqlDataSource2.SelectCommand = SqlDataSource2.SelectCommand & " WHERE "
            End If
            ' For PBS the name filter uses CUST_NAM, because SQL does not allow a select-list
            ' alias such as NAM in a WHERE clause.
            If Session("Platform") = "PBS" Then
                SqlDataSource2.SelectCommand = SqlDataSource2.SelectCommand & "CUST_NAM like '%" & Replace(txtCustookupName.Text, "'", "''") & "%'"
            Else
                SqlDataSource2.SelectCommand = SqlDataSource2.SelectCommand & "NAM like '%" & Replace(txtCustookupName.Text, "'", "''") & "%'"
            End If
        End If
        ' A "phone" device gets 6 rows per page, and every other value of txtDeviceType gets 10.
        If txtDeviceType.Text = "phone" Then
            GridView2.PageSize = 6
        Else
            GridView2.PageSize = 10
        End If
        GridView2.DataBind()
    End Sub

    ''' <summary>
    ''' Opens the problem-code lookup with empty filters and no pending pick.
    ''' </summary>
    Protected Sub btnLookupSvcCode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLookupSvcCode.Click
        Session("LookupCust") = ""
        txtLocLookupCode.Text = ""
        txtLocLookupDescr.Text = ""
        SetLocLookupDataSource()
        ModalPopupExtender2.Show()
    End Sub
    ''' <summary>
    ''' Builds the problem-code list the same way as the customer list. It adds a LIKE '%text%' test
    ''' for the code box and/or the description box, with quotes doubled, and sizes pages by device
    ''' type.
    ''' </summary>
    Protected Sub SetLocLookupDataSource()
        SqlDataSource3.ConnectionString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        SqlDataSource3.SelectCommand = "SELECT [CODE], [DESCRIPTION] FROM [PROBLEM_CODE]"

        If txtLocLookupCode.Text > "" Then
            SqlDataSource3.SelectCommand = SqlDataSource3.SelectCommand & " WHERE CODE like '%" & Replace(txtLocLookupCode.Text, "'", "''") & "%'"
        End If
        If txtLocLookupDescr.Text > "" Then
            If txtLocLookupCode.Text > "" Then
                SqlDataSource3.SelectCommand = SqlDataSource3.SelectCommand & " AND "
            Else
                SqlDataSource3.SelectCommand = SqlDataSource3.SelectCommand & " WHERE "
            End If
            SqlDataSource3.SelectCommand = SqlDataSource3.SelectCommand & "DESCRIPTION like '%" & Replace(txtLocLookupDescr.Text, "'", "''") & "%'"
        End If
        If txtDeviceType.Text = "phone" Then
            GridView3.PageSize = 6
        Else
            GridView3.PageSize = 10
        End If
        GridView3.DataBind()
    End Sub

    Protected Sub BtnLocSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnLocSearch.Click
        SetLocLookupDataSource()
        ModalPopupExtender2.Show()
    End Sub
    ''' <summary>
    ''' The customer lookup runs only when CustChanging is "Y", and it clears that flag at once. A
    ''' later validation pass, such as the one on Save, then keeps any edits made to the filled
    ''' fields. args.IsValid starts as True, so a skipped lookup passes.
    ''' </summary>
    Protected Sub CustomValidator1_ServerValidate(ByVal source As Object, ByVal args As System.Web.UI.WebControls.ServerValidateEventArgs) Handles CustomValidator1.ServerValidate
        ' When bolAddingNewPart is "Y" and no customer is entered, nothing is checked and the
        ' validator passes.
        If Session("bolAddingNewPart") = "Y" And txtCust.Text = "" Then
            'DONT TEST HERE YET
        Else
            If Session("CustChanging") <> "Y" Then
                GoTo GetOut
            Else
                Session("CustChanging") = ""
            End If
            Dim MyConnectionString As String
            MyConnectionString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("DBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
            Using MyConnection As New SqlConnection(MyConnectionString)
                Dim SQL As String
                If Session("Platform") = "PBS" Then
                    SQL = "SELECT [CUST_NAM],[ADDR_1],[ADDR_2],[CITY],[STATE],[ZIPCODE],[PRIMARY_PHONE],[PRIMARY_CONTACT],[PRIMARY_EMAIL],[TAX_COD],[TERMS_COD],[SLS_REP] FROM [" & Session("DBName") & "].[" & Session("DBOwner") & "].[CUSFIL00] WHERE ([CUST_NO] = @CUST_NO)"
                Else
                    SQL = "SELECT [NAM],[ADRS_1],[ADRS_2],[CITY],[STATE],[ZIP_COD],[PHONE_1],[CONTCT_1],[EMAIL_ADRS_1],[TAX_COD],[TERMS_COD],[SLS_REP] FROM [" & Session("DBName") & "].[" & Session("DBOwner") & "].[AR_CUST] WHERE ([CUST_NO] = @CUST_NO)"
                End If
                Dim Command As SqlCommand = New SqlCommand(SQL, MyConnection)
                Command.Parameters.AddWithValue("@CUST_NO", txtCust.Text)
                Dim dSet As DataSet = New DataSet()
                Dim sda As SqlDataAdapter = New SqlDataAdapter(Command)
                sda.Fill(dSet)
                ' A found customer overwrites every address, contact, tax, terms and sales-rep
                ' box. An unknown number marks the validator invalid and leaves those boxes as
                ' they were.
                If dSet.Tables(0).Rows.Count > 0 Then
                    If Session("Platform") = "PBS" Then
                        SQL = "SELECT [CUST_NAM],[ADDR_1],[ADDR_2],[CITY],[STATE],[ZIPCODE],[PRIMARY_PHONE],[PRIMARY_CONTACT],[PRIMARY_EMAIL],[TAX_COD],[TERMS_COD],[SLS_REP] FROM [" & Session("DBName") & "].[" & Session("DBOwner") & "].[CUSFIL00] WHERE ([CUST_NO] = @CUST_NO)"
                        txtName.Text = dSet.Tables(0).Rows(0)("CUST_NAM") & ""
                        txtAddr1.Text = dSet.Tables(0).Rows(0)("ADDR_1") & ""
                        txtAddr2.Text = dSet.Tables(0).Rows(0)("ADDR_2") & ""
                        txtCity.Text = dSet.Tables(0).Rows(0)("CITY") & ""
                        txtST.Text = dSet.Tables(0).Rows(0)("STATE") & ""
                        txtZip.Text = dSet.Tables(0).Rows(0)("ZIPCODE") & ""
                        txtPhone.Text = dSet.Tables(0).Rows(0)("PRIMARY_PHONE") & ""
                        txtContact.Text = dSet.Tables(0).Rows(0)("PRIMARY_CONTACT") & ""
                        txtEmail.Text = dSet.Tables(0).Rows(0)("PRIMARY_EMAIL") & ""
                        txtTaxCode.Text = dSet.Tables(0).Rows(0)("TAX_COD") & ""
                        txtTermsCode.Text = dSet.Tables(0).Rows(0)("TERMS_COD") & ""
                        txtSalesRep.Text = dSet.Tables(0).Rows(0)("SLS_REP") & ""
                    Else
                        txtName.Text = dSet.Tables(0).Rows(0)("NAM") & ""
                        txtAddr1.Text = dSet.Tables(0).Rows(0)("ADRS_1") & ""
                        txtAddr2.Text = dSet.Tables(0).Rows(0)("ADRS_2") & ""
                        txtCity.Text = dSet.Tables(0).Rows(0)("CITY") & ""
                        txtST.Text = dSet.Tables(0).Rows(0)("STATE") & ""
                        txtZip.Text = dSet.Tables(0).Rows(0)("ZIP_COD") & ""
                        txtPhone.Text = dSet.Tables(0).Rows(0)("PHONE_1") & ""
                        txtContact.Text = dSet.Tables(0).Rows(0)("CONTCT_1") & ""
                        txtEmail.Text = dSet.Tables(0).Rows(0)("EMAIL_ADRS_1") & ""
                        txtTaxCode.Text = dSet.Tables(0).Rows(0)("TAX_COD") & ""
                        txtTermsCode.Text = dSet.Tables(0).Rows(0)("TERMS_COD") & ""
                        txtSalesRep.Text = dSet.Tables(0).Rows(0)("SLS_REP") & ""
                    End If
                    ' After the fields are filled, the problem-code check runs again in the same
                    ' pass.
                    CustomValidator2.Validate()
                Else
                    args.IsValid = False
                End If
                MyConnection.Close()
                MyConnection.Dispose()
                Command.Dispose()
                dSet.Dispose()
                sda.Dispose()
            End Using
        End If
GetOut:
    End Sub
    ''' <summary>
    ''' An empty problem code passes. A non-empty code must match a PROBLEM_CODE row exactly, or the
    ''' validator fails.
    ''' </summary>
    Protected Sub CustomValidator2_ServerValidate(ByVal source As Object, ByVal args As System.Web.UI.WebControls.ServerValidateEventArgs) Handles CustomValidator2.ServerValidate
        If txtSvcCode.Text = "" Then
            args.IsValid = True
        Else
            Dim MyConnectionString As String
            MyConnectionString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
            Using MyConnection As New SqlConnection(MyConnectionString)
                Dim SQL As String = "SELECT [CODE], [DESCRIPTION] FROM [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[PROBLEM_CODE] WHERE ([CODE] = @CODE)"
                Dim Command As SqlCommand = New SqlCommand(SQL, MyConnection)
                Command.Parameters.AddWithValue("@CODE", txtSvcCode.Text)
                Dim dSet As DataSet = New DataSet()
                Dim sda As SqlDataAdapter = New SqlDataAdapter(Command)
                sda.Fill(dSet)
                If dSet.Tables(0).Rows.Count > 0 Then
                    ' The description fills the task name only when the box is blank, so a task
                    ' name the user typed is kept.
                    If txtTaskName.Text = "" Then
                        txtTaskName.Text = CStr(dSet.Tables(0).Rows(0)("DESCRIPTION"))
                    End If
                Else
                    args.IsValid = False
                End If
                MyConnection.Close()
                MyConnection.Dispose()
                Command.Dispose()
                dSet.Dispose()
                sda.Dispose()
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Requires a service site name, which CustomValidator1 normally fills from the customer row.
    ''' </summary>
    Protected Sub CustomValidator3_ServerValidate(ByVal source As Object, ByVal args As System.Web.UI.WebControls.ServerValidateEventArgs) Handles CustomValidator3.ServerValidate
        If txtName.Text = "" Then
            args.IsValid = False
        End If
    End Sub

    ''' <summary>
    ''' Requires a task name, which CustomValidator2 fills from the problem description when left
    ''' blank.
    ''' </summary>
    Protected Sub CustomValidator4_ServerValidate(ByVal source As Object, ByVal args As System.Web.UI.WebControls.ServerValidateEventArgs) Handles CustomValidator4.ServerValidate
        If txtTaskName.Text = "" Then
            args.IsValid = False
        End If
    End Sub

    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Server.Transfer("WOList.aspx", True)
    End Sub
    ''' <summary>
    ''' Change events are raised before the button's click event on the same postback. A customer
    ''' number typed by hand is therefore uppercased and flagged before the validators run, so
    ''' CustomValidator1 looks it up.
    ''' </summary>
    Protected Sub txtCust_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCust.TextChanged
        txtCust.Text = UCase(txtCust.Text)
        Session("CustChanging") = "Y"
    End Sub
    Protected Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        txtName.Text = UCase(txtName.Text)
    End Sub
    ''' <summary>
    ''' Sets 8 rows per page, unlike the 6 or 10 used by the lookup builder. It then rebinds with
    ''' whatever query SqlDataSource2 holds now.
    ''' </summary>
    Protected Sub gridView2_CustomCallback(ByVal sender As System.Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs)
        GridView2.PageSize = 8
        GridView2.DataBind()
    End Sub

    ''' <summary>
    ''' Only uppercases the code. No flag is needed, because CustomValidator2 checks a non-empty
    ''' code on every validation pass.
    ''' </summary>
    Protected Sub txtSvcCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSvcCode.TextChanged
        txtSvcCode.Text = UCase(txtSvcCode.Text)

    End Sub

    ''' <summary>
    ''' The OK button on the confirmation popup returns to the work order list once the save is
    ''' done.
    ''' </summary>
    Protected Sub OkWOButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkWOButton.Click
        Server.Transfer("WOList.aspx", True)
    End Sub
End Class
