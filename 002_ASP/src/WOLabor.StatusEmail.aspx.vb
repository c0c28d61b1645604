' Sends status-change notification emails for the work order shown on the page, using settings
' stored for each status code in STATUS_CODE. ProcStatusChangeEmail handles the old status first
' and then the new one. Each status row decides which recipients get a message: the customer, the
' technician on the latest labor line, the user who entered the order, the user who last changed
' it, and up to two fixed addresses. Recipient addresses come from page labels, Session values and
' lookups over two open connections that one data adapter shares, repointed before each query. Tax
' and balance due are read from page labels and passed to every send.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web

Partial Class WOLabor
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Either argument may be empty or Nothing, which skips its half. For example, ("OPEN", "")
    ''' sends only the "no longer OPEN" notices. When both are set, the old-status emails are all
    ''' sent before any new-status email. The page labels and Session("WO_NO") must already hold the
    ''' current work order.
    ''' </summary>
    Private Sub ProcStatusChangeEmail(ByVal strOrigStatus As String, ByVal strNewStatus As String)

        ' Builds the connection for the database named by Session("SVDBName"). STATUS_CODE,
        ' WO_LABOR, SVC_TECH and SP_USER are all queried through this connection.
        Dim conn_ok As String = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        ' Builds the connection for Session("DBName"), which is used only for the customer
        ' master-file fallback. HttpContext.Current.Session is the same session object as the
        ' page's Session property.
        Dim conn As String = "Data Source=" & HttpContext.Current.Session("DBServer") & ";Initial Catalog=" & HttpContext.Current.Session("DBName") & ";Persist Security Info=True;User ID=" & HttpContext.Current.Session("DBUserName") & ";Password=" & HttpContext.Current.Session("DBUserPassword")
        'Open connection.
        Using objConnectionOk As New SqlConnection(conn_ok), objConnection As New SqlConnection(conn)
            ' Both connections open before any query runs, so a bad server, database name or
            ' credential in either one fails the whole call before any email is sent. The Using
            ' block closes both connections on every exit path, including exceptions.
            objConnectionOk.Open()
            objConnection.Open()

            ' This SQL text is only a placeholder. Each lookup below sets CommandText and its
            ' parameters just before filling.
            Dim strSQL As String = ""

            ' objCommandOk and objCommand are each reused for every query on their own connection.
            ' Parameters.Clear runs before each AddWithValue so that a parameter from an earlier
            ' query is never carried over.
            Dim objCommandOk As New SqlCommand(strSQL, objConnectionOk)
            Dim objCommand As New SqlCommand(strSQL, objConnection)

            ' dsData holds the status-code row, whose flags are read throughout its block. dsData4
            ' and dsData3 receive the recipient lookups, so they can be overwritten without losing
            ' the status flags.
            Dim dsData As New DataSet
            Dim dsData4 As New DataSet
            Dim dsData3 As New DataSet
            'Create new DataAdapter
            Dim objDataAdapter As SqlDataAdapter = New SqlDataAdapter(objCommandOk)

            ' The same message text goes to every recipient of one block. It is rebuilt for the
            ' new-status block.
            Dim strMsg As String
            'Contact person email on Labor grid should take higher priority than the declared customer primary email
            If strOrigStatus > "" Then
                'Status was changed from this one to something else
                '12/18/2009 address other email fields
                strMsg = "Work Order " & Session("WO_NO") & " for customer " & lblName.Text
                ' With WO_NO 1234, lblName "Northside" and strOrigStatus "OPEN", the result is
                ' "Work Order 1234 for customer Northside is no longer OPEN."
                strMsg = strMsg & " is "
                strMsg = strMsg & "no longer "
                strMsg = strMsg & strOrigStatus & "."

                ' Reads all the email settings for the status being left. The query selects
                ' EMAIL_CHNG_FROM_FLG, while the new-status query selects EMAIL_CHNG_TO_FLG. This
                ' lets one status code notify on leaving, on entering, or both.
                strSQL = "select DESCRIPTION, EMAIL_CHNG_FROM_FLG, EMAIL_CUST_FLG, EMAIL_CUST_FORM, EMAIL_TECH_FLG, EMAIL_TECH_FORM, EMAIL_ENTRY_USER_FLG, EMAIL_ENTRY_USER_FORM, EMAIL_LAST_USER_FLG, EMAIL_LAST_USER_FORM, EMAIL_THIS_ADDR, EMAIL_THIS_FORM, EMAIL_THIS_ADDR_2, EMAIL_THIS_FORM_2 from STATUS_CODE where code = @Code"
                dsData.Dispose()
                objDataAdapter.Dispose()
                objCommandOk.CommandText = strSQL
                objCommandOk.Parameters.Clear()
                objCommandOk.Parameters.AddWithValue("@Code", strOrigStatus)
                objDataAdapter.SelectCommand = objCommandOk
                ' Clear empties the rows left by an earlier fill, so Rows(0) after Fill comes only
                ' from this query.
                dsData.Clear()
                objDataAdapter.Fill(dsData)
                ' An unknown status code returns no rows, and then no old-status email is sent.
                If dsData.Tables(0).Rows.Count > 0 Then
                    ' Appending "" turns a DBNull column into an empty string, so a null flag
                    ' compares as not "Y" instead of raising an error. Every flag and address test
                    ' below uses the same pattern.
                    If dsData.Tables(0).Rows(0).Item("EMAIL_CHNG_FROM_FLG") & "" = "Y" Then
                        'Send Customer Email?
                        If (dsData.Tables(0).Rows(0).Item("EMAIL_CUST_FLG") & "" = "Y") And (dsData.Tables(0).Rows(0).Item("EMAIL_CUST_FORM") & "" > "") Then
                            ' A contact email on the work order takes precedence. When it is
                            ' present, the customer master file is not queried at all.
                            If lblWOContact1Email.Text & "" > "" Then
                                ' The EMAIL_CUST_FORM value only decides whether a send happens;
                                ' it is not passed to SendAnEmail. CDbl throws if lblTaxAmt or
                                ' lblBalDue is not numeric, and that stops every email still
                                ' pending in this call.
                                clsUtilities.SendAnEmail(lblWOContact1Email.Text, strMsg, CDbl(lblTaxAmt.Text), CDbl(lblBalDue.Text))
                            Else
                                'default to the master file email.
                                strSQL = "select EMAIL_ADRS_1,EMAIL_ADRS_2 from AR_CUST where CUST_NO = @CustNo"
                                ' The master-file query depends on Session("Platform"): "PBS"
                                ' reads CUSFIL00, "GP" reads RM00101, and any other value reads
                                ' AR_CUST. The AR_CUST text assigned before this If is always
                                ' replaced by one of the branches.
                                If Session("Platform") = "PBS" Then
                                    strSQL = "Select PRIMARY_EMAIL from CUSFIL00 where CUST_NO = @CustNo"
                                ElseIf Session("Platform") = "GP" Then
                                    strSQL = "Select PHONE1 from RM00101 where CUSTNMBR = @CustNo"
                                Else
                                    strSQL = "Select EMAIL_ADRS_1 from AR_CUST where CUST_NO = @CustNo"
                                End If
                                dsData4.Dispose()
                                objDataAdapter.Dispose()
                                objCommand.CommandText = strSQL
                                objCommand.Parameters.Clear()
                                ' Appending "" passes an empty string rather than Nothing when the
                                ' label is empty. An empty customer number matches no row in a
                                ' normal table.
                                objCommand.Parameters.AddWithValue("@CustNo", lblCustNo.Text & "")
                                objDataAdapter.SelectCommand = objCommand
                                dsData4.Clear()
                                ' This query runs over objCommand, so it reads the
                                ' Session("DBName") database, not the status-code database.
                                objDataAdapter.Fill(dsData4)

                                If dsData4.Tables(0).Rows.Count > 0 Then
                                    ' The column read must match the query chosen above, so the
                                    ' platform test is repeated here. Reading PRIMARY_EMAIL from
                                    ' an AR_CUST result would throw.
                                    If Session("Platform") = "PBS" Then
                                        If dsData4.Tables(0).Rows(0).Item("PRIMARY_EMAIL") & "" > "" Then
                                            clsUtilities.SendAnEmail(dsData4.Tables(0).Rows(0).Item("PRIMARY_EMAIL"), strMsg, CDbl(lblTaxAmt.Text), CDbl(lblBalDue.Text))
                                        End If
                                    ElseIf Session("Platform") = "GP" Then
                                    Else
                                        If dsData4.Tables(0).Rows(0).Item("EMAIL_ADRS_1") & "" > "" Then
                                            clsUtilities.SendAnEmail(dsData4.Tables(0).Rows(0).Item("EMAIL_ADRS_1"), strMsg, CDbl(lblTaxAmt.Text), CDbl(lblBalDue.Text))
                                        End If
                                    End If

                                End If
                            End If
                        End If

                        'send tech email?
                        If (dsData.Tables(0).Rows(0).Item("EMAIL_TECH_FLG") & "" = "Y") And (dsData.Tables(0).Rows(0).Item("EMAIL_TECH_FORM") & "" > "") Then
                            ' Picks the technician from the labor line with the highest LBR_SEQ_NO
                            ' on this work order, which is the most recently sequenced line. Other
                            ' technicians on the order are not emailed.
                            strSQL = "select top 1 TECH_ID from WO_LABOR where WORK_ORDER_NO = @WONo order by LBR_SEQ_NO DESC"
                            dsData4.Dispose()
                            objDataAdapter.Dispose()
                            objCommandOk.CommandText = strSQL
                            objCommandOk.Parameters.Clear()
                            objCommandOk.Parameters.AddWithValue("@WONo", Session("WO_NO") & "")
                            objDataAdapter.SelectCommand = objCommandOk
                            dsData4.Clear()
                            objDataAdapter.Fill(dsData4)
                            ' A work order with no labor lines yields no technician, and the
                            ' technician email is silently skipped.
                            If dsData4.Tables(0).Rows.Count > 0 Then
                                strSQL = "select EMAIL_ADRS from SVC_TECH where TECH_ID = @TechID"
                                dsData3.Dispose()
                                objDataAdapter.Dispose()
                                objCommandOk.CommandText = strSQL
                                objCommandOk.Parameters.Clear()
                                ' DataRow column names are looked up case-insensitively, so
                                ' "Tech_ID" finds the TECH_ID column selected above.
                                objCommandOk.Parameters.AddWithValue("@TechID", dsData4.Tables(0).Rows(0).Item("Tech_ID") & "")
                                objDataAdapter.SelectCommand = objCommandOk
                                dsData3.Clear()
                                objDataAdapter.Fill(dsData3)
                                If dsData3.Tables(0).Rows.Count > 0 Then
                                    If dsData3.Tables(0).Rows(0).Item("EMAIL_ADRS") & "" > "" Then
                                        clsUtilities.SendAnEmail(dsData3.Tables(0).Rows(0).Item("EMAIL_ADRS"), strMsg, CDbl(lblTaxAmt.Text), CDbl(lblBalDue.Text))
                                    End If
                                End If
                            End If
                        End If

                        'Send email to the user that entered this wo??
                        If (dsData.Tables(0).Rows(0).Item("EMAIL_ENTRY_USER_FLG") & "" = "Y") And (dsData.Tables(0).Rows(0).Item("EMAIL_ENTRY_USER_FORM") & "" > "") Then
                            ' The entry user ID comes from the lblWOEntryUser label, not from the
                            ' database, so it is only as current as what the page displays.
                            strSQL = "select EMAIL_ADDRESS from SP_USER where USER_ID = @UserID"
                            dsData4.Dispose()
                            objDataAdapter.Dispose()
                            objCommandOk.CommandText = strSQL
                            objCommandOk.Parameters.Clear()
                            ' If the same address belongs to more than one recipient type, it
                            ' receives one email per matching rule. Addresses are not
                            ' de-duplicated.
                            objCommandOk.Parameters.AddWithValue("@UserID", lblWOEntryUser.Text & "")
                            objDataAdapter.SelectCommand = objCommandOk
                            dsData4.Clear()
                            objDataAdapter.Fill(dsData4)
                            If dsData4.Tables(0).Rows.Count > 0 Then
                                If dsData4.Tables(0).Rows(0).Item("EMAIL_ADDRESS") & "" > "" Then
                                    clsUtilities.SendAnEmail(dsData4.Tables(0).Rows(0).Item("EMAIL_ADDRESS"), strMsg, CDbl(lblTaxAmt.Text), CDbl(lblBalDue.Text))
                                End If
                            End If
                        End If

                        'Send email to the Last User that changed this wo??
                        If (dsData.Tables(0).Rows(0).Item("EMAIL_LAST_USER_FLG") & "" = "Y") And (dsData.Tables(0).Rows(0).Item("EMAIL_LAST_USER_FORM") & "" > "") Then
                            ' The lookup matches the entry-user query but uses lblWOLastMaintUser
                            ' as the key.
                            strSQL = "select EMAIL_ADDRESS from SP_USER where USER_ID = @UserID"
                            dsData4.Dispose()
                            objDataAdapter.Dispose()
                            objCommandOk.CommandText = strSQL
                            objCommandOk.Parameters.Clear()
                            objCommandOk.Parameters.AddWithValue("@UserID", lblWOLastMaintUser.Text & "")
                            objDataAdapter.SelectCommand = objCommandOk
                            dsData4.Clear()
                            objDataAdapter.Fill(dsData4)
                            If dsData4.Tables(0).Rows.Count > 0 Then
                                If dsData4.Tables(0).Rows(0).Item("EMAIL_ADDRESS") & "" > "" Then
                                    clsUtilities.SendAnEmail(dsData4.Tables(0).Rows(0).Item("EMAIL_ADDRESS"), strMsg, CDbl(lblTaxAmt.Text), CDbl(lblBalDue.Text))
                                End If
                            End If
                        End If

                        '12/18/2009 email other print forms
                        'send emial to email_this_addr? form EMAIL_THIS_FORM, 
                        If (dsData.Tables(0).Rows(0).Item("EMAIL_THIS_ADDR") & "" > "") And (dsData.Tables(0).Rows(0).Item("EMAIL_THIS_FORM") & "" > "") Then
                            ' The fixed addresses need no Y flag. A non-empty address together
                            ' with a non-empty form name is enough to send.
                            clsUtilities.SendAnEmail(dsData.Tables(0).Rows(0).Item("EMAIL_THIS_ADDR"), strMsg, CDbl(lblTaxAmt.Text), CDbl(lblBalDue.Text))
                        End If

                        ' The second fixed address is checked on its own, so either or both fixed
                        ' addresses can receive the message.
                        If (dsData.Tables(0).Rows(0).Item("EMAIL_THIS_ADDR_2") & "" > "") And (dsData.Tables(0).Rows(0).Item("EMAIL_THIS_FORM_2") & "" > "") Then
                            clsUtilities.SendAnEmail(dsData.Tables(0).Rows(0).Item("EMAIL_THIS_ADDR_2"), strMsg, CDbl(lblTaxAmt.Text), CDbl(lblBalDue.Text))
                        End If
                    End If
                End If
            End If
            ' This block runs whether or not the old-status block sent anything.
            If strNewStatus > "" Then
                'Send status changed from something else email.
                '12/18/2009 address other email fields

                strMsg = "Work Order " & Session("WO_NO") & " for customer " & lblName.Text
                strMsg = strMsg & " is "
                strMsg = strMsg & "now "
                ' With the values above and strNewStatus "CLOSED", the result is "Work Order 1234
                ' for customer Northside is now CLOSED."
                strMsg = strMsg & strNewStatus & "."

                ' Uses the same column list as the old-status query, except that EMAIL_CHNG_TO_FLG
                ' replaces EMAIL_CHNG_FROM_FLG. Refilling dsData replaces the old status row that
                ' the earlier block used.
                strSQL = "select DESCRIPTION, EMAIL_CHNG_TO_FLG, EMAIL_CUST_FLG, EMAIL_CUST_FORM, EMAIL_TECH_FLG, EMAIL_TECH_FORM, EMAIL_ENTRY_USER_FLG, EMAIL_ENTRY_USER_FORM, EMAIL_LAST_USER_FLG, EMAIL_LAST_USER_FORM, EMAIL_THIS_ADDR, EMAIL_THIS_FORM, EMAIL_THIS_ADDR_2, EMAIL_THIS_FORM_2 from STATUS_CODE where code = @Code"
                dsData.Dispose()
                objDataAdapter.Dispose()
                objCommandOk.CommandText = strSQL
                objCommandOk.Parameters.Clear()
                objCommandOk.Parameters.AddWithValue("@Code", strNewStatus)
                objDataAdapter.SelectCommand = objCommandOk
                dsData.Clear()
                objDataAdapter.Fill(dsData)
                If dsData.Tables(0).Rows.Count > 0 Then
                    ' Recipient settings such as EMAIL_CUST_FLG are shared by both directions, so
                    ' only this flag decides whether entering the status notifies anyone.
                    If dsData.Tables(0).Rows(0).Item("EMAIL_CHNG_TO_FLG") & "" = "Y" Then
                        'Send Customer Email?
                        If (dsData.Tables(0).Rows(0).Item("EMAIL_CUST_FLG") & "" = "Y") And (dsData.Tables(0).Rows(0).Item("EMAIL_CUST_FORM") & "" > "") Then
                            ' The contact email again takes precedence over the master file,
                            ' matching the old-status block.
                            If lblWOContact1Email.Text & "" > "" Then
                                clsUtilities.SendAnEmail(lblWOContact1Email.Text, strMsg, CDbl(lblTaxAmt.Text), CDbl(lblBalDue.Text))
                            Else
                                'default to the master file email.
                                strSQL = "select EMAIL_ADRS_1,EMAIL_ADRS_2 from AR_CUST where CUST_NO = @CustNo"
                                If Session("Platform") = "PBS" Then
                                    strSQL = "Select PRIMARY_EMAIL from CUSFIL00 where CUST_NO = @CustNo"
                                ElseIf Session("Platform") = "GP" Then
                                    strSQL = "Select PHONE1 from RM00101 where CUSTNMBR = @CustNo"
                                Else
                                    strSQL = "Select EMAIL_ADRS_1 from AR_CUST where CUST_NO = @CustNo"
                                End If
                                dsData4.Dispose()
                                objDataAdapter.Dispose()
                                objCommand.CommandText = strSQL
                                objCommand.Parameters.Clear()
                                objCommand.Parameters.AddWithValue("@CustNo", lblCustNo.Text & "")
                                objDataAdapter.SelectCommand = objCommand
                                dsData4.Clear()
                                objDataAdapter.Fill(dsData4)
                                ' No master-file row for the customer number means the customer
                                ' gets no email and processing continues with the technician
                                ' check.
                                If dsData4.Tables(0).Rows.Count > 0 Then
                                    If Session("Platform") = "PBS" Then
                                        If dsData4.Tables(0).Rows(0).Item("PRIMARY_EMAIL") & "" > "" Then
                                            clsUtilities.SendAnEmail(dsData4.Tables(0).Rows(0).Item("PRIMARY_EMAIL"), strMsg, CDbl(lblTaxAmt.Text), CDbl(lblBalDue.Text))
                                        End If
                                    ElseIf Session("Platform") = "GP" Then
                                    Else
                                        If dsData4.Tables(0).Rows(0).Item("EMAIL_ADRS_1") & "" > "" Then
                                            clsUtilities.SendAnEmail(dsData4.Tables(0).Rows(0).Item("EMAIL_ADRS_1"), strMsg, CDbl(lblTaxAmt.Text), CDbl(lblBalDue.Text))
                                        End If
                                    End If
                                End If
                            End If
                        End If

                        'send tech email?
                        If (dsData.Tables(0).Rows(0).Item("EMAIL_TECH_FLG") & "" = "Y") And (dsData.Tables(0).Rows(0).Item("EMAIL_TECH_FORM") & "" > "") Then
                            ' Finds the technician on the highest-sequenced labor line, as in the
                            ' old-status block.
                            strSQL = "select top 1 TECH_ID from WO_LABOR where WORK_ORDER_NO = @WONo order by LBR_SEQ_NO DESC"
                            dsData4.Dispose()
                            objDataAdapter.Dispose()
                            objCommandOk.CommandText = strSQL
                            objCommandOk.Parameters.Clear()
                            objCommandOk.Parameters.AddWithValue("@WONo", Session("WO_NO") & "")
                            objDataAdapter.SelectCommand = objCommandOk
                            dsData4.Clear()
                            objDataAdapter.Fill(dsData4)
                            If dsData4.Tables(0).Rows.Count > 0 Then
                                strSQL = "select EMAIL_ADRS from SVC_TECH where TECH_ID = @TechID"
                                dsData3.Dispose()
                                objDataAdapter.Dispose()
                                objCommandOk.CommandText = strSQL
                                objCommandOk.Parameters.Clear()
                                ' If the TECH_ID column is DBNull, appending "" passes an empty
                                ' ID, and the SVC_TECH lookup then finds no row in normal data.
                                objCommandOk.Parameters.AddWithValue("@TechID", dsData4.Tables(0).Rows(0).Item("TECH_ID") & "")
                                objDataAdapter.SelectCommand = objCommandOk
                                dsData3.Clear()
                                objDataAdapter.Fill(dsData3)
                                If dsData3.Tables(0).Rows.Count > 0 Then

                                    ' An empty or null technician address skips the send without
                                    ' raising an error.
                                    If dsData3.Tables(0).Rows(0).Item("EMAIL_ADRS") & "" > "" Then
                                        clsUtilities.SendAnEmail(dsData3.Tables(0).Rows(0).Item("EMAIL_ADRS"), strMsg, CDbl(lblTaxAmt.Text), CDbl(lblBalDue.Text))
                                    End If
                                End If
                            End If
                        End If

                        'Send email to the user that entered this wo??
                        If (dsData.Tables(0).Rows(0).Item("EMAIL_ENTRY_USER_FLG") & "" = "Y") And (dsData.Tables(0).Rows(0).Item("EMAIL_ENTRY_USER_FORM") & "" > "") Then
                            ' Looks up the entry user's address in SP_USER, keyed by the
                            ' lblWOEntryUser label.
                            strSQL = "select EMAIL_ADDRESS from SP_USER where USER_ID = @UserID"
                            dsData4.Dispose()
                            objDataAdapter.Dispose()
                            objCommandOk.CommandText = strSQL
                            objCommandOk.Parameters.Clear()
                            objCommandOk.Parameters.AddWithValue("@UserID", lblWOEntryUser.Text & "")
                            objDataAdapter.SelectCommand = objCommandOk
                            dsData4.Clear()
                            objDataAdapter.Fill(dsData4)
                            If dsData4.Tables(0).Rows.Count > 0 Then
                                If dsData4.Tables(0).Rows(0).Item("EMAIL_ADDRESS") & "" > "" Then
                                    clsUtilities.SendAnEmail(dsData4.Tables(0).Rows(0).Item("EMAIL_ADDRESS"), strMsg, CDbl(lblTaxAmt.Text), CDbl(lblBalDue.Text))
                                End If
                            End If
                        End If

                        'Send email to the Last User that changed this wo??
                        If (dsData.Tables(0).Rows(0).Item("EMAIL_LAST_USER_FLG") & "" = "Y") And (dsData.Tables(0).Rows(0).Item("EMAIL_LAST_USER_FORM") & "" > "") Then
                            ' Looks up the last-maintaining user's address in SP_USER, keyed by
                            ' the lblWOLastMaintUser label.
                            strSQL = "select EMAIL_ADDRESS from SP_USER where USER_ID = @UserID"
                            dsData4.Dispose()
                            objDataAdapter.Dispose()
                            objCommandOk.CommandText = strSQL
                            objCommandOk.Parameters.Clear()
                            objCommandOk.Parameters.AddWithValue("@UserID", lblWOLastMaintUser.Text & "")
                            objDataAdapter.SelectCommand = objCommandOk
                            dsData4.Clear()
                            objDataAdapter.Fill(dsData4)
                            If dsData4.Tables(0).Rows.Count > 0 Then
                                If dsData4.Tables(0).Rows(0).Item("EMAIL_ADDRESS") & "" > "" Then
                                    clsUtilities.SendAnEmail(dsData4.Tables(0).Rows(0).Item("EMAIL_ADDRESS"), strMsg, CDbl(lblTaxAmt.Text), CDbl(lblBalDue.Text))
                                End If
                            End If
                        End If

                        '12/18/2009 email other print forms
                        'send emial to email_this_addr? form EMAIL_THIS_FORM, 
                        If (dsData.Tables(0).Rows(0).Item("EMAIL_THIS_ADDR") & "" > "") And (dsData.Tables(0).Rows(0).Item("EMAIL_THIS_FORM") & "" > "") Then
                            ' The same fixed-address rule as before, read from the new status's
                            ' own row.
                            clsUtilities.SendAnEmail(dsData.Tables(0).Rows(0).Item("EMAIL_THIS_ADDR"), strMsg, CDbl(lblTaxAmt.Text), CDbl(lblBalDue.Text))
                        End If

                        If (dsData.Tables(0).Rows(0).Item("EMAIL_THIS_ADDR_2") & "" > "") And (dsData.Tables(0).Rows(0).Item("EMAIL_THIS_FORM_2") & "" > "") Then
                            ' This is the last send of the call. After it, the Using block closes
                            ' both connections.
                            clsUtilities.SendAnEmail(dsData.Tables(0).Rows(0).Item("EMAIL_THIS_ADDR_2"), strMsg, CDbl(lblTaxAmt.Text), CDbl(lblBalDue.Text))
                        End If
                    End If
                End If
            End If
        End Using
    End Sub


End Class
