Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports AjaxControlToolkit
Imports System.Web.UI.Page
Imports System.Configuration

Partial Class Home
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Runs once per login attempt, guarded by the bolBeenValidated session flag. It picks the
    ''' company database from the dropdown and derives its SV database. It then looks up the typed
    ''' ID in SVC_TECH, checks the password and flags, and copies the tech's permission flags into
    ''' session. On failure it sets args.IsValid to False and resets the flag to "N", so the next
    ''' attempt runs the full check again.
    ''' </summary>
    Protected Sub CustomValidator1_ServerValidate(ByVal source As Object, ByVal args As System.Web.UI.WebControls.ServerValidateEventArgs) Handles CustomValidator1.ServerValidate
        Dim strSQL As String
        Dim strConn As String
        Dim strDFLTPTSLOC As String

        ' "Y" means an earlier postback already validated, so nothing is redone and the panels and
        ' session values stay as they were; txtUserID_TextChanged resets the flag to "N" when the
        ' ID is edited.
        If Session("bolBeenValidated") = "Y" Then

        Else
            ' The flag is set before any check runs; each failure path below sets it back to "N".
            Session("bolBeenValidated") = "Y"
            ' The dropdown is hidden when Page_Load found only one company configured, so DBName
            ' keeps the value loaded from configuration.
            If DropDownList1.Visible = False Then
                lblCompanyValidate.Visible = False
            ElseIf DropDownList1.SelectedItem.Text <> "Please Select Company" Then
                ' Names are checked from slot 5 down to slot 2, and any other text falls to slot
                ' 1. Two databases showing the same company name resolve to the higher slot: if
                ' slots 2 and 4 both show "X", picking "X" selects lblCompDB4.
                If DropDownList1.SelectedItem.Text = lblCompName5.Text Then
                    Session("DBName") = lblCompDB5.Text
                ElseIf DropDownList1.SelectedItem.Text = lblCompName4.Text Then
                    Session("DBName") = lblCompDB4.Text
                ElseIf DropDownList1.SelectedItem.Text = lblCompName3.Text Then
                    Session("DBName") = lblCompDB3.Text
                ElseIf DropDownList1.SelectedItem.Text = lblCompName2.Text Then
                    Session("DBName") = lblCompDB2.Text
                Else
                    Session("DBName") = lblCompDB1.Text
                End If
                ' The SV database name is always rebuilt here by suffix, e.g. DBName "ABC" gives
                ' "ABCSV", even when Page_Load took SVDBName from a setting.
                Session("SVDBName") = Session("DBName") & "SV"
                lblCompanyValidate.Visible = False
                ' The heading is rewritten only for a company other than the first configured one;
                ' the first company's heading comes from the registration data read in Page_Load.
                If Session("DBName") <> Session("1stDBName") Then
                    Label1.Text = "Welcome to the ServicePoint web portal for "
                    Label1.Text = Label1.Text & GetCompanyName(Session("DBName"))
                End If
            Else
                ' The placeholder item is still selected, so validation fails and the company
                ' prompt is shown.
                args.IsValid = False
                Session("bolBeenValidated") = "N"
                lblCompanyValidate.Visible = True

            End If
            ' The diagnostic labels are filled by Page_Load on the first request; only their
            ' colour depends on whether the SHOWINFO ID was typed.
            If txtUserID.Text = "SHOWINFO" Then
                lblUserCount.ForeColor = Drawing.Color.DarkGreen
                lblExpDate.ForeColor = Drawing.Color.DarkGreen
                lblVersion.ForeColor = Drawing.Color.DarkGreen
                lblIPAddress.ForeColor = Drawing.Color.DarkGreen
                lblDeviceName.ForeColor = Drawing.Color.DarkGreen
            Else
                lblUserCount.ForeColor = Drawing.Color.White
                lblExpDate.ForeColor = Drawing.Color.White
                lblVersion.ForeColor = Drawing.Color.White
                lblIPAddress.ForeColor = Drawing.Color.White
                lblDeviceName.ForeColor = Drawing.Color.White
            End If

            ' Credentials and server come from the session values Page_Load copied from
            ' configuration; the catalog is the SV database chosen above.
            strConn = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
            Using myStr As New SqlConnection(strConn)

                ' Only the tech ID is passed as a parameter; the database and owner parts of the
                ' table name are built from session values.
                strSQL = "SELECT [TECH_ID], [NAME], [INACTIVE_FLG], [WEB_USER_FLG], [WEB_USER_PWD], [WEB_USER_SEE_OTHERS_FLG],[WEB_USER_SEE_UNASSIGNED_FLG],[WEB_USER_ADD_NEW_WOS_FLG],[WEB_USER_NO_MANUAL_TIME_ENTRY],[DFLT_PTS_LOC] FROM [" & Session("SVDBName") & "].[" & _
                        Session("DBOwner") & "].[SVC_TECH] WHERE ([TECH_ID] = @TechID)"
                Dim cmd As New SqlCommand(strSQL, myStr)
                cmd.Parameters.AddWithValue("@TechID", txtUserID.Text)
                Dim ds As New DataSet
                Dim da As New SqlDataAdapter(cmd)
                da.Fill(ds)

                ' Nulls are replaced with defaults so the comparisons below never meet DBNull. A
                ' null password becomes "", so an empty password entry matches it.
                If ds.Tables(0).Rows.Count > 0 Then
                    If IsDBNull(ds.Tables(0).Rows(0)("WEB_USER_PWD")) Then ds.Tables(0).Rows(0)("WEB_USER_PWD") = ""
                    If IsDBNull(ds.Tables(0).Rows(0)("INACTIVE_FLG")) Then ds.Tables(0).Rows(0)("INACTIVE_FLG") = "N"
                    If IsDBNull(ds.Tables(0).Rows(0)("WEB_USER_FLG")) Then ds.Tables(0).Rows(0)("WEB_USER_FLG") = "N"
                    If IsDBNull(ds.Tables(0).Rows(0)("WEB_USER_SEE_OTHERS_FLG")) Then ds.Tables(0).Rows(0)("WEB_USER_SEE_OTHERS_FLG") = "N"
                End If

                If ds.Tables(0).Rows.Count > 0 Then
                    ' All three conditions must hold: the password matches exactly, the inactive
                    ' flag is not "Y", and the web user flag is "Y". VB's And evaluates every
                    ' operand, which is why the nulls were replaced first.
                    If txtPwd.Text = ds.Tables(0).Rows(0)("WEB_USER_PWD") And ds.Tables(0).Rows(0)("INACTIVE_FLG") <> "Y" And _
                                ds.Tables(0).Rows(0)("WEB_USER_FLG") = "Y" Then
                        ' A non-empty lblCustName is the success marker tested below and in
                        ' ButtonContinue_Click, which also cuts the tech name back out of this
                        ' text.
                        lblCustName.Text = "Welcome, " & ds.Tables(0).Rows(0)("NAME") & "!"
                        Session("TechDfltLoc") = ds.Tables(0).Rows(0)("DFLT_PTS_LOC") & ""
                        Session("TechSeeOthersFlg") = ds.Tables(0).Rows(0)("WEB_USER_SEE_OTHERS_FLG") & ""
                        Session("TechSeeUnassignedFlg") = ds.Tables(0).Rows(0)("WEB_USER_SEE_UNASSIGNED_FLG") & ""
                        Session("TechAddNewWOsFlg") = ds.Tables(0).Rows(0)("WEB_USER_ADD_NEW_WOS_FLG") & ""
                        Session("TechNoManualTimeEntryFlg") = ds.Tables(0).Rows(0)("WEB_USER_NO_MANUAL_TIME_ENTRY") & ""
                    Else
                        ' An empty greeting marks the failed login for the checks further down.
                        lblCustName.Text = ""
                        Session("TechDfltLoc") = ""
                        Session("TechSeeOthersFlg") = ""
                        Session("TechSeeUnassignedFlg") = ""
                        Session("TechAddNewWOsFlg") = ""
                    End If
                Else
                    ' The support login's password is the SupportPassword setting; with none set,
                    ' there is no support login.
                    If txtUserID.Text = "!!!@@@SUPPORT_ID^" And txtPwd.Text > "" And txtPwd.Text = ConfigurationManager.AppSettings.Get("SupportPassword") Then
                        ' This support login is reachable only when no SVC_TECH row matched the
                        ' typed ID, and it grants only the see-others flag.
                        lblCustName.Text = "Welcome, Me!"
                        Session("TechDfltLoc") = ""
                        Session("TechSeeOthersFlg") = "Y"
                    Else
                        lblCustName.Text = ""
                        Session("TechDfltLoc") = ""
                        Session("TechSeeOthersFlg") = ""
                        Session("TechSeeUnassignedFlg") = ""
                        Session("TechAddNewWOsFlg") = ""
                    End If
                End If

                ' The second lookup runs only after a successful login. WO_LABOR is unqualified,
                ' so it is resolved in the connection's SV catalog. The hidden field stores True
                ' or False for the page to read.
                If lblCustName.Text > "" Then
                    'Find out if any WOs are actually assigned to this tech here
                    strSQL = "SELECT [TECH_ID] FROM [WO_LABOR] WHERE ([TECH_ID] = @TechID)"
                    Dim cmd2 As New SqlCommand(strSQL, myStr)
                    cmd2.Parameters.AddWithValue("@TechID", txtUserID.Text)
                    Dim ds2 As New DataSet
                    Dim da2 As New SqlDataAdapter(cmd2)
                    da2.Fill(ds2)
                    If ds2.Tables(0).Rows.Count > 0 Then
                        HiddenFieldWOsAssigned.Value = True
                    Else
                        HiddenFieldWOsAssigned.Value = False
                    End If
                End If
                ' These explicit calls repeat what End Using already does for the connection; the
                ' command, data set and adapter are released here.
                myStr.Close()
                myStr.Dispose()
                cmd.Dispose()
                ds.Dispose()
                da.Dispose()
            End Using

            ' Tech_ID is kept only on success; otherwise the flag goes back to "N" so the next
            ' postback validates again.
            If lblCustName.Text > "" Then
                Session("Tech_ID") = txtUserID.Text
            Else
                Session("bolBeenValidated") = "N"
                args.IsValid = False
                Session("Tech_ID") = ""
                Session("TechDfltLoc") = ""
                Session("TechSeeOthersFlg") = ""
            End If

            lblUserCounter.Text = Application("CurrentUsers")

            ' The login panel and the greeting panel are shown alternately, driven only by the
            ' flag's final value.
            If Session("bolBeenValidated") = "Y" Then
                PanelUserLogin.Visible = False
                PanelCustName.Visible = True
            Else
                PanelUserLogin.Visible = True
                PanelCustName.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enforces the licensed user count against the shared counter, stores the tech's identity and
    ''' date range, and loads the mobile button settings from the CONTROL_INFO row with key '1'. It
    ''' then hands the request to WOList.aspx.
    ''' </summary>
    Protected Sub ButtonContinue_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonContinue.Click
        Dim strSQL As String
        Dim myStr As SqlConnection
        Dim strConn As String
        Dim key As String
        Dim strCurrentCount As String
        Dim strSessionCount As String
        Dim strEncrKey As String
        Dim strControlReg As String
        Dim strCompName As String

        ' When the session holds no licensed count, the counter shared by all sessions is reset to
        ' 0.
        If Session("UserCount") Is Nothing Then Application("CurrentUsers") = 0

        ' Training and support IDs give back one slot, never going below 0. Lock and UnLock keep
        ' concurrent requests from interleaving this read-modify-write.
        If txtUserID.Text = "*TRAINING*" Or txtUserID.Text = "!!!@@@SUPPORT_ID^" Then
            Application.Lock()
            If Application("CurrentUsers") > 0 Then
                Application("CurrentUsers") = Application("CurrentUsers") - 1
            End If
            Application.UnLock()
        End If

        strCurrentCount = Application("CurrentUsers")
        strSessionCount = Session("UserCount")

        ' The counter is compared late-bound with the licensed count, which may be the 3-character
        ' text from the registration. For example, a counter of 6 against "005" is rejected.
        If Application("CurrentUsers") > Session("UserCount") Then
            key = "Allowable user count exceeded"
            Dim sbScriptSShot As New System.Text.StringBuilder()
            sbScriptSShot.Append("<script type = 'text/javascript'>")
            sbScriptSShot.Append("window.onload=function(){")
            sbScriptSShot.Append("alert('")
            sbScriptSShot.Append(key)
            sbScriptSShot.Append("')};")
            sbScriptSShot.Append("</script>")
            ' The alert runs on window load. Registering under the fixed key "alert" means only
            ' one such block is emitted per request.
            ClientScript.RegisterClientScriptBlock(Me.GetType(), "alert", sbScriptSShot.ToString())
            ' The session ends after this response, so the next request starts a fresh session and
            ' Page_Load reloads every setting.
            Session.Clear()
            Session.Abandon()
            Session.RemoveAll()
        Else
            Session("Tech_ID") = txtUserID.Text
            ' This strips "Welcome, " (9 characters) and the trailing "!": for "Welcome, Bob!"
            ' (length 13), Mid(text, 10, 3) gives "Bob".
            Session("Tech_Name") = Mid(lblCustName.Text, 10, Len(lblCustName.Text) - 10)
            ' Dates are set only for registered installs; in demo mode Page_Load has already set
            ' EndDate to one month before today. A registered company with this one name gets no
            ' start date.
            If Session("Demo") <> "Y" Then
                If Session("CompanyName") = "MIVOTOR Mobile Demo Company" Then
                    Session("StartDate") = ""
                Else
                    Session("StartDate") = Format(Convert.ToString(DateTime.Now()), "Short Date")
                End If
                Session("EndDate") = Format(Convert.ToString(DateTime.Now()), "Short Date")
            End If

            ' The connection opens the first company's SV catalog, but the query names
            ' Session("SVDBName") in full, so the row is read from the selected company's SV
            ' database.
            strConn = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("1stDBName") & "SV" & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
            Using cnnPBS = New SqlConnection(strConn)
                Dim strSQL2 As String
                strSQL2 = "SELECT [MOBILE_LBR_BUTTON],[MOBILE_PTS_BUTTON],[MOBILE_NOTES_BUTTON],[MOBILE_ADDLCHG_BUTTON],[MOBILE_SIG_CLOCKS_OUT_FLG],[MOBILE_SIG_MSG],[MOBILE_NO_CLOCK_OUT_IF_NO_SIG_FLG] FROM [" & Session("SVDBName") & "].[" & _
                        Session("DBOwner") & "].[CONTROL_INFO] " & _
                        "WHERE ([CTL_KEY] = '1')"
                Dim cmd2 As New SqlCommand(strSQL2, cnnPBS)
                Dim ds2 As New DataSet
                Dim da2 As New SqlDataAdapter(cmd2)
                da2.Fill(ds2)
                ' Values are copied as strings, with & "" turning nulls into "". If there is no
                ' key '1' row, earlier session values are left unchanged.
                If ds2.Tables(0).Rows.Count > 0 Then
                    Session("bolShowLbrButton") = ds2.Tables(0).Rows(0)("MOBILE_LBR_BUTTON") & ""
                    Session("bolShowPtsButton") = ds2.Tables(0).Rows(0)("MOBILE_PTS_BUTTON") & ""
                    Session("bolShowNotesButton") = ds2.Tables(0).Rows(0)("MOBILE_NOTES_BUTTON") & ""
                    Session("bolShowAddlButton") = ds2.Tables(0).Rows(0)("MOBILE_ADDLCHG_BUTTON") & ""
                    Session("bolSigClocksOut") = ds2.Tables(0).Rows(0)("MOBILE_SIG_CLOCKS_OUT_FLG") & ""
                    Session("bolBNoClockOutIfNoSig") = ds2.Tables(0).Rows(0)("MOBILE_NO_CLOCK_OUT_IF_NO_SIG_FLG") & ""
                    Session("SigMessage") = ds2.Tables(0).Rows(0)("MOBILE_SIG_MSG") & ""
                End If
                cnnPBS.Close()
                cnnPBS.Dispose()
                cmd2.Dispose()
                ds2.Dispose()
                da2.Dispose()
            End Using

            ' Passing True preserves the form: WOList.aspx runs in this same request with this
            ' page's posted values, and the browser's address does not change.
            Server.Transfer("WOList.aspx", True)
        End If

    End Sub

    ''' <summary>
    ''' Upper-casing makes the lookup and the special IDs match however they were typed. Change
    ''' events are raised before the posting button validates, so ServerValidate sees the upper-case
    ''' text.
    ''' </summary>
    Protected Sub txtUserID_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtUserID.TextChanged
        txtUserID.Text = UCase(txtUserID.Text)
        Session("bolBeenValidated") = "N"
    End Sub

    ''' <summary>
    ''' Sends no-cache headers on every request. On the first request it records client diagnostics,
    ''' copies connection settings into session and builds the company dropdown. On every request it
    ''' reads the registration and decides demo mode, user count and expiry.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim key As String, strEncrKey As String, strControlReg As String
        Dim CheckCust As Boolean
        Dim strConn As String
        Dim strCompName As String
        Dim List As ArrayList
        Dim strBuildNo As String

        strEncrKey = "YOUR_ENCRYPTION_KEY"
        strBuildNo = "1.2.36"

        ' These headers make the browser fetch the page again rather than show a cached copy after
        ' navigation.
        Response.AppendHeader("Cache-Control", "no-cache, no-store, must-revalidate")  ' HTTP 1.1.
        Response.AppendHeader("Pragma", "no-cache") ' HTTP 1.0.
        Response.AppendHeader("Expires", "0")

        If Not IsPostBack Then

            Try
                ' Diagnostic values only; any failure is caught and shown as text instead of
                ' stopping the page.
                lblIPAddress.Text = Request.UserHostAddress
                lblIPAddress.Text = lblIPAddress.Text & " / " & Request.UserHostName

            Catch
                lblIPAddress.Text = "Request.UserHostAddress / Request.UserHostName Error"
            End Try

            Try
                Dim IPHost As System.Net.IPHostEntry
                ' A reverse lookup of the client address, which throws when the address cannot be
                ' resolved; that case is caught below.
                IPHost = System.Net.Dns.GetHostEntry(Request.UserHostAddress)
                lblDeviceName.Text = IPHost.HostName
            Catch
                lblDeviceName.Text = "GetHostEntry Error"
            End Try

            lblDeviceName.Text = lblDeviceName.Text & " / " & System.Environment.MachineName
            lblDeviceName.Text = lblDeviceName.Text & " / " & Request.Browser.Browser

            lblVersion.Text = strBuildNo

            ' Settings are copied into session only on the first request; postbacks and the other
            ' methods read them from session.
            Session("DBServer") = ConfigurationManager.AppSettings.Get("DBServer")
            Session("DBOwner") = ConfigurationManager.AppSettings.Get("DBOwner")
            Session("DBName") = ConfigurationManager.AppSettings.Get("DBName")
            Session("1stDBName") = Session("DBName")
            Session("SVDBName") = ConfigurationManager.AppSettings.Get("SVDBName")
            ' SVDBName is an optional setting; without it the SV database is the main name plus
            ' "SV".
            If Session("SVDBName") = "" Then
                Session("SVDBName") = Session("DBName") & "SV"
            End If
            Session("DBUserName") = ConfigurationManager.AppSettings.Get("DBUserName")
            Session("DBUserPassword") = ConfigurationManager.AppSettings.Get("DBUserPassword")
            ' Platform is upper-cased and defaults to "CP"; GetCompanyName branches on "PBS", "GP"
            ' or anything else.
            Session("Platform") = UCase(ConfigurationManager.AppSettings.Get("Platform"))
            If Session("Platform") = "" Then Session("Platform") = "CP"

            List = New ArrayList()
            ' The dropdown appears only if any of DBName2 to DBName5 is set. A missing setting
            ' comes back as Nothing, which VB compares as an empty string.
            If ConfigurationManager.AppSettings.Get("DBName2") > "" Or ConfigurationManager.AppSettings.Get("DBName3") > "" Or ConfigurationManager.AppSettings.Get("DBName4") > "" Or ConfigurationManager.AppSettings.Get("DBName5") > "" Then
                ' The placeholder comes first; ServerValidate rejects it while it is still
                ' selected.
                List.Add("Please Select Company")

                lblCompDB1.Text = ConfigurationManager.AppSettings.Get("DBName")
                lblCompDB2.Text = ConfigurationManager.AppSettings.Get("DBName2")
                lblCompDB3.Text = ConfigurationManager.AppSettings.Get("DBName3")
                lblCompDB4.Text = ConfigurationManager.AppSettings.Get("DBName4")
                lblCompDB5.Text = ConfigurationManager.AppSettings.Get("DBName5")

                ' Each slot is filled only when its database is set, and its display name is read
                ' from that company's database, so empty slots add no item.
                If lblCompDB1.Text > "" Then
                    lblCompName1.Text = GetCompanyName(lblCompDB1.Text)
                    List.Add(lblCompName1.Text)
                End If
                If lblCompDB2.Text > "" Then
                    lblCompName2.Text = GetCompanyName(lblCompDB2.Text)
                    List.Add(lblCompName2.Text)
                End If
                If lblCompDB3.Text > "" Then
                    lblCompName3.Text = GetCompanyName(lblCompDB3.Text)
                    List.Add(lblCompName3.Text)
                End If
                If lblCompDB4.Text > "" Then
                    lblCompName4.Text = GetCompanyName(lblCompDB4.Text)
                    List.Add(lblCompName4.Text)
                End If
                If lblCompDB5.Text > "" Then
                    lblCompName5.Text = GetCompanyName(lblCompDB5.Text)
                    List.Add(lblCompName5.Text)
                End If

                DropDownList1.DataSource = List
                DropDownList1.DataBind()
            Else
                DropDownList1.Visible = False
                lblCompany.Visible = False
            End If
        End If

        lblUserCounter.Text = Application("CurrentUsers")

        ' Demo mode is the default and is cleared only when the registration text comes back
        ' non-empty.
        Session("Demo") = "Y"
        strControlReg = DecryptControlReg(strEncrKey)
        If strControlReg > "" Then
            Session("Demo") = "N"

            ' The registration text is read by position: characters 1–3 give the user count, 4–13
            ' the expiry date, and 24 onward the company name. For a length of 30, Right takes the
            ' last 7 characters. Characters 14–23 are not read here.
            Session("UserCount") = Left(strControlReg, 3)
            lblExpDate.Text = Mid(strControlReg, 4, 10)
            Label1.Text = "Welcome to the ServicePoint web portal for "
            Session("CompanyName") = Right(strControlReg, Len(strControlReg) - 23)
            Label1.Text = Label1.Text & Session("CompanyName")

            ' The registered name must match the first company's name, compared trimmed and
            ' case-insensitively; a mismatch alerts and falls back to demo mode.
            strCompName = GetCompanyName(Session("1stDBName"))
            If Trim(UCase(strCompName)) <> UCase(Right(strControlReg, Len(strControlReg) - 23)) Then
                '''''''''' Registered company name must match
                key = "Company name mismatch in SPRemote registration - " & Right(strControlReg, Len(strControlReg) - 23)
                Dim sbScriptSShot As New System.Text.StringBuilder()
                sbScriptSShot.Append("<script type = 'text/javascript'>")
                sbScriptSShot.Append("window.onload=function(){")
                sbScriptSShot.Append("alert('")
                sbScriptSShot.Append(key)
                sbScriptSShot.Append("')};")
                sbScriptSShot.Append("</script>")
                ClientScript.RegisterClientScriptBlock(Me.GetType(), "alert", sbScriptSShot.ToString())
                Session("Demo") = "Y"
            End If
        End If

        ' Expiry is checked only when the text parses as a date; a date before today alerts and
        ' switches to demo mode.
        If IsDate(lblExpDate.Text) Then
            If DateValue(lblExpDate.Text) < Today Then
                key = "The SPRemote registration expired on " & lblExpDate.Text
                Dim sbScriptSShot As New System.Text.StringBuilder()
                sbScriptSShot.Append("<script type = 'text/javascript'>")
                sbScriptSShot.Append("window.onload=function(){")
                sbScriptSShot.Append("alert('")
                sbScriptSShot.Append(key)
                sbScriptSShot.Append("')};")
                sbScriptSShot.Append("</script>")
                ClientScript.RegisterClientScriptBlock(Me.GetType(), "alert", sbScriptSShot.ToString())
                'Needs to be on DEMO mode
                Session("Demo") = "Y"
            End If
        End If

        ' Demo mode overrides the registration: one user, an end date one month before today, and
        ' a red heading.
        If Session("Demo") = "Y" Then
            Label1.Text = "Welcome to the ServicePoint web portal.  This software is unregistered and will function as a limited demonstration system."
            Label1.ForeColor = Drawing.Color.Red
            Session("UserCount") = 1
            Session("EndDate") = DateAdd(DateInterval.Month, -1, Today)
            Session("CompanyName") = "Unregistered Demo Company"
        End If

        lblUserCount.Text = Session("UserCount")

    End Sub

    ''' <summary>
    ''' Reads the CONTROL_INFO row with key '0' from the first company's SV database. It passes that
    ''' row's LAST_WO_INVC_COMMENT value, with the given key, to clsCipher.DecryptString128Bit and
    ''' returns the result. It returns "" when the row is missing or the column is null.
    ''' </summary>
    Private Function DecryptControlReg(ByVal strEncrKey As String) As String
        Dim strConn As String
        Dim strCipherTxt As String
        Dim PlainTxt As String

        PlainTxt = ""
        strConn = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("1stDBName") & "SV" & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        Using myStr = New SqlConnection(strConn)
            Dim strSQL As String
            ' Always targets the first configured company's SV database, whichever company is
            ' selected in the dropdown.
            strSQL = "SELECT * FROM [" & Session("1stDBName") & "SV" & "].[" & _
                    Session("DBOwner") & "].[CONTROL_INFO] WHERE ([CTL_KEY] = '0')"
            Dim cmd As New SqlCommand(strSQL, myStr)
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                If IsDBNull(ds.Tables(0).Rows(0)("LAST_WO_INVC_COMMENT")) = False Then
                    strCipherTxt = ds.Tables(0).Rows(0)("LAST_WO_INVC_COMMENT")
                    PlainTxt = clsCipher.DecryptString128Bit(strCipherTxt, strEncrKey)
                End If
            End If
            myStr.Close()
            myStr.Dispose()
            cmd.Dispose()
            ds.Dispose()
            da.Dispose()
        End Using

        Return PlainTxt
    End Function

    ''' <summary>
    ''' Looks up the display name for a company database. The table and column depend on
    ''' Session("Platform"), so Page_Load must set that value before any call.
    ''' </summary>
    Private Function GetCompanyName(ByVal strCompDBName As String) As String
        Dim strConn As String
        Dim strName As String
        Dim strSQL As String

        ' Assigning to the function name sets the default result: when no row comes back, the
        ' database name itself is returned.
        GetCompanyName = strCompDBName
        strConn = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & strCompDBName & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        ' For GP the catalog is fixed in code instead of the passed database, and the query below
        ' has no filter, so the first row returned supplies the name.
        If Session("Platform") = "GP" Then
            strConn = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & "DYNAMICS" & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        End If

        Using myStr = New SqlConnection(strConn)
            If Session("Platform") = "PBS" Then
                strSQL = "SELECT [COMP_DSPLY_NAM] FROM [COMPFI00] WHERE ([COMP_FIL_KEY] = '1')"
            ElseIf Session("Platform") = "GP" Then
                strSQL = "SELECT [CMPNYNAM] FROM [SY01500]"
            Else
                strSQL = "SELECT [NAM] FROM [SY_COMP] WHERE ([KEY_ID] = '1')"
            End If
            Dim cmd As New SqlCommand(strSQL, myStr)
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                If Session("Platform") = "PBS" Then
                    ' PBS and GP names are trimmed; the default platform's name is returned as
                    ' stored.
                    strName = Trim(CStr(ds.Tables(0).Rows(0)("COMP_DSPLY_NAM")))
                ElseIf Session("Platform") = "GP" Then
                    strName = Trim(CStr(ds.Tables(0).Rows(0)("CMPNYNAM")))
                Else
                    strName = CStr(ds.Tables(0).Rows(0)("NAM"))
                End If
                GetCompanyName = strName
            End If
            myStr.Close()
            myStr.Dispose()
            cmd.Dispose()
            ds.Dispose()
            da.Dispose()
        End Using

    End Function

End Class
