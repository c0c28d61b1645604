' Builds the summary page for the work order held in session. It shows the work order and task
' details and the last stored signature, then totals parts, labor, additional charges and taxes
' into a total and a balance due. It also lets the user sign, email the tax and balance, or move
' to related pages. Page_Load reads the email settings, then SetDatasource queries the databases
' and keeps every running total in label text; the signing and email handlers later read these
' labels instead of querying again. Signing stores the signature through UpdateSigNote and, when
' the session asks for it, closes the technician's open labor line through UpdateLabor, which
' prices the hours with CalcDfltHoursToBill and lets SetDfltWOStatus recompute the status. A
' status change triggers ProcStatusChangeEmail, and each method builds its connection strings from
' session values: SVDBName for service tables and DBName for customer and item tables.
Imports System
Imports System.Linq
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports System.Data

Partial Class WOSummary
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Fills every display label for Session("WO_NO"). Header labels come from a task row joined to
    ''' its work order. The amount labels start at "0", serve as running totals read back through
    ''' Val, and get two-decimal formatting only after their section is summed. Taxes come from
    ''' clsUtilities.CalcTaxAmts, called once per priced part and once for all taxable labor and
    ''' additional charges together, with the amount for each tax entry summed in arrTaxes.
    ''' </summary>
    Protected Sub SetDatasource()

        ' These labels are blanked first so that a work order without any task row shows empty
        ' task fields; the other header labels are only set when a row is found.
        lblName.Text = ""
        lblTaskName.Text = ""
        lblInvcCode.Text = ""
        lblModel.Text = ""
        lblSerial.Text = ""
        lblEqpDesc.Text = ""
        lblProblem.Text = ""

        ' strConnection points at the service database (SVDBName) and serves every query below
        ' except the item tax category lookup, which goes through conn on the DBName database.
        Dim strConnection As String = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        Dim strConnection2 As String = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("DBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        ' conn is opened at the start of the Using block and stays open, so the adapter fills
        ' through cmd on it find it already open.
        Dim conn As New SqlConnection(strConnection2)
        Dim intRowCntr As Integer
        ' Holds the task number of the previous labor row; labor rows are ordered by task, so the
        ' invoicing code and flat-time lookups run each time the task number changes.
        Dim intPrevTaskSeqNo As Integer
        Dim strSQLNext As String
        ' cmd runs only the IM_ITEM lookup on conn; its text and parameters are set just before
        ' each use.
        Dim cmd As New SqlCommand(strSQLNext, conn)
        Dim ds As New DataSet
        Dim ds4 As New DataSet
        Dim strTaxCateg As String

        ' dblDollarsBilledTaxable gathers taxable labor and additional charge amounts for one tax
        ' calculation at the end, while dblPtsDollarsBilledTaxable gathers taxable parts, which
        ' are taxed one by one with their own item category.
        Dim dblHoursBilled As Double
        Dim dblDollarsBilled As Double
        Dim dblDollarsBilledTaxable As Double
        Dim dblPtsDollarsBilledTaxable As Double
        Dim dblDollarsBilledTaxes As Double
        Dim bolFlatHrs As Boolean
        ' arrTaxes has four rows and one column per tax entry returned by CalcTaxAmts: row 0 sums
        ' the rounded amounts across all calls, and rows 1 to 3 keep that entry's values from the
        ' latest call. arrPartTaxes holds the latest call's result.
        Dim arrTaxes(,) As String
        Dim arrPartTaxes(,) As String
        Using conn
            ' Opened here because the item lookup below reuses cmd on conn without opening it;
            ' conn2 is never opened explicitly, and each Fill on it opens and closes it itself.
            conn.Open()

            Using conn2 As New SqlConnection(strConnection)
                ' Session keys are case-insensitive, so WO_No and WO_NO refer to the same value.
                ' With no task number, the work order's first task row fills the labels.
                If Session("WO_No") > "" And Session("Task_Seq_No") > "" Then
                    ' With a task number, only the requested task row of the work order is read;
                    ' the LEFT JOIN keeps the task row even if its work order row is missing,
                    ' leaving the work order columns null.
                    strSQLNext = "SELECT [WORK_ORDER].[Work_Order_No], " _
                & "[WORK_ORDER].[Customer], " _
                & "[WORK_ORDER].[SVC_SITE_NAME], " _
                & "[WORK_ORDER].[TAX_CODE], " _
                & "[WORK_ORDER].[CONTACT_1_EMAIL], " _
                & "[WORK_ORDER].[ENTRY_USER], " _
                & "[WORK_ORDER].[LAST_MAINT_USER], " _
                & "[WO_TASK].[NAME], " _
                & "[WO_TASK].[INVOICING_CODE], " _
                & "[WO_TASK].[MODEL], " _
                & "[WO_TASK].[SERIAL_NO], " _
                & "[WO_TASK].[DESCRIPTION], " _
                & "[WO_TASK].[PROBLEM], " _
                & "[WORK_ORDER].[TOT_PAYMENTS] " _
                & "FROM [WO_TASK] LEFT JOIN [WORK_ORDER] ON [WORK_ORDER].[Work_Order_No] = [WO_TASK].[Work_Order_No] WHERE ([WO_TASK].[WORK_ORDER_NO] = @WO_NO and [WO_TASK].[TASK_SEQ_NO] = @TASK_SEQ_NO)"
                Else
                    ' Without a task number every task row of the work order is returned, and only
                    ' the first row the server returns is shown below.
                    strSQLNext = "SELECT [WORK_ORDER].[Work_Order_No], " _
                    & "[WORK_ORDER].[Customer], " _
                    & "[WORK_ORDER].[SVC_SITE_NAME], " _
                    & "[WORK_ORDER].[TAX_CODE], " _
                    & "[WORK_ORDER].[CONTACT_1_EMAIL], " _
                    & "[WORK_ORDER].[ENTRY_USER], " _
                    & "[WORK_ORDER].[LAST_MAINT_USER], " _
                    & "[WO_TASK].[NAME], " _
                    & "[WO_TASK].[INVOICING_CODE], " _
                    & "[WO_TASK].[MODEL], " _
                    & "[WO_TASK].[SERIAL_NO], " _
                    & "[WO_TASK].[DESCRIPTION], " _
                    & "[WO_TASK].[PROBLEM], " _
                    & "[WORK_ORDER].[TOT_PAYMENTS] " _
                    & "FROM [WO_TASK] LEFT JOIN [WORK_ORDER] ON [WORK_ORDER].[Work_Order_No] = [WO_TASK].[Work_Order_No] WHERE ([WO_TASK].[WORK_ORDER_NO] = @WO_NO)"
                End If
                ' The same command and adapter are reused for every later query on conn2. Each use
                ' resets CommandText and clears the parameters first, so no value carries over
                ' between queries.
                Dim cmdT As New SqlCommand(strSQLNext, conn2)
                ' Appending "" turns a missing session value into an empty string, so the
                ' parameter always holds a string.
                cmdT.Parameters.AddWithValue("@WO_NO", Session("WO_NO") & "")
                cmdT.Parameters.AddWithValue("@TASK_SEQ_NO", Session("Task_Seq_No") & "")
                Dim dt As New DataTable, sdaT As New SqlDataAdapter(cmdT)
                sdaT.Fill(dt)
                If dt.Rows.Count > 0 Then
                    ' Convert.ToString returns an empty string for DBNull, so null columns from
                    ' the LEFT JOIN show as blank labels.
                    lblCustNo.Text = Convert.ToString(dt.Rows(0)("CUSTOMER"))
                    lblName.Text = Convert.ToString(dt.Rows(0)("SVC_SITE_NAME"))
                    lblTaskName.Text = Convert.ToString(dt.Rows(0)("NAME"))
                    lblInvcCode.Text = Convert.ToString(dt.Rows(0)("INVOICING_CODE"))
                    lblModel.Text = Convert.ToString(dt.Rows(0)("MODEL"))
                    lblSerial.Text = Convert.ToString(dt.Rows(0)("SERIAL_NO"))
                    lblEqpDesc.Text = Convert.ToString(dt.Rows(0)("DESCRIPTION"))
                    lblProblem.Text = Convert.ToString(dt.Rows(0)("PROBLEM"))
                    ' Trimmed because the code is passed to CalcTaxAmts and compared with ""
                    ' before the final tax call; trailing spaces would otherwise make a blank code
                    ' look non-empty.
                    lblTaxCode.Text = Trim(Convert.ToString(dt.Rows(0)("TAX_CODE")))
                    ' A null payment total becomes "" here, which Val later reads as 0.
                    lblPmntsRcvd.Text = dt.Rows(0)("TOT_PAYMENTS") & ""
                    ' These three labels feed ProcStatusChangeEmail, which mails the contact
                    ' address first and uses the two user ids to look up user emails.
                    lblWOContact1Email.Text = Convert.ToString(dt.Rows(0)("CONTACT_1_EMAIL"))
                    lblWOEntryUser.Text = Convert.ToString(dt.Rows(0)("ENTRY_USER"))
                    lblWOLastMaintUser.Text = Convert.ToString(dt.Rows(0)("LAST_MAINT_USER"))
                End If

                ' Task 0 with labor 0 is the work-order-level signature row, which UpdateSigNote also
                ' writes. If there are several rows, the last non-null SIG_DATA wins. The SVG is
                ' shown as an image of it, so none of its text becomes part of the page.
                strSQLNext = "SELECT [SIG_DATA] FROM [WO_SIGNATURES] WHERE ([WORK_ORDER_NO] = @WO_NO and [TASK_SEQ_NO] = 0  and [LBR_SEQ_NO] = 0)"
                ' Clear drops the rows but keeps the previous query's columns; Fill then adds any
                ' new columns, so the table holds a mix of columns and only the ones named here
                ' are read.
                dt.Clear()
                cmdT.CommandText = strSQLNext
                cmdT.Parameters.Clear()
                cmdT.Parameters.AddWithValue("@WO_NO", Session("WO_NO") & "")
                sdaT.Dispose()
                sdaT.SelectCommand = cmdT
                sdaT.Fill(dt)

                If dt.Rows.Count > 0 Then
                    For Each row As DataRow In dt.Rows
                        If IsDBNull(row("SIG_DATA")) = True Then
                        Else
                            ' The SVG text is Base64-encoded from its UTF-8 bytes into a data URI,
                            ' so quotes or angle brackets inside it cannot end the src attribute.
                            lblSig.Text = "<img src=""data:image/svg+xml;base64," & Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(row("SIG_DATA"))) & """ />"
                        End If
                    Next
                End If

                'Filling Parts data

                lblPtsQty.Text = "0"
                ' Every amount label is reset to "0" because the loops below read each one back
                ' with Val and add to it; lblTotalAmt collects parts, labor, additional charges
                ' and finally taxes.
                lblPtsAmt.Text = "0"
                lblLbrQty.Text = "0"
                lblLbrAmt.Text = "0"
                lblAddlQty.Text = "0"
                lblAddlAmt.Text = "0"
                lblTaxAmt.Text = "0"
                lblTotalAmt.Text = "0"
                lblBalDue.Text = "0"

                ' All parts of the work order are summed whatever their task, even when a task
                ' number is in session.
                strSQLNext = "SELECT [ITEM_NO], [Qty_Used], [Unit_Price], [IS_TAXABLE] FROM [WO_PARTS] WHERE ([WORK_ORDER_NO] = @WO_NO)"
                dt.Clear()
                cmdT.CommandText = strSQLNext
                cmdT.Parameters.Clear()
                cmdT.Parameters.AddWithValue("@WO_NO", Session("WO_NO") & "")
                sdaT.Dispose()
                sdaT.SelectCommand = cmdT
                sdaT.Fill(dt)

                If dt.Rows.Count > 0 Then
                    For Each row As DataRow In dt.Rows
                        ' The count includes parts whose quantity or price is null, although those
                        ' add nothing to the amounts.
                        lblPtsQty.Text = Val(lblPtsQty.Text) + 1
                        'Add to running total for this task/labor seq no.
                        If IsDBNull(row("Qty_Used")) = False And IsDBNull(row("Unit_Price")) = False Then
                            ' The label still holds a plain number here; Val stops at a thousands
                            ' separator, so formatting waits until after the loop. Example:
                            ' Val("1,234.50") gives 1, while Val("1234.5") gives 1234.5.
                            lblPtsAmt.Text = Val(lblPtsAmt.Text) + (row("Qty_Used") * row("Unit_Price"))
                            lblTotalAmt.Text = Val(lblTotalAmt.Text) + (row("Qty_Used") * row("Unit_Price"))
                            dblDollarsBilled = row("Qty_Used") * row("Unit_Price")
                            ' For platform "CP" the item's TAX_CATEG_COD is looked up so
                            ' CalcTaxAmts can apply the item's category; on other platforms, or
                            ' when the item or its code is missing, strTaxCateg stays empty.
                            If Convert.ToString(row("IS_TAXABLE")) = "Y" Then
                                dblPtsDollarsBilledTaxable = dblPtsDollarsBilledTaxable + dblDollarsBilled
                                strTaxCateg = ""
                                If Session("Platform") = "CP" Then
                                    strSQLNext = "select ITEM_NO, TAX_CATEG_COD, CATEG_COD, SUBCAT_COD from IM_ITEM where ITEM_NO = @ITEM_NO"
                                    cmd.CommandText = strSQLNext
                                    cmd.Parameters.Clear()
                                    cmd.Parameters.AddWithValue("@ITEM_NO", row("ITEM_NO") & "")
                                    sdaT.Dispose()
                                    sdaT.SelectCommand = cmd
                                    ' Clearing the DataSet removes the previous item's rows, so
                                    ' Tables(0) holds only this item's result.
                                    ds.Clear()
                                    sdaT.Fill(ds)
                                    If ds.Tables(0).Rows.Count > 0 Then
                                        If IsDBNull(ds.Tables(0).Rows(0)("TAX_CATEG_COD")) = False Then
                                            strTaxCateg = ds.Tables(0).Rows(0)("TAX_CATEG_COD")
                                        End If
                                    End If
                                End If
                            End If
                            ' Every priced part calls CalcTaxAmts, a non-taxable part with amount
                            ' 0, so arrTaxes is sized from a result even when no part is taxable.
                            If Convert.ToString(row("IS_TAXABLE")) = "Y" Then
                                If IsDBNull(lblTaxCode.Text) = True Then
                                    arrPartTaxes = clsUtilities.CalcTaxAmts(dblDollarsBilled, "", strTaxCateg)
                                Else
                                    arrPartTaxes = clsUtilities.CalcTaxAmts(dblDollarsBilled, lblTaxCode.Text, strTaxCateg)
                                End If
                            Else
                                If IsDBNull(lblTaxCode.Text) = True Then
                                    arrPartTaxes = clsUtilities.CalcTaxAmts(0, "", strTaxCateg)
                                Else
                                    arrPartTaxes = clsUtilities.CalcTaxAmts(0, lblTaxCode.Text, strTaxCateg)
                                End If
                            End If
                            ' ReDim Preserve may only change the last dimension, so the four rows
                            ' are kept and the number of entry columns follows the latest result;
                            ' values in columns that remain are preserved.
                            ReDim Preserve arrTaxes(3, UBound(arrPartTaxes, 2))
                            For intRowCntr = 0 To UBound(arrPartTaxes, 2)
                                ' Each entry is rounded to cents, half away from zero, before it
                                ' is added, so the tax total is a sum of rounded amounts. Example:
                                ' two parts each giving 0.125 of one tax add 0.13 + 0.13 = 0.26,
                                ' not 0.25.
                                dblDollarsBilledTaxes = Math.Round(Val(arrPartTaxes(0, intRowCntr)), 2, MidpointRounding.AwayFromZero) + dblDollarsBilledTaxes
                                ' The string cell is read through Val, so an empty new cell counts
                                ' as 0, and the sum is stored back as text.
                                arrTaxes(0, intRowCntr) = Val(arrTaxes(0, intRowCntr)) + Math.Round(Val(arrPartTaxes(0, intRowCntr)), 2, MidpointRounding.AwayFromZero)
                                arrTaxes(1, intRowCntr) = arrPartTaxes(1, intRowCntr)
                                arrTaxes(2, intRowCntr) = arrPartTaxes(2, intRowCntr)
                                arrTaxes(3, intRowCntr) = arrPartTaxes(3, intRowCntr)
                            Next intRowCntr
                        End If
                    Next row
                    ' lblPtsAmt is formatted once, after all parts are summed; with no parts it
                    ' keeps the "0" set above.
                    lblPtsAmt.Text = String.Format("{0:N2}", Val(lblPtsAmt.Text))
                End If

                'Fill labor            
                strSQLNext = "SELECT [TASK_SEQ_NO],[HOURS_TO_BILL],[HOURLY_PRICE],[IS_TAXABLE],[HRS_ADJ_FOR_FLAT] FROM [WO_LABOR] WHERE ([WORK_ORDER_NO] = @WO_NO) order by TASK_SEQ_NO, LBR_SEQ_NO"
                dt.Clear()
                cmdT.CommandText = strSQLNext
                cmdT.Parameters.Clear()
                cmdT.Parameters.AddWithValue("@WO_NO", Session("WO_NO") & "")
                sdaT.Dispose()
                sdaT.SelectCommand = cmdT
                sdaT.Fill(dt)

                If dt.Rows.Count > 0 Then
                    For Each row2 As DataRow In dt.Rows()
                        lblLbrQty.Text = Val(lblLbrQty.Text) + 1
                        ' Nulls are replaced only in the in-memory row so the subtraction below
                        ' works; nothing is written back.
                        If IsDBNull(row2("HRS_ADJ_FOR_FLAT")) Then
                            row2("HRS_ADJ_FOR_FLAT") = 0
                        End If
                        ' On a new task, its invoicing code is read into ds and that code's
                        ' flat-charge minutes and flag into ds4, so the pool restarts for each
                        ' task. If the task row is missing, ds is empty and the check below skips
                        ' the flat adjustment, even though ds4 may still hold an earlier task's
                        ' settings.
                        If row2("TASK_SEQ_NO") <> intPrevTaskSeqNo Then
                            strSQLNext = "Select INVOICING_CODE from WO_TASK where WORK_ORDER_NO = @WO_NO and  TASK_SEQ_NO = @TASK_SEQ_NO"
                            cmdT.CommandText = strSQLNext
                            cmdT.Parameters.Clear()
                            cmdT.Parameters.AddWithValue("@WO_NO", Session("WO_NO") & "")
                            cmdT.Parameters.AddWithValue("@TASK_SEQ_NO", row2("TASK_SEQ_NO") & "")
                            sdaT.Dispose()
                            sdaT.SelectCommand = cmdT
                            ds.Clear()
                            sdaT.Fill(ds)
                            If ds.Tables(0).Rows.Count > 0 Then
                                strSQLNext = "Select TIME_FOR_FLAT_CHG, APPLY_LBR_TIMES_FLG from INVOICING_CODE where CODE = @CODE"
                                cmdT.CommandText = strSQLNext
                                cmdT.Parameters.Clear()
                                cmdT.Parameters.AddWithValue("@CODE", ds.Tables(0).Rows(0)("INVOICING_CODE") & "")
                                sdaT.Dispose()
                                sdaT.SelectCommand = cmdT
                                ds4.Clear()
                                sdaT.Fill(ds4)
                            End If
                            intPrevTaskSeqNo = row2("TASK_SEQ_NO")
                        End If

                        'Add to running total for this task/labor seq no.
                        If IsDBNull(row2("HOURS_TO_BILL")) = False And IsDBNull(row2("HOURLY_PRICE")) = False Then
                            ' Only lines with positive hours are adjusted; for zero or negative
                            ' hours the stored HRS_ADJ_FOR_FLAT, or 0 if it was null, is
                            ' subtracted as it is.
                            If row2("HOURS_TO_BILL") > 0 Then
                                ' The stored adjustment is discarded and recomputed from the
                                ' remaining flat time.
                                row2("HRS_ADJ_FOR_FLAT") = 0
                                If ds.Tables(0).Rows.Count > 0 AndAlso ds4.Tables(0).Rows.Count > 0 Then
                                    If IsDBNull(ds4.Tables(0).Rows(0)("TIME_FOR_FLAT_CHG")) = False Then
                                        ' TIME_FOR_FLAT_CHG counts minutes covered by the flat
                                        ' charge (it is compared with hours × 60); while it is
                                        ' above zero, billed hours of this task are reduced by it.
                                        If ds4.Tables(0).Rows(0)("TIME_FOR_FLAT_CHG") > 0 Then
                                            ' The flag is set once any line meets a positive pool
                                            ' and stays set for the rest of the loop, marking the
                                            ' labor description as adjusted.
                                            bolFlatHrs = True
                                            ' Example with 90 flat minutes: a 2-hour line exceeds
                                            ' them, so the adjustment is Round(90 / 60, 2) = 1.5
                                            ' hours and 0.5 hours are billed; a 1-hour line fits,
                                            ' so the whole hour is covered and 0 hours are billed.
                                            If row2("HOURS_TO_BILL") * 60 > ds4.Tables(0).Rows(0)("TIME_FOR_FLAT_CHG") Then
                                                row2("HRS_ADJ_FOR_FLAT") = Math.Round(ds4.Tables(0).Rows(0)("TIME_FOR_FLAT_CHG") / 60, 2, MidpointRounding.AwayFromZero)
                                            Else
                                                row2("HRS_ADJ_FOR_FLAT") = row2("HOURS_TO_BILL")
                                            End If
                                            ' With flag "T" the minutes used are taken from the
                                            ' in-memory pool, so later lines of the same task draw
                                            ' on what is left: 90 minutes less a covered 1-hour
                                            ' line leaves 30, and the next 1-hour line is reduced
                                            ' by 0.5 hours. Any other flag empties the pool, so
                                            ' only the first line with hours is adjusted.
                                            If Convert.ToString(ds4.Tables(0).Rows(0)("APPLY_LBR_TIMES_FLG")) = "T" Then
                                                ds4.Tables(0).Rows(0)("TIME_FOR_FLAT_CHG") = ds4.Tables(0).Rows(0)("TIME_FOR_FLAT_CHG") - (row2("HRS_ADJ_FOR_FLAT") * 60)
                                            Else
                                                ds4.Tables(0).Rows(0)("TIME_FOR_FLAT_CHG") = 0
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            ' The billed labor amount is (hours − adjustment) × hourly price; for
                            ' example, 2 hours with 1.5 adjusted at 80 per hour gives 40.
                            lblLbrAmt.Text = Val(lblLbrAmt.Text) + ((row2("HOURS_TO_BILL") - row2("HRS_ADJ_FOR_FLAT")) * row2("HOURLY_PRICE"))
                            lblTotalAmt.Text = Val(lblTotalAmt.Text) + ((row2("HOURS_TO_BILL") - row2("HRS_ADJ_FOR_FLAT")) * row2("HOURLY_PRICE"))
                            If Convert.ToString(row2("IS_TAXABLE")) = "Y" Then
                                ' Taxable labor is not taxed here; it joins
                                ' dblDollarsBilledTaxable for the single tax call after the
                                ' additional charges.
                                dblDollarsBilledTaxable = dblDollarsBilledTaxable + ((row2("HOURS_TO_BILL") - row2("HRS_ADJ_FOR_FLAT")) * row2("HOURLY_PRICE"))
                            End If
                        End If
                    Next row2
                    If bolFlatHrs = True Then
                        ' The suffix is appended to whatever text the label already holds from the
                        ' page markup.
                        lblLbrDesc.Text = lblLbrDesc.Text & " (adj)"
                    End If
                    lblLbrAmt.Text = String.Format("{0:N2}", Val(lblLbrAmt.Text))
                End If


                ' Additional charges are also summed for the whole work order; a null AMOUNT is
                ' counted in lblAddlQty but adds nothing.
                strSQLNext = "SELECT [AMOUNT], [IS_TAXABLE] FROM [WO_ADDL_CHG] WHERE ([WORK_ORDER_NO] = @WO_NO)"
                dt.Clear()
                cmdT.CommandText = strSQLNext
                cmdT.Parameters.Clear()
                cmdT.Parameters.AddWithValue("@WO_NO", Session("WO_NO") & "")
                sdaT.Dispose()
                sdaT.SelectCommand = cmdT
                sdaT.Fill(dt)

                If dt.Rows.Count > 0 Then
                    For Each row3 As DataRow In dt.Rows()
                        lblAddlQty.Text = Val(lblAddlQty.Text) + 1
                        If IsDBNull(row3("AMOUNT")) = False Then
                            lblAddlAmt.Text = Val(lblAddlAmt.Text) + row3("AMOUNT")
                            lblTotalAmt.Text = Val(lblTotalAmt.Text) + row3("AMOUNT")
                            If Convert.ToString(row3("IS_TAXABLE")) = "Y" Then
                                dblDollarsBilledTaxable = dblDollarsBilledTaxable + row3("AMOUNT")
                            End If
                        End If
                    Next row3
                    lblAddlAmt.Text = String.Format("{0:N2}", Val(lblAddlAmt.Text))
                End If

                'Calc taxes
                dblHoursBilled = 0
                If IsDBNull(lblTaxCode.Text) = True Or lblTaxCode.Text = "" Then
                    ' Labor and additional charges are taxed together with category "*", and the
                    ' result is merged into arrTaxes the same way as the parts results.
                    ' dblHoursBilled is 0 here, so the amount passed is the taxable total itself.
                    arrPartTaxes = clsUtilities.CalcTaxAmts(dblDollarsBilledTaxable - dblHoursBilled, "", "*")
                Else
                    arrPartTaxes = clsUtilities.CalcTaxAmts(dblDollarsBilledTaxable - dblHoursBilled, lblTaxCode.Text, "*")
                End If

                ' Merging after the parts loop makes each entry's row 0 the sum of the part taxes
                ' and this labor and charge tax, each rounded to cents first.
                ReDim Preserve arrTaxes(3, UBound(arrPartTaxes, 2))
                For intRowCntr = 0 To UBound(arrPartTaxes, 2)
                    dblDollarsBilledTaxes = Math.Round(Val(arrPartTaxes(0, intRowCntr)), 2, MidpointRounding.AwayFromZero) + dblDollarsBilledTaxes
                    arrTaxes(0, intRowCntr) = Val(arrTaxes(0, intRowCntr)) + Math.Round(Val(arrPartTaxes(0, intRowCntr)), 2, MidpointRounding.AwayFromZero)
                    arrTaxes(1, intRowCntr) = arrPartTaxes(1, intRowCntr)
                    arrTaxes(2, intRowCntr) = arrPartTaxes(2, intRowCntr)
                    arrTaxes(3, intRowCntr) = arrPartTaxes(3, intRowCntr)
                Next intRowCntr
                ' Adds each entry's summed tax to the tax label and to the running total, which
                ' until now held parts, labor and additional charges.
                For intRowCntr = 0 To UBound(arrTaxes, 2)
                    lblTaxAmt.Text = Val(lblTaxAmt.Text) + Math.Round(Val(arrTaxes(0, intRowCntr)), 2, MidpointRounding.AwayFromZero)
                    lblTotalAmt.Text = Val(lblTotalAmt.Text) + Math.Round(Val(arrTaxes(0, intRowCntr)), 2, MidpointRounding.AwayFromZero)
                Next intRowCntr
                lblTaxAmt.Text = String.Format("{0:N2}", Val(lblTaxAmt.Text))
                ' Formatting with group separators comes last because every earlier step reads
                ' these labels with Val.
                lblTotalAmt.Text = String.Format("{0:N2}", Val(lblTotalAmt.Text))
                lblPmntsRcvd.Text = String.Format("{0:N2}", Val(lblPmntsRcvd.Text))
                ' CDbl is used here because the labels now hold formatted text such as "1,234.50",
                ' which CDbl reads as 1234.5 in the current culture while Val would give 1. The
                ' balance is stored as a plain number, for example 1234.5 − 200 = 1034.5, and
                ' formatted below.
                lblBalDue.Text = CDbl(lblTotalAmt.Text) - CDbl(lblPmntsRcvd.Text)

                ' The comparison ignores case; when the session company name contains the text
                ' tested here, the balance is shown without a dollar sign, otherwise it gets a "$"
                ' prefix.
                If InStr(Session("CompanyName"), "aruba", CompareMethod.Text) = 0 Then
                    lblBalDue.Text = "$" & String.Format("{0:N2}", Val(lblBalDue.Text))
                Else
                    lblBalDue.Text = String.Format("{0:N2}", Val(lblBalDue.Text))
                End If
                conn2.Close()
                conn.Close()
                conn2.Dispose()
                conn.Dispose()
                cmdT.Dispose()
                cmd.Dispose()
                dt.Dispose()
                ds.Dispose()

            End Using

        End Using
    End Sub

    ''' <summary>
    ''' On the first request only, sets the header, checks the email settings, fills the page
    ''' through SetDatasource and hides the buttons the session does not allow. On postbacks none of
    ''' this runs again, so the handlers work with the label values already on the page.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Me.Page.IsPostBack = False Then
            lblDetailsHdr.Text = "Work Order " & Session("WO_No") & " - Summary"
            ' A session "Demo" value of "Y" marks the header.
            If Session("Demo") = "Y" Then lblDetailsHdr.Text = lblDetailsHdr.Text & " *DEMO*"

            Dim strConnection As String = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
            Dim bolHasEmlPwd As Boolean = False
            Using sqlconn2 As New SqlConnection(strConnection)
                Dim strSelectCmd As String
                Dim cmd As SqlCommand
                Dim da As SqlDataAdapter
                Dim ds As DataSet
                ' Reads the single control row with key '1' from the service database under the
                ' session's owner schema.
                strSelectCmd = "SELECT * FROM [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[CONTROL_INFO] WHERE ([CTL_KEY] = '1')"
                cmd = New SqlCommand(strSelectCmd, sqlconn2)
                ds = New DataSet()
                da = New SqlDataAdapter(cmd)
                da.Fill(ds)
                If ds.Tables(0).Rows.Count > 0 Then
                    ' Prefixing "" turns DBNull into an empty string, so a missing setting shows
                    ' as blank.
                    lblEmlServer.Text = "" & ds.Tables(0).Rows(0)("EMAIL_SERVER")
                    lblEmlUser.Text = "" & ds.Tables(0).Rows(0)("EMAIL_USERNAME")
                    ' Only whether a password exists is recorded; the password itself never
                    ' reaches the page.
                    bolHasEmlPwd = ("" & ds.Tables(0).Rows(0)("EMAIL_PASSWORD")) <> ""
                    lblEmlPortNo.Text = "" & ds.Tables(0).Rows(0)("EMAIL_PORT_NO")
                    lblEmlSSL.Text = "" & ds.Tables(0).Rows(0)("EMAIL_USE_SSL")
                    lblEmlFrom.Text = "" & ds.Tables(0).Rows(0)("EMAIL_FROM_ADDRESS")
                    lblEmlCC.Text = "" & ds.Tables(0).Rows(0)("EMAIL_CC_ADDRESS")
                End If
                sqlconn2.Close()
                sqlconn2.Dispose()
                cmd.Dispose()
                ds.Dispose()
                da.Dispose()
            End Using

            ' The email button stays enabled only when server, user name, password and sender
            ' address are all present; port, SSL and copy address may be blank.
            If lblEmlServer.Text = "" Or lblEmlUser.Text = "" Or Not bolHasEmlPwd Or lblEmlFrom.Text = "" Then
                ButtonEmailTicket.Enabled = False
            End If

            ' Called after the email check and before the button flags; the handlers below read
            ' the customer, task, tax and balance labels it fills.
            SetDatasource()

            ' Any session value other than "Y", including a missing one, hides the button.
            If Session("bolShowLbrButton") <> "Y" Then
                ButtonLabor.Visible = False
            End If
            If Session("bolShowPtsButton") <> "Y" Then
                ButtonParts.Visible = False
            End If
            If Session("bolShowNotesButton") <> "Y" Then
                ButtonNotes.Visible = False
            End If


        End If

        ' Runs on every request, so the message follows the session even after postbacks;
        ' InnerText encodes the text instead of treating it as markup.
        tdSigMsg.InnerText = Session("SigMessage")


    End Sub
    ''' <summary>
    ''' Session.Abandon ends the session once the request completes; the transfer passes this form's
    ''' values on to logout.aspx.
    ''' </summary>
    Protected Sub btnLogout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLogout.Click
        Session.Abandon()
        Server.Transfer("logout.aspx", True)
    End Sub

    ''' <summary>
    ''' txtDeviceType is read as posted: "phone" moves to WOSign.aspx with the form values, and any
    ''' other value opens the signature popup on this page.
    ''' </summary>
    Protected Sub ButtonSign_Click(sender As Object, e As System.EventArgs) Handles ButtonSignPopup.Click

        If txtDeviceType.Text = "phone" Then 'touch phone
            Server.Transfer("WOSign.aspx", True)
        Else
            ' The popup title shows the work order number and, when known, the service site name;
            ' the two required-field labels are cleared so no earlier message stays visible.
            lblTitle.Text = "Work Order " & Session("WO_No")
            If lblName.Text > "" Then
                lblTitle.Text = lblTitle.Text & " - " & lblName.Text
            End If
            lblSigReq.Text = ""
            lblNameReq.Text = ""
            ModalPopupExtender1.Show()
        End If

    End Sub

    ''' <summary>
    ''' Saves only when both signature data and a typed name were posted; otherwise nothing is
    ''' stored or closed.
    ''' </summary>
    Protected Sub ButtonSign_Click1(sender As Object, e As System.EventArgs) Handles ButtonSign.Click

        If txtSigData.Text > "" And txtTypedName.Text > "" Then
            UpdateSigNote()
            ' When the session asks for signing to clock out, the technician's open labor line on
            ' this work order is closed after the signature is saved.
            If Session("bolSigClocksOut") = "Y" Then
                Dim strConnection As String = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
                Using sqlconn As New SqlConnection(strConnection)
                    sqlconn.Open()
                    ' START_DATE > '' excludes null and empty start dates, and ISNULL(...,'')=''
                    ' accepts a stop date that is null or empty; TOP 1 means at most one line is
                    ' closed per signature.
                    Dim strSelectCmd As String = "SELECT TOP 1 * FROM [WO_LABOR] WHERE ([WORK_ORDER_NO] = @WO_NO and " _
                    & "[TECH_ID] = @TECH_ID and [START_DATE] > '' and ISNULL([STOP_DATE],'')='')"
                    Dim cmd As New SqlCommand(strSelectCmd, sqlconn)
                    cmd.Parameters.AddWithValue("@WO_NO", Session("WO_NO") & "")
                    cmd.Parameters.AddWithValue("@TECH_ID", Session("TECH_ID") & "")
                    Dim ds As New DataSet
                    Dim da As New SqlDataAdapter(cmd)
                    da.Fill(ds)
                    For Each row As DataRow In ds.Tables(0).Rows
                        ' The row's own task and labor numbers pick the line to update, and its
                        ' start date and time begin the billed period.
                        UpdateLabor(row("TASK_SEQ_NO"), row("LBR_SEQ_NO"), row("START_DATE"), row("START_TIME"))
                    Next row
                    sqlconn.Close()
                    sqlconn.Dispose()
                    cmd.Dispose()
                    ds.Dispose()
                    da.Dispose()
                End Using
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the current date and time as the stop of the given labor line, sets HOURS_TO_BILL
    ''' from CalcDfltHoursToBill, then recomputes the work order status.
    ''' </summary>
    Protected Sub UpdateLabor(ByVal intPassedTaskSeqNo As Integer, ByVal intPassedLbrSeqNo As Integer, ByVal strStartDate As String, ByVal strStartTime As String)
        Dim strConnection As String
        ' The same strings serve as the stored stop values and as the end of the billed period, so
        ' the stored stop time and the billed hours agree.
        Dim strDate As String = Format(Convert.ToString(DateTime.Now), "Short Date")
        Dim strTime As String = Format(Convert.ToString(DateTime.Now), "Short Time")

        ' A missing session value also compares equal to "", so the update is skipped unless
        ' Session("Lbr_Seq_No") holds a value, even though the line to close comes from the
        ' parameters.
        If Session("Lbr_Seq_No") = "" Then
            'do nothing
        Else
            strConnection = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
            Using sqlconn As New SqlConnection(strConnection)
                sqlconn.Open()
                Dim strUpdateCmd As String = "UPDATE [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[WO_LABOR] SET "
                strUpdateCmd = strUpdateCmd & " [STOP_DATE] = @STOP_DATE"
                strUpdateCmd = strUpdateCmd & ",[STOP_TIME] = @STOP_TIME"
                strUpdateCmd = strUpdateCmd & ",[HOURS_TO_BILL] = @HOURS_TO_BILL"
                strUpdateCmd = strUpdateCmd & " WHERE ([WORK_ORDER_NO] = @WO_NO and [TASK_SEQ_NO] = @TASK_SEQ_NO and [LBR_SEQ_NO] = @LBR_SEQ_NO)"
                Dim ocmd As New SqlCommand(strUpdateCmd, sqlconn)
                ocmd = sqlconn.CreateCommand()
                ocmd.CommandText = strUpdateCmd
                ' DateValue and TimeValue parse the strings back, and CStr turns them into text in
                ' the current culture for the query.
                ocmd.Parameters.AddWithValue("@STOP_DATE", CStr(DateValue(strDate)))
                ocmd.Parameters.AddWithValue("@STOP_TIME", CStr(TimeValue(strTime)))
                ocmd.Parameters.AddWithValue("@HOURS_TO_BILL", CStr(CalcDfltHoursToBill(strStartDate, strStartTime, strDate, strTime)))
                ocmd.Parameters.AddWithValue("@WO_NO", Session("WO_NO") & "")
                ocmd.Parameters.AddWithValue("@TASK_SEQ_NO", CStr(intPassedTaskSeqNo))
                ocmd.Parameters.AddWithValue("@LBR_SEQ_NO", CStr(intPassedLbrSeqNo))
                ' SetDfltWOStatus runs whether or not a row was updated.
                Dim intcnt As Integer = ocmd.ExecuteNonQuery()
                'If we update a labor str to close it and we set it up to update the wo status to POHDO
                'when the labor stops then check for and update the status here
                SetDfltWOStatus()
                sqlconn.Close()
                sqlconn.Dispose()
                ocmd.Dispose()
            End Using
        End If

    End Sub
    ''' <summary>
    ''' Returns hours. On Error Resume Next skips any failing statement and continues with the next
    ''' one. If any of the four inputs is not a date, the function returns 0.
    ''' </summary>
    Private Function CalcDfltHoursToBill(ByVal strStartDate As String, ByVal strStartTime As String, ByVal strStopDate As String, ByVal strStopTime As String) As Double
        On Error Resume Next
        Dim dtStart As Date
        Dim dtStop As Date
        Dim strSQLNext As String
        Dim dblHoursToBill As Double
        If IsDate(strStartDate) = True And IsDate(strStartTime) = True And IsDate(strStopDate) = True And IsDate(strStopTime) = True Then
            ' Each start or stop value joins its date part and time part into one string, which is
            ' converted to a Date on assignment.
            dtStart = DateValue(strStartDate) & " " & TimeValue(strStartTime)
            dtStop = DateValue(strStopDate) & " " & TimeValue(strStopTime)
            ' Whole minutes between start and stop, turned into hours. Example: 08:00 to 09:50 is
            ' 110 minutes, about 1.833 hours; a stop before the start gives a negative value.
            dblHoursToBill = DateDiff(DateInterval.Minute, dtStart, dtStop)
            dblHoursToBill = dblHoursToBill / 60
        Else
            Exit Function
        End If

        Dim strConnection As String = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        Using sqlconn As New SqlConnection(strConnection)
            sqlconn.Open()
            strSQLNext = "select Code, MIN_LBR_TIME_REG, MIN_LBR_TIME_OT, MIN_LBR_TIME_SPEC, " _
            & "LBR_TIME_INCR_REG, LBR_TIME_INCR_OT, LBR_TIME_INCR_SPEC " _
            & "from INVOICING_CODE where Code = @CODE"
            Dim cmd2 As New SqlCommand(strSQLNext, sqlconn)
            ' Uses the invoicing code SetDatasource put in lblInvcCode, taken from the session
            ' task or from the first task row.
            cmd2.Parameters.AddWithValue("@CODE", lblInvcCode.Text)
            Dim ds2 As New DataSet
            Dim da2 As New SqlDataAdapter(cmd2)
            da2.Fill(ds2)
            ' With no matching code the raw hours are returned, rounded to two decimals.
            If ds2.Tables(0).Rows.Count > 0 Then
                dblHoursToBill = Math.Round(dblHoursToBill, 2)
                ' If several rows match, the last is used. A minimum in minutes raises short work:
                ' with MIN_LBR_TIME_REG of 120, 1.83 hours become 2.0; a null minimum reads as 0
                ' and changes nothing.
                If dblHoursToBill < FixNull(ds2.Tables(0).Rows(ds2.Tables(0).Rows.Count - 1).Item("MIN_LBR_TIME_REG")) / 60 Then
                    dblHoursToBill = FixNull(ds2.Tables(0).Rows(ds2.Tables(0).Rows.Count - 1).Item("MIN_LBR_TIME_REG")) / 60
                End If
                ' Then rounds up to the regular increment, also given in minutes: with 15 minutes
                ' the increment is 0.25 hours, and 1.83 becomes 2.0 (see RoundTimeForIncr).
                dblHoursToBill = RoundTimeForIncr(FixNull(ds2.Tables(0).Rows(ds2.Tables(0).Rows.Count - 1).Item("LBR_TIME_INCR_REG")) / 60, dblHoursToBill)
            End If
            sqlconn.Close()
            sqlconn.Dispose()
            cmd2.Dispose()
            ds2.Dispose()
            da2.Dispose()
        End Using


        Return Math.Round(dblHoursToBill, 2)
    End Function
    ''' <summary>
    ''' Reads a database value as a Double: DBNull gives 0, and anything else goes through Val, so a
    ''' non-numeric value also gives 0 and only a leading number is taken.
    ''' </summary>
    Private Function FixNull(ByVal PassedValue As Object) As Double
        If IsDBNull(PassedValue) = True Then
            FixNull = 0
        Else
            FixNull = Val(PassedValue)
        End If
    End Function
    ''' <summary>
    ''' Rounds up to the next multiple of the increment; a value already on a multiple, or a zero
    ''' value or increment, is returned unchanged. Both numbers are compared in hundredths, so two
    ''' decimals are assumed.
    ''' </summary>
    Private Function RoundTimeForIncr(ByVal dblIncrement As Double, ByVal dblUnRoundedValue As Double) As Double
        Dim i As Integer
        If dblUnRoundedValue = 0 Or dblIncrement = 0 Then
            RoundTimeForIncr = dblUnRoundedValue
        ElseIf (dblUnRoundedValue * 100) Mod (dblIncrement * 100) > 0 Then
            i = CInt(Int(dblUnRoundedValue / dblIncrement))
            RoundTimeForIncr = i * dblIncrement + dblIncrement
        Else
            RoundTimeForIncr = dblUnRoundedValue
        End If
    End Function
    ''' <summary>
    ''' Reads the default statuses from CONTROL_INFO and the current status, classifies the work
    ''' order's labor lines, saves the chosen default and then sends change notices.
    ''' </summary>
    Private Sub SetDfltWOStatus()
        'sets the work order status to the default open or closed status.
        'open = scheduled, payh on disp, labor str
        'closed = payh with no open labor
        Dim strDfltLoggedStatus As String = ""
        Dim strDfltSchedStatus As String = ""
        Dim strDfltDispStatus As String = ""
        Dim strDfltComplStatus As String = ""
        Dim strDfltIncomplStatus As String = ""
        Dim strNewStatus As String = ""
        Dim strOrigStatus As String = ""
        Dim strSQLNext As String

        'Get values from control_info
        Dim strConnection As String = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        Using sqlconn As New SqlConnection(strConnection)
            sqlconn.Open()
            strSQLNext = "select * from CONTROL_INFO where CTL_KEY = '1'"
            Dim cmd As New SqlCommand(strSQLNext, sqlconn)
            Dim ds As New DataSet
            Dim ds2 As New DataSet
            Dim da2 As New SqlDataAdapter(cmd)
            da2.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                ' Each default is read as text; a null value becomes "", and if that default is
                ' chosen no update follows.
                strDfltLoggedStatus = ds.Tables(0).Rows(0)("DFLT_LOGGED_STATUS") & ""
                strDfltSchedStatus = ds.Tables(0).Rows(0)("DFLT_SCHED_STATUS") & ""
                strDfltDispStatus = ds.Tables(0).Rows(0)("DFLT_DISP_STATUS") & ""
                strDfltComplStatus = ds.Tables(0).Rows(0)("DFLT_COMPL_STATUS") & ""
                strDfltIncomplStatus = ds.Tables(0).Rows(0)("DFLT_INCOMPL_STATUS") & ""
            End If

            strSQLNext = "SELECT STATUS FROM [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[WORK_ORDER] WHERE ([Work_Order_No] = @WO_NO)"
            ds.Dispose()
            cmd.CommandText = strSQLNext
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@WO_NO", Session("WO_No") & "")
            da2.Dispose()
            da2.SelectCommand = cmd
            ' The DataSet is cleared and refilled through the same adapter, so Tables(0) is reused
            ' and holds only this query's rows.
            ds.Clear()
            da2.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                strOrigStatus = ds.Tables(0).Rows(0)("STATUS") & ""
            End If

            'check for labor lines and assign w/o status accordingly
            Dim intLborLinesCnt As Integer
            Dim intNoStartNoStopCnt As Integer
            Dim intStartNoStopCnt As Integer
            strSQLNext = "SELECT * FROM [WO_LABOR] WHERE ([WORK_ORDER_NO] = @WO_NO)"
            ds.Dispose()
            cmd.CommandText = strSQLNext
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@WO_NO", Session("WO_NO") & "")
            da2.Dispose()
            da2.SelectCommand = cmd
            ds.Clear()
            da2.Fill(ds)
            For Each row As DataRow In ds.Tables(0).Rows
                ' Null hours become 0 in memory only, so the comparison below never meets DBNull.
                If IsDBNull(row("HOURS_TO_BILL")) Then row("HOURS_TO_BILL") = 0
                If (IsDBNull(row("STOP_DATE")) = False And IsDBNull(row("RETURN_DATE")) = True) Or row("HOURS_TO_BILL") <> 0 Then
                    'labor line has a stop date without a return date or has hours billed entered
                    intLborLinesCnt = intLborLinesCnt + 1
                ElseIf IsDBNull(row("DISP_DATE")) = False Or IsDBNull(row("START_DATE")) = False Then
                    'labor line has a disp date or start date
                    intStartNoStopCnt = intStartNoStopCnt + 1
                Else
                    'labor line has no disp date or start date
                    intNoStartNoStopCnt = intNoStartNoStopCnt + 1
                End If
            Next row
            'set work order status based on labor lines
            If intStartNoStopCnt > 0 Then
                ' Open lines take precedence over unstarted ones. Example: one done line and one
                ' started line give the dispatch default; done and unstarted lines give the
                ' scheduled default; only done lines, or no labor lines at all, give the
                ' completion default.
                strNewStatus = strDfltDispStatus
            ElseIf intNoStartNoStopCnt > 0 Then
                strNewStatus = strDfltSchedStatus
            Else
                strNewStatus = strDfltComplStatus
            End If

            'Update Work Order
            strSQLNext = "UPDATE [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[WORK_ORDER] SET "
            strSQLNext = strSQLNext & "[STATUS] = @STATUS WHERE ([WORK_ORDER_NO] = @WO_NO)"
            ds.Dispose()
            cmd.CommandText = strSQLNext
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@STATUS", strNewStatus)
            cmd.Parameters.AddWithValue("@WO_NO", Session("WO_NO") & "")
            da2.Dispose()
            da2.SelectCommand = cmd
            ' An empty chosen default leaves the stored status as it is and sends no notice.
            If strNewStatus > "" Then

                Dim intcnt As Integer = cmd.ExecuteNonQuery()
            End If


            sqlconn.Close()
            sqlconn.Dispose()
            cmd.Dispose()
            ds.Dispose()
            da2.Dispose()


            ' Notices go out only when the status actually changes; the original status may be
            ' empty, and then only the "now" notice can be sent.
            If strNewStatus > "" And strOrigStatus <> strNewStatus Then
                ' Runs after this connection is closed; ProcStatusChangeEmail opens its own
                ' connections.
                ProcStatusChangeEmail(strOrigStatus, strNewStatus)
            End If
        End Using


    End Sub
    ''' <summary>
    ''' Saves the posted signature for the whole work order (task 0, labor 0): the SVG text goes to
    ''' SIG_DATA and a 650-pixel-wide JPEG made from the posted PNG goes to SIG_IMAGE, with a
    ''' timestamp and the typed name. A missing row is inserted first, so one UPDATE serves both
    ''' cases.
    ''' </summary>
    Protected Sub UpdateSigNote()

        Dim strSelectCmd As String
        Dim cmd As SqlCommand

        Dim da As SqlDataAdapter
        Dim dt As DataTable

        Dim strSignature As String
        Dim TimeStamp As String
        Dim intcnt As Integer
        'get timestamp
        TimeStamp = Year(DateTime.Now) & "/"
        ' The timestamp reads year/month/day hour:minute:second, with each part after the year
        ' padded to two digits; Hour gives 0 to 23, so 9:05:07 in the morning becomes "09:05:07".
        If Month(DateTime.Now) < 10 Then
            TimeStamp = TimeStamp & "0" & Month(DateTime.Now)
        Else
            TimeStamp = TimeStamp & Month(DateTime.Now)
        End If
        If DateTime.Now.Day < 10 Then
            TimeStamp = TimeStamp & "/" & "0" & DateTime.Now.Day
        Else
            TimeStamp = TimeStamp & "/" & DateTime.Now.Day
        End If
        If Hour(DateTime.Now) < 10 Then
            TimeStamp = TimeStamp & " " & "0" & Hour(DateTime.Now)
        Else
            TimeStamp = TimeStamp & " " & Hour(DateTime.Now)
        End If
        If Minute(DateTime.Now) < 10 Then
            TimeStamp = TimeStamp & ":" & "0" & Minute(DateTime.Now)
        Else
            TimeStamp = TimeStamp & ":" & Minute(DateTime.Now)
        End If
        If Second(DateTime.Now) < 10 Then
            TimeStamp = TimeStamp & ":" & "0" & Second(DateTime.Now)
        Else
            TimeStamp = TimeStamp & ":" & Second(DateTime.Now)
        End If
        ' Stripping the prefix leaves the raw SVG text, which SetDatasource later wraps in a data
        ' URI.
        strSignature = txtSigData.Text.Replace("image/svg+xml,", "")
        ' The PNG arrives as Base64 after its prefix; text that is not valid Base64 makes
        ' FromBase64String throw before anything is saved.
        Dim strSignature2 As String = txtSigImgData.Text.Replace("image/png;base64,", "")
        Dim bytes() As Byte = Convert.FromBase64String(strSignature2)
        Dim ms As New IO.MemoryStream(bytes)
        Dim myImage As System.Drawing.Image = System.Drawing.Image.FromStream(ms)
        ' Scales to 650 pixels wide and keeps the aspect ratio: a 1300 × 400 image becomes 650 ×
        ' 200.
        Dim Bitmap As New System.Drawing.Bitmap(650, Convert.ToInt32(650 / myImage.Width * myImage.Height))
        Bitmap.SetResolution(myImage.HorizontalResolution, myImage.VerticalResolution)
        Dim Graphic As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Bitmap)
        ' The canvas is painted white because JPEG has no transparency; transparent parts of the
        ' PNG would otherwise come out black.
        Graphic.Clear(System.Drawing.Color.White)
        Graphic.InterpolationMode = Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
        Graphic.SmoothingMode = Drawing.Drawing2D.SmoothingMode.HighQuality
        Graphic.CompositingQuality = Drawing.Drawing2D.CompositingQuality.HighQuality
        Graphic.PixelOffsetMode = Drawing.Drawing2D.PixelOffsetMode.HighQuality
        Graphic.FillRectangle(Drawing.Brushes.White, 0, 0, 650, Convert.ToInt32(650 / myImage.Width * myImage.Height))
        Graphic.DrawImage(myImage, 0, 0, 650, Convert.ToInt32(650 / myImage.Width * myImage.Height))
        Dim ms2 As New IO.MemoryStream()
        ' The JPEG bytes replace the PNG bytes in the same array that is stored below.
        Bitmap.Save(ms2, System.Drawing.Imaging.ImageFormat.Jpeg)
        bytes = ms2.ToArray()

        Dim strConnection As String = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        Using sqlconn As New SqlConnection(strConnection)
            'see if signature rec exists
            strSelectCmd = "SELECT [Work_Order_No] FROM [WO_SIGNATURES] WHERE ([WORK_ORDER_NO] = @WO_NO and [TASK_SEQ_NO] = 0  and [LBR_SEQ_NO] = 0)"
            cmd = New SqlCommand(strSelectCmd, sqlconn)
            cmd.Parameters.AddWithValue("@WO_NO", Session("WO_NO") & "")
            dt = New DataTable
            da = New SqlDataAdapter(cmd)
            ' Fill opens and closes the connection itself, so it is closed afterwards and must be
            ' opened before ExecuteNonQuery.
            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                'do nothing
            Else
                'insert record
                sqlconn.Open()
                strSelectCmd = "INSERT INTO [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[WO_SIGNATURES] ([WORK_ORDER_NO],[TASK_SEQ_NO],[LBR_SEQ_NO])" _
                & " VALUES (@WO_NO,'0','0')"
                cmd.CommandText = strSelectCmd
                intcnt = cmd.ExecuteNonQuery()
            End If
            'Update WO_SIGNATURES record
            If sqlconn.State = ConnectionState.Closed Then sqlconn.Open()
            strSelectCmd = "UPDATE [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[WO_SIGNATURES] SET "
            strSelectCmd = strSelectCmd & "[DATE] = @SIG_DATE"
            strSelectCmd = strSelectCmd & ",[NAME] = @SIG_NAME"
            strSelectCmd = strSelectCmd & ",[SIG_DATA] = @SIG_TEXT"
            strSelectCmd = strSelectCmd & ",[SIG_IMAGE] = @DATA"
            strSelectCmd = strSelectCmd & " WHERE ([WORK_ORDER_NO] = @WO_NO and [TASK_SEQ_NO] = '0' and [LBR_SEQ_NO] = '0')"

            ' Parameters are added to the same command, which already carries @WO_NO, so the
            ' UPDATE finds the row by that value.
            cmd.Parameters.AddWithValue("@Data", bytes)
            cmd.Parameters.AddWithValue("@SIG_DATE", TimeStamp)
            cmd.Parameters.AddWithValue("@SIG_NAME", txtTypedName.Text)
            cmd.Parameters.AddWithValue("@SIG_TEXT", strSignature)

            cmd.CommandText = strSelectCmd
            intcnt = cmd.ExecuteNonQuery()
            sqlconn.Close()
            sqlconn.Dispose()
            cmd.Dispose()
            ' Shows the new signature at once, in the same data URI form SetDatasource uses,
            ' without reloading the page.
            If IsDBNull(strSignature) = False Then lblSig.Text = "<img src=""data:image/svg+xml;base64," & Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(strSignature)) & """ />"
        End Using

        ' The streams and drawing objects are released only here, after the database work.
        ms.Dispose()
        myImage.Dispose()
        Bitmap.Dispose()
        Graphic.Dispose()
        ms2.Dispose()

    End Sub

    ''' <summary>
    ''' Each navigation button transfers with preserveForm set to True, so the target page can read
    ''' this page's form values; the browser address does not change.
    ''' </summary>
    Protected Sub ButtonDetails_Click(sender As Object, e As System.EventArgs) Handles ButtonDetails.Click
        Server.Transfer("WODetails.aspx", True)
    End Sub
    Protected Sub ButtonLabor_Click(sender As Object, e As System.EventArgs) Handles ButtonLabor.Click
        Server.Transfer("WOLabor.aspx", True)
    End Sub
    Protected Sub ButtonNotes_Click(sender As Object, e As System.EventArgs) Handles ButtonNotes.Click
        Server.Transfer("WONotes.aspx", True)
    End Sub
    Protected Sub ButtonParts_Click(sender As Object, e As System.EventArgs) Handles ButtonParts.Click
        Server.Transfer("WOParts.aspx", True)
    End Sub
    Protected Sub btnBack_Click(sender As Object, e As System.EventArgs) Handles btnBack.Click
        Server.Transfer("WOList.aspx", True)
    End Sub

    ''' <summary>
    ''' Fills in the recipient from the customer record chosen by platform, then opens the email
    ''' popup. For "GP" no query runs and the box stays empty; a missing customer also leaves it
    ''' empty.
    ''' </summary>
    Protected Sub ButtonEmailTicket_Click(sender As Object, e As System.EventArgs) Handles ButtonEmailTicket.Click

        txtEmailAddr.Text = ""
        ' Customer tables live in the DBName database, not the service database.
        Dim strConnection As String = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("DBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        Dim sqlconn As New SqlConnection(strConnection)
        Dim da As SqlDataAdapter
        Dim cmd As SqlCommand
        Dim dt As DataTable
        Dim strSQLNext As String
        If Session("Platform") = "PBS" Then
            strSQLNext = "Select PRIMARY_EMAIL from CUSFIL00 where CUST_NO = @CUST_NO"
        ElseIf Session("Platform") = "GP" Then
            strSQLNext = "Select PRIMARY_EMAIL from RM00101 where CUST_NO = @CUST_NO"
        Else
            strSQLNext = "Select EMAIL_ADRS_1 from AR_CUST where CUST_NO = @CUST_NO"
        End If
        cmd = New SqlCommand(strSQLNext, sqlconn)
        ' lblCustNo holds the customer SetDatasource read from the work order.
        cmd.Parameters.AddWithValue("@CUST_NO", lblCustNo.Text)
        dt = New DataTable()
        da = New SqlDataAdapter(cmd)
        If Session("Platform") = "GP" Then
            'for GP, we have the email in the sp_work_order table
        Else
            ' Fill opens and closes the connection itself.
            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                If Session("Platform") = "PBS" Then
                    txtEmailAddr.Text = Convert.ToString(dt.Rows(0)("PRIMARY_EMAIL"))
                Else
                    txtEmailAddr.Text = Convert.ToString(dt.Rows(0)("EMAIL_ADRS_1"))
                End If
            End If
        End If
        sqlconn.Close()
        sqlconn.Dispose()
        cmd.Dispose()
        dt.Dispose()

        ' Clears any earlier required-field message before the popup shows.
        lblEmailReq.Text = ""
        ModalPopupExtender2.Show()

    End Sub

    ''' <summary>
    ''' Sends to the address typed in the popup, passing the formatted tax and balance label text to
    ''' clsUtilities.SendAnEmail. An empty address sends nothing, and the popup is hidden either
    ''' way.
    ''' </summary>
    Protected Sub ButtonEmail_Click(sender As Object, e As System.EventArgs) Handles ButtonEmail.Click
        Dim strSubj As String = "Your work order " & Session("WO_NO") & " from " & Session("CompanyName")
        If txtEmailAddr.Text > "" Then
            clsUtilities.SendAnEmail(txtEmailAddr.Text, strSubj, lblTaxAmt.Text, lblBalDue.Text)
        End If

        ModalPopupExtender2.Hide()
    End Sub

    ''' <summary>
    ''' Runs before the page builds its controls and tells browsers and proxies not to reuse a
    ''' stored copy: no-cache headers, an expiry in the past and buffered output. Later assignments
    ''' to Expires and CacheControl overwrite earlier ones, so -1000 is the value that stays.
    ''' </summary>
    Protected Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreInit
        'Disable caching
        Response.CacheControl = "no-cache"
        Response.Expires = -1
        Response.Cache.SetCacheability(HttpCacheability.NoCache)
        Response.Buffer = True
        Response.ExpiresAbsolute = Date.Now.AddDays(-1D)
        Response.Expires = -1000
        Response.CacheControl = "no-cache"
    End Sub
    ''' <summary>
    ''' Sends status change notices: a "no longer" message for the old status and a "now" message
    ''' for the new one, each governed by its own STATUS_CODE row. The row's from or to flag enables
    ''' the notice, and each recipient group needs its own "Y" flag and a non-empty form column.
    ''' Each recipient gets a separate message, so a user who is both entry and last user receives
    ''' two.
    ''' </summary>
    Private Sub ProcStatusChangeEmail(ByVal strOrigStatus As String, ByVal strNewStatus As String)
        'notify users of a change in work order status gp
        'We have new values for new_status and orig_status
        Dim strSQLNext As String
        ' sqlconn uses the service database for status codes, labor, technicians and users;
        ' sqlconn7 uses the DBName database for customer records. The single adapter switches
        ' between their commands.
        Dim strConnection2 As String = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        Dim strConnection As String = "Data Source=" & HttpContext.Current.Session("DBServer") & ";Initial Catalog=" & HttpContext.Current.Session("DBName") & ";Persist Security Info=True;User ID=" & HttpContext.Current.Session("DBUserName") & ";Password=" & HttpContext.Current.Session("DBUserPassword")
        Using sqlconn As New SqlConnection(strConnection2), sqlconn7 As New SqlConnection(strConnection)
            sqlconn.Open()
            sqlconn7.Open()
            Dim cmd As New SqlCommand(strSQLNext, sqlconn)
            Dim cmd7 As New SqlCommand(strSQLNext, sqlconn7)
            Dim ds As New DataSet
            Dim ds2 As New DataSet
            Dim ds3 As New DataSet
            Dim da As New SqlDataAdapter(cmd)
            Dim strTemp As String

            ' An empty original status skips the "no longer" notice.
            If strOrigStatus > "" Then
                ' The text passed as the subject names the work order and the service site name
                ' from lblName.
                strTemp = "Work Order " & Session("WO_NO") & " for customer " & lblName.Text
                strTemp = strTemp & " is "
                strTemp = strTemp & "no longer "
                strTemp = strTemp & strOrigStatus & "."
                strSQLNext = "select DESCRIPTION, " _
                & "EMAIL_CHNG_FROM_FLG, EMAIL_CUST_FLG, EMAIL_CUST_FORM, EMAIL_TECH_FLG, EMAIL_TECH_FORM, " _
                & "EMAIL_ENTRY_USER_FLG, EMAIL_ENTRY_USER_FORM, EMAIL_LAST_USER_FLG, EMAIL_LAST_USER_FORM, " _
                & "EMAIL_THIS_ADDR, EMAIL_THIS_FORM, EMAIL_THIS_ADDR_2, EMAIL_THIS_FORM_2 " _
                & "from STATUS_CODE where code = @CODE"
                ds.Dispose()
                da.Dispose()
                cmd.CommandText = strSQLNext
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODE", strOrigStatus)
                da.SelectCommand = cmd
                ds.Clear()
                da.Fill(ds)
                If ds.Tables(0).Rows.Count > 0 Then
                    If ds.Tables(0).Rows(0)("EMAIL_CHNG_FROM_FLG") & "" = "Y" Then
                        'status emailing active
                        'customer
                        If ds.Tables(0).Rows(0)("EMAIL_CUST_FLG") & "" = "Y" And ds.Tables(0).Rows(0)("EMAIL_CUST_FORM") & "" > "" Then
                            ' The work order's contact address is used first; the customer record
                            ' is searched only when it is blank.
                            If lblWOContact1Email.Text & "" > "" Then
                                clsUtilities.SendAnEmail(lblWOContact1Email.Text, strTemp, lblTaxAmt.Text, lblBalDue.Text)
                            Else
                                strSQLNext = "select EMAIL_ADRS_1,EMAIL_ADRS_2 from AR_CUST where CUST_NO = @CUST_NO"
                                If Session("Platform") = "PBS" Then
                                    strSQLNext = "Select PRIMARY_EMAIL from CUSFIL00 where CUST_NO = @CUST_NO"
                                ElseIf Session("Platform") = "GP" Then
                                    strSQLNext = "Select PHONE1 from RM00101 where CUSTNMBR = @CUST_NO"
                                Else
                                    strSQLNext = "Select EMAIL_ADRS_1 from AR_CUST where CUST_NO = @CUST_NO"
                                End If
                                ds2.Dispose()
                                da.Dispose()
                                cmd7.CommandText = strSQLNext
                                cmd7.Parameters.Clear()
                                cmd7.Parameters.AddWithValue("@CUST_NO", lblCustNo.Text)
                                da.SelectCommand = cmd7
                                ds2.Clear()
                                da.Fill(ds2)
                                ' Only the "PBS" and other non-"GP" results are mailed; for "GP"
                                ' the query returns PHONE1 and no customer message is sent.
                                If ds2.Tables(0).Rows.Count > 0 Then
                                    If Session("Platform") = "PBS" Then
                                        If ds2.Tables(0).Rows(0)("PRIMARY_EMAIL") & "" > "" Then
                                            clsUtilities.SendAnEmail(ds2.Tables(0).Rows(0)("PRIMARY_EMAIL"), strTemp, lblTaxAmt.Text, lblBalDue.Text)
                                        End If
                                    ElseIf Session("Platform") <> "GP" Then
                                        If ds2.Tables(0).Rows(0)("EMAIL_ADRS_1") & "" > "" Then
                                            clsUtilities.SendAnEmail(ds2.Tables(0).Rows(0)("EMAIL_ADRS_1"), strTemp, lblTaxAmt.Text, lblBalDue.Text)
                                        End If
                                    End If

                                End If
                            End If
                        End If


                        'tech
                        If ds.Tables(0).Rows(0)("EMAIL_TECH_FLG") & "" = "Y" And ds.Tables(0).Rows(0)("EMAIL_TECH_FORM") & "" > "" Then
                            ' The technician comes from the labor line with the highest LBR_SEQ_NO
                            ' on the work order, whatever its task.
                            strSQLNext = "select top 1 TECH_ID from WO_LABOR where WORK_ORDER_NO = @WO_NO order by LBR_SEQ_NO DESC"
                            ds2.Dispose()
                            da.Dispose()
                            cmd.CommandText = strSQLNext
                            cmd.Parameters.Clear()
                            cmd.Parameters.AddWithValue("@WO_NO", Session("WO_NO") & "")
                            da.SelectCommand = cmd
                            ds2.Clear()
                            da.Fill(ds2)
                            If ds2.Tables(0).Rows.Count > 0 Then
                                strSQLNext = "select EMAIL_ADRS from SVC_TECH where TECH_ID = @TECH_ID"
                                ds3.Dispose()
                                da.Dispose()
                                cmd.CommandText = strSQLNext
                                cmd.Parameters.Clear()
                                cmd.Parameters.AddWithValue("@TECH_ID", ds2.Tables(0).Rows(0)("Tech_ID") & "")
                                da.SelectCommand = cmd
                                ds3.Clear()
                                da.Fill(ds3)
                                If ds3.Tables(0).Rows.Count > 0 Then
                                    If ds3.Tables(0).Rows(0)("EMAIL_ADRS") & "" > "" Then
                                        clsUtilities.SendAnEmail(ds3.Tables(0).Rows(0)("EMAIL_ADRS"), strTemp, lblTaxAmt.Text, lblBalDue.Text)
                                    End If
                                End If
                            End If
                        End If
                        'entry user
                        If ds.Tables(0).Rows(0)("EMAIL_ENTRY_USER_FLG") & "" = "Y" And ds.Tables(0).Rows(0)("EMAIL_ENTRY_USER_FORM") & "" > "" Then
                            ' User addresses come from SP_USER in the service database, keyed by
                            ' the ids SetDatasource put in the labels.
                            strSQLNext = "select EMAIL_ADDRESS from SP_USER where USER_ID = @USER_ID"
                            ds2.Dispose()
                            da.Dispose()
                            cmd.CommandText = strSQLNext
                            cmd.Parameters.Clear()
                            cmd.Parameters.AddWithValue("@USER_ID", lblWOEntryUser.Text)
                            da.SelectCommand = cmd
                            ds2.Clear()
                            da.Fill(ds2)
                            If ds2.Tables(0).Rows.Count > 0 Then
                                If ds2.Tables(0).Rows(0)("EMAIL_ADDRESS") & "" > "" Then
                                    clsUtilities.SendAnEmail(ds2.Tables(0).Rows(0)("EMAIL_ADDRESS"), strTemp, lblTaxAmt.Text, lblBalDue.Text)
                                End If
                            End If
                        End If
                        'last could be diff than entry
                        If ds.Tables(0).Rows(0)("EMAIL_LAST_USER_FLG") & "" = "Y" And ds.Tables(0).Rows(0)("EMAIL_LAST_USER_FORM") & "" > "" Then
                            strSQLNext = "select EMAIL_ADDRESS from SP_USER where USER_ID = @USER_ID"
                            ds2.Dispose()
                            da.Dispose()
                            cmd.CommandText = strSQLNext
                            cmd.Parameters.Clear()
                            cmd.Parameters.AddWithValue("@USER_ID", lblWOLastMaintUser.Text)
                            da.SelectCommand = cmd
                            ds2.Clear()
                            da.Fill(ds2)
                            If ds2.Tables(0).Rows.Count > 0 Then
                                If ds2.Tables(0).Rows(0)("EMAIL_ADDRESS") & "" > "" Then
                                    clsUtilities.SendAnEmail(ds2.Tables(0).Rows(0)("EMAIL_ADDRESS"), strTemp, lblTaxAmt.Text, lblBalDue.Text)
                                End If
                            End If
                        End If
                        'this user
                        If ds.Tables(0).Rows(0)("EMAIL_THIS_ADDR") & "" > "" And ds.Tables(0).Rows(0)("EMAIL_THIS_FORM") & "" > "" Then
                            ' The two fixed addresses are mailed when each has a form set,
                            ' independent of any user or customer.
                            clsUtilities.SendAnEmail(ds.Tables(0).Rows(0)("EMAIL_THIS_ADDR"), strTemp, lblTaxAmt.Text, lblBalDue.Text)
                        End If
                        If ds.Tables(0).Rows(0)("EMAIL_THIS_ADDR_2") & "" > "" And ds.Tables(0).Rows(0)("EMAIL_THIS_FORM_2") & "" > "" Then
                            clsUtilities.SendAnEmail(ds.Tables(0).Rows(0)("EMAIL_THIS_ADDR_2"), strTemp, lblTaxAmt.Text, lblBalDue.Text)
                        End If
                    End If
                End If


            End If


            ' The "now" notice follows the same recipient rules but uses the new status's
            ' STATUS_CODE row and its EMAIL_CHNG_TO_FLG.
            If strNewStatus > "" Then
                strTemp = "Work Order " & Session("WO_NO") & " for customer " & lblName.Text
                strTemp = strTemp & " is "
                strTemp = strTemp & "now "
                strTemp = strTemp & strNewStatus & "."
                strSQLNext = "select DESCRIPTION, " _
                & "EMAIL_CHNG_TO_FLG, EMAIL_CUST_FLG, EMAIL_CUST_FORM, EMAIL_TECH_FLG, EMAIL_TECH_FORM, " _
                & "EMAIL_ENTRY_USER_FLG, EMAIL_ENTRY_USER_FORM, EMAIL_LAST_USER_FLG, EMAIL_LAST_USER_FORM, " _
                & "EMAIL_THIS_ADDR, EMAIL_THIS_FORM, EMAIL_THIS_ADDR_2, EMAIL_THIS_FORM_2 " _
                & "from STATUS_CODE where code = @CODE"
                ds.Dispose()
                da.Dispose()
                cmd.CommandText = strSQLNext
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODE", strNewStatus)
                da.SelectCommand = cmd
                ds.Clear()
                da.Fill(ds)
                If ds.Tables(0).Rows.Count > 0 Then
                    If ds.Tables(0).Rows(0)("EMAIL_CHNG_TO_FLG") & "" = "Y" Then
                        'customer
                        If ds.Tables(0).Rows(0)("EMAIL_CUST_FLG") & "" = "Y" And ds.Tables(0).Rows(0)("EMAIL_CUST_FORM") & "" > "" Then
                            ' As above, the contact address takes precedence over the customer
                            ' record.
                            If lblWOContact1Email.Text & "" > "" Then
                                clsUtilities.SendAnEmail(lblWOContact1Email.Text, strTemp, lblTaxAmt.Text, lblBalDue.Text)
                            Else
                                strSQLNext = "select EMAIL_ADRS_1,EMAIL_ADRS_2 from AR_CUST where CUST_NO = @CUST_NO"
                                If Session("Platform") = "PBS" Then
                                    strSQLNext = "Select PRIMARY_EMAIL from CUSFIL00 where CUST_NO = @CUST_NO"
                                ElseIf Session("Platform") = "GP" Then
                                    strSQLNext = "Select PHONE1 from RM00101 where CUSTNMBR = @CUST_NO"
                                Else
                                    strSQLNext = "Select EMAIL_ADRS_1 from AR_CUST where CUST_NO = @CUST_NO"
                                End If
                                ds2.Dispose()
                                da.Dispose()
                                cmd7.CommandText = strSQLNext
                                cmd7.Parameters.Clear()
                                cmd7.Parameters.AddWithValue("@CUST_NO", lblCustNo.Text)
                                da.SelectCommand = cmd7
                                ds2.Clear()
                                da.Fill(ds2)
                                ' Again no customer message is sent for "GP".
                                If ds2.Tables(0).Rows.Count > 0 Then
                                    If Session("Platform") = "PBS" Then
                                        If ds2.Tables(0).Rows(0)("PRIMARY_EMAIL") & "" > "" Then
                                            clsUtilities.SendAnEmail(ds2.Tables(0).Rows(0)("PRIMARY_EMAIL"), strTemp, lblTaxAmt.Text, lblBalDue.Text)
                                        End If
                                    ElseIf Session("Platform") <> "GP" Then
                                        If ds2.Tables(0).Rows(0)("EMAIL_ADRS_1") & "" > "" Then
                                            clsUtilities.SendAnEmail(ds2.Tables(0).Rows(0)("EMAIL_ADRS_1"), strTemp, lblTaxAmt.Text, lblBalDue.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        'tech
                        If ds.Tables(0).Rows(0)("EMAIL_TECH_FLG") & "" = "Y" And ds.Tables(0).Rows(0)("EMAIL_TECH_FORM") & "" > "" Then
                            ' Same technician rule as the "no longer" notice: the highest labor
                            ' sequence on the work order.
                            strSQLNext = "select top 1 TECH_ID from WO_LABOR where WORK_ORDER_NO = @WO_NO order by LBR_SEQ_NO DESC"
                            ds2.Dispose()
                            da.Dispose()
                            cmd.CommandText = strSQLNext
                            cmd.Parameters.Clear()
                            cmd.Parameters.AddWithValue("@WO_NO", Session("WO_NO") & "")
                            da.SelectCommand = cmd
                            ds2.Clear()
                            da.Fill(ds2)
                            If ds2.Tables(0).Rows.Count > 0 Then
                                strSQLNext = "select EMAIL_ADRS from SVC_TECH where TECH_ID = @TECH_ID"
                                ds3.Dispose()
                                da.Dispose()
                                cmd.CommandText = strSQLNext
                                cmd.Parameters.Clear()
                                cmd.Parameters.AddWithValue("@TECH_ID", ds2.Tables(0).Rows(0)("TECH_ID") & "")
                                da.SelectCommand = cmd
                                ds3.Clear()
                                da.Fill(ds3)
                                If ds3.Tables(0).Rows.Count > 0 Then
                                    If ds3.Tables(0).Rows(0)("EMAIL_ADRS") & "" > "" Then
                                        clsUtilities.SendAnEmail(ds3.Tables(0).Rows(0)("EMAIL_ADRS"), strTemp, lblTaxAmt.Text, lblBalDue.Text)
                                    End If
                                End If
                            End If
                        End If
                        'entry user
                        If ds.Tables(0).Rows(0)("EMAIL_ENTRY_USER_FLG") & "" = "Y" And ds.Tables(0).Rows(0)("EMAIL_ENTRY_USER_FORM") & "" > "" Then
                            strSQLNext = "select EMAIL_ADDRESS from SP_USER where USER_ID = @USER_ID"
                            ds2.Dispose()
                            da.Dispose()
                            cmd.CommandText = strSQLNext
                            cmd.Parameters.Clear()
                            cmd.Parameters.AddWithValue("@USER_ID", lblWOEntryUser.Text)
                            da.SelectCommand = cmd
                            ds2.Clear()
                            da.Fill(ds2)
                            If ds2.Tables(0).Rows.Count > 0 Then
                                If ds2.Tables(0).Rows(0)("EMAIL_ADDRESS") & "" > "" Then
                                    clsUtilities.SendAnEmail(ds2.Tables(0).Rows(0)("EMAIL_ADDRESS"), strTemp, lblTaxAmt.Text, lblBalDue.Text)
                                End If
                            End If
                        End If
                        'last user could be diff than entry
                        If ds.Tables(0).Rows(0)("EMAIL_LAST_USER_FLG") & "" = "Y" And ds.Tables(0).Rows(0)("EMAIL_LAST_USER_FORM") & "" > "" Then
                            strSQLNext = "select EMAIL_ADDRESS from SP_USER where USER_ID = @USER_ID"
                            ds2.Dispose()
                            da.Dispose()
                            cmd.CommandText = strSQLNext
                            cmd.Parameters.Clear()
                            cmd.Parameters.AddWithValue("@USER_ID", lblWOLastMaintUser.Text)
                            da.SelectCommand = cmd
                            ds2.Clear()
                            da.Fill(ds2)
                            If ds2.Tables(0).Rows.Count > 0 Then
                                If ds2.Tables(0).Rows(0)("EMAIL_ADDRESS") & "" > "" Then
                                    clsUtilities.SendAnEmail(ds2.Tables(0).Rows(0)("EMAIL_ADDRESS"), strTemp, lblTaxAmt.Text, lblBalDue.Text)
                                End If
                            End If
                        End If
                        'this user
                        If ds.Tables(0).Rows(0)("EMAIL_THIS_ADDR") & "" > "" And ds.Tables(0).Rows(0)("EMAIL_THIS_FORM") & "" > "" Then
                            clsUtilities.SendAnEmail(ds.Tables(0).Rows(0)("EMAIL_THIS_ADDR"), strTemp, lblTaxAmt.Text, lblBalDue.Text)
                        End If
                        ' The second fixed address is checked on its own, so either address may be
                        ' mailed without the other.
                        If ds.Tables(0).Rows(0)("EMAIL_THIS_ADDR_2") & "" > "" And ds.Tables(0).Rows(0)("EMAIL_THIS_FORM_2") & "" > "" Then
                            clsUtilities.SendAnEmail(ds.Tables(0).Rows(0)("EMAIL_THIS_ADDR_2"), strTemp, lblTaxAmt.Text, lblBalDue.Text)
                        End If
                    End If
                End If
            End If

        End Using
    End Sub

End Class
