' Runs a predefined-note lookup popup on the work order labor page, plus two related actions. A
' search builds a filtered query from the note ID and description boxes, binds the grid and keeps
' the popup open. Paging and sorting reset the connection and reopen the popup, and selecting a
' row stores the chosen note ID in the session. The OK handler uses that session value to append
' the note's raw text to the note box and then clears it. A separate handler sets the work order's
' status from control data, and two helpers switch the labor detail controls on or off together.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls


Partial Public Class WOLabor
    Inherits System.Web.UI.Page

    Protected Sub SetPNoteLookupDataSource()
        SqlDataSource3.ConnectionString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        SqlDataSource3.SelectCommand = "SELECT [NOTE_ID], [DESCRIPTION] FROM [PREDEF_NOTES]"
        ' Clearing first stops parameters from an earlier search from lingering after the command
        ' text no longer uses them.
        SqlDataSource3.SelectParameters.Clear()
        ' A string compared as greater than "" is true for any nonempty text.
        If txtPNoteLookupNoteID.Text > "" Then
            SqlDataSource3.SelectCommand = SqlDataSource3.SelectCommand & " WHERE NOTE_ID like '%' + @NoteID + '%'"
            SqlDataSource3.SelectParameters.Add("NoteID", txtPNoteLookupNoteID.Text)
        End If
        If txtPNoteLookupDescr.Text > "" Then
            If txtPNoteLookupNoteID.Text > "" Then
                SqlDataSource3.SelectCommand = SqlDataSource3.SelectCommand & " AND "
            Else
                SqlDataSource3.SelectCommand = SqlDataSource3.SelectCommand & " WHERE "
            End If
            SqlDataSource3.SelectCommand = SqlDataSource3.SelectCommand & "DESCRIPTION like '%' + @Descr + '%'"
            SqlDataSource3.SelectParameters.Add("Descr", txtPNoteLookupDescr.Text)
        End If
        ' The phone layout shows six rows per page and others show ten, set before binding so the
        ' first page already uses it.
        If txtDeviceType.Text = "phone" Then
            GridView3.PageSize = 6
        Else
            GridView3.PageSize = 10
        End If
        GridView3.DataBind()
    End Sub

    Protected Sub BtnPNoteSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnPNoteSearch.Click
        SetPNoteLookupDataSource()
        ModalPopupExtender2.Show()
    End Sub

    ''' <summary>
    ''' Only the connection string is reset before the grid pages, and the popup is shown again so
    ''' paging does not close it.
    ''' </summary>
    Protected Sub GridView3_PageIndexChanging(ByVal sender As Object, ByVal e As GridViewPageEventArgs) Handles GridView3.PageIndexChanging
        SqlDataSource3.ConnectionString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        ModalPopupExtender2.Show()
    End Sub

    Protected Sub GridView3_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GridView3.SelectedIndexChanged
        ' Blanking first means that if reading the cell fails, no earlier selection stays behind.
        Session("LookupItem") = ""
        ' Cell 1 of the selected row is taken as the note ID used later by the OK handler.
        Session("LookupItem") = GridView3.SelectedRow.Cells(1).Text
        ModalPopupExtender2.Show()
    End Sub

    Protected Sub GridView3_Sorting(ByVal sender As Object, ByVal e As GridViewSortEventArgs) Handles GridView3.Sorting
        SqlDataSource3.ConnectionString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        ' Sorting empties both filter boxes, so the next search starts without filters.
        txtPNoteLookupNoteID.Text = ""
        txtPNoteLookupDescr.Text = ""
        ModalPopupExtender2.Show()
    End Sub

    ''' <summary>
    ''' Swaps the popups back. Only when a note was selected and txtNoteID has text does it read
    ''' that note's RAW_TEXT into txtNoteText.
    ''' </summary>
    Protected Sub OkPNoteButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OkLocButton.Click
        Dim connection As String
        Dim sqlQuery As String

        ModalPopupExtender2.Hide()
        ModalPopupExtender1.Show()

        If Session("LookupItem") > "" Then
            connection = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")

            Dim con As New SqlConnection(connection)
            If Session("LookupItem") > "" And txtNoteID.Text > "" Then
                sqlQuery = "SELECT [RAW_TEXT] FROM [PREDEF_NOTES] WHERE ([NOTE_ID] = @NoteID)"
            Else
                ' Leaving here skips the reset at the end, so the selected note ID stays in the
                ' session.
                Exit Sub
            End If

            Dim cmd As New SqlCommand(sqlQuery, con)
            cmd.Parameters.AddWithValue("@NoteID", Convert.ToString(Session("LookupItem")))

            Dim ds As New DataSet
            Dim sqlDa As SqlDataAdapter

            sqlDa = New SqlDataAdapter(cmd)
            sqlDa.Fill(ds)

            If ds.Tables(0).Rows.Count > 0 Then
                ' The text is appended rather than replaced, so repeated OK clicks add more text.
                ' Only the first matching row is used.
                txtNoteText.Text = txtNoteText.Text & System.Convert.ToString(ds.Tables(0).Rows(0).Item("RAW_TEXT"))
            End If

            con.Close()
            con.Dispose()
            cmd.Dispose()
            ds.Dispose()
            sqlDa.Dispose()
        End If
        Session("LookupItem") = ""
    End Sub

    ''' <summary>
    ''' Reads DFLT_INCOMPL_STATUS from the CONTROL_INFO row with key '1'. If it is nonempty, that
    ''' value is written as STATUS on the work order numbered by Session("WO_NO"), reusing the same
    ''' command object with new text and parameters.
    ''' </summary>
    Protected Sub ButtonNotComplete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonNotComplete.Click
        Dim connection As String
        Dim sqlQuery As String
        Dim DfltWOStat As String
        DfltWOStat = ""
        'get default wo status
        connection = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")

        Using conn As SqlConnection = New SqlConnection(connection)
            conn.Open()

            sqlQuery = "select * from CONTROL_INFO where CTL_KEY = '1'"

            Dim cmd As New SqlCommand(sqlQuery, conn)

            Dim ds As New DataSet
            Dim sqlDa As SqlDataAdapter

            sqlDa = New SqlDataAdapter(cmd)
            sqlDa.Fill(ds)

            If ds.Tables(0).Rows.Count > 0 Then
                ' Appending "" turns a DBNull into an empty string, which then skips the update.
                DfltWOStat = ds.Tables(0).Rows(0).Item("DFLT_INCOMPL_STATUS") & ""
            End If

            ' Database and owner names from the session are bracketed into a fully qualified table
            ' name.
            sqlQuery = "UPDATE [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[WORK_ORDER] SET "
            sqlQuery = sqlQuery & "[STATUS] = @Status"
            sqlQuery = sqlQuery & " WHERE ([WORK_ORDER_NO] = @WONo)"

            Dim result As Integer

            ds.Dispose()
            cmd.CommandText = sqlQuery
            cmd.Parameters.AddWithValue("@Status", DfltWOStat)
            cmd.Parameters.AddWithValue("@WONo", Convert.ToString(Session("WO_NO")))
            sqlDa.Dispose()
            sqlDa.SelectCommand = cmd
            ' With no default status configured, nothing is updated and result stays 0.
            If DfltWOStat > "" Then
                result = cmd.ExecuteNonQuery()
            End If


            conn.Close()
            conn.Dispose()
            cmd.Dispose()
            ds.Dispose()
            sqlDa.Dispose()

        End Using

    End Sub


    ''' <summary>
    ''' Disables the start, stop, note and save buttons, the date, time, hours, rate and description
    ''' boxes, and the radio list. EnableAllDetail mirrors this list, so keep the two in step.
    ''' </summary>
    Protected Sub DisableAllDetail()
        ButtonStartNow.Enabled = False
        ButtonStopNow.Enabled = False
        ButtonLaborNote.Enabled = False
        ButtonSaveLabor.Enabled = False
        txtStartDate.Enabled = False
        txtStartTime.Enabled = False
        txtStopDate.Enabled = False
        txtStopTime.Enabled = False
        txtHrsToBill.Enabled = False
        txtHrlyRate.Enabled = False
        txtWorkDesc.Enabled = False
        RadioButtonList1.Enabled = False
    End Sub

    ''' <summary>
    ''' Turns back on exactly the controls that DisableAllDetail turns off.
    ''' </summary>
    Protected Sub EnableAllDetail()
        ButtonStartNow.Enabled = True
        ButtonStopNow.Enabled = True
        ButtonLaborNote.Enabled = True
        ButtonSaveLabor.Enabled = True
        txtStartDate.Enabled = True
        txtStartTime.Enabled = True
        txtStopDate.Enabled = True
        txtStopTime.Enabled = True
        txtHrsToBill.Enabled = True
        txtHrlyRate.Enabled = True
        txtWorkDesc.Enabled = True
        RadioButtonList1.Enabled = True
    End Sub

End Class
