Imports System.Data.SqlClient
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Mail
Imports System.Text.RegularExpressions
Imports System.Web

' What the pages share: the work order as HTML (printed and e-mailed), its taxes, and e-mail.
' The database is the one the session's login chose (Session("DBServer"), DBName, SVDBName).
Public Class clsUtilities

    Private Shared Function Query(ByVal catalog As Object, ByVal sql As String, ByVal ParamArray values As Object()) As DataTable
        Dim session As SessionState.HttpSessionState = HttpContext.Current.Session
        Using conn As New SqlConnection("Data Source=" & session("DBServer") & ";Initial Catalog=" & catalog & ";Persist Security Info=True;User ID=" & session("DBUserName") & ";Password=" & session("DBUserPassword"))
            Dim cmd As New SqlCommand(sql, conn)
            For i As Integer = 0 To values.Length - 2 Step 2
                cmd.Parameters.AddWithValue(values(i), values(i + 1))
            Next
            Dim dt As New DataTable
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)
            Return dt
        End Using
    End Function

    ' Fills a layout with the current work order (Session("WO_No")). Each block
    ' <!--TABLE-->...<!--/TABLE--> (WO_TASK, WO_LABOR, WO_PARTS, WO_NOTES, WO_ADDL_CHG,
    ' WO_SIGNATURES) repeats once per row of that table for the work order, its {COLUMN} fields
    ' taken from the row; elsewhere {COLUMN} is the column of WORK_ORDER. {TAX_AMT} and
    ' {BAL_DUE} are the totals given for an e-mail, blank on the printed form.
    Public Shared Function BuildEmailBody(ByVal Layout As String, ByVal bolForEmail As Boolean, ByVal dblTaxAmt As Double, ByVal dblBalDue As Double) As String
        Dim woNo As String = HttpContext.Current.Session("WO_No") & ""
        Dim svDB As Object = HttpContext.Current.Session("SVDBName")
        Dim body As String = Regex.Replace(Layout, "<!--(\w+)-->(.*?)<!--/\1-->",
            Function(block As Match)
                Dim rows As New Text.StringBuilder
                For Each row As DataRow In Query(svDB, "SELECT * FROM [" & block.Groups(1).Value & "] WHERE [WORK_ORDER_NO] = @WO_NO", "@WO_NO", woNo).Rows
                    rows.Append(FillFields(block.Groups(2).Value, row))
                Next
                Return rows.ToString()
            End Function, RegexOptions.Singleline)
        Dim workOrder As DataTable = Query(svDB, "SELECT * FROM [WORK_ORDER] WHERE [WORK_ORDER_NO] = @WO_NO", "@WO_NO", woNo)
        If workOrder.Rows.Count > 0 Then body = FillFields(body, workOrder.Rows(0))
        body = body.Replace("{TAX_AMT}", If(bolForEmail, dblTaxAmt.ToString("N2"), "")).Replace("{BAL_DUE}", If(bolForEmail, dblBalDue.ToString("N2"), ""))
        Return Regex.Replace(body, "\{[A-Z0-9_]+\}", "")
    End Function

    ' Replaces {COLUMN} with the row's value: dates as M/d/yyyy, times of day (on 1/1/1900) as
    ' h:mm tt, amounts with two decimals.
    Private Shared Function FillFields(ByVal text As String, ByVal row As DataRow) As String
        For Each column As DataColumn In row.Table.Columns
            Dim value As Object = row(column)
            Dim shown As String
            If TypeOf value Is Date Then
                Dim d As Date = value
                shown = If(d.Date = #1/1/1900#, d.ToString("h:mm tt"), If(d.TimeOfDay = TimeSpan.Zero, d.ToString("M/d/yyyy"), d.ToString("M/d/yyyy h:mm tt")))
            ElseIf TypeOf value Is Decimal OrElse TypeOf value Is Double Then
                shown = CDbl(value).ToString("N2")
            Else
                shown = Convert.ToString(value)
            End If
            text = Regex.Replace(text, "\{" & column.ColumnName & "\}", WebUtility.HtmlEncode(shown).Replace("$", "$$"), RegexOptions.IgnoreCase)
        Next
        Return text
    End Function

    ' The tax on dblAmount under strTaxCode for tax category strTaxCateg: one column per tax line
    ' of the code (TAX_COD_LIN, company catalog), taking the line's row for the category, else its
    ' "*" row. Row 0 the tax amount (to the cent), 1 the tax authority, 2 its description, 3 the
    ' percent. Without a tax code or lines, one column with amount 0.
    Public Shared Function CalcTaxAmts(ByVal dblAmount As Double, ByVal strTaxCode As String, ByVal strTaxCateg As String) As String(,)
        Dim lines As New List(Of DataRow)
        If strTaxCode > "" Then
            For Each row As DataRow In Query(HttpContext.Current.Session("DBName"), "SELECT [LIN_SEQ_NO], [AUTH_COD], [DESCR], [TAX_CATEG_COD], [TAX_PCT] FROM [TAX_COD_LIN] WHERE [TAX_COD] = @TAX_COD AND ([TAX_CATEG_COD] = @TAX_CATEG_COD OR [TAX_CATEG_COD] = '*') ORDER BY [LIN_SEQ_NO]", "@TAX_COD", strTaxCode, "@TAX_CATEG_COD", strTaxCateg & "").Rows
                If lines.Count > 0 AndAlso lines.Last()("LIN_SEQ_NO") = row("LIN_SEQ_NO") Then
                    If row("TAX_CATEG_COD") <> "*" Then lines(lines.Count - 1) = row
                Else
                    lines.Add(row)
                End If
            Next
        End If
        Dim taxes(3, Math.Max(lines.Count, 1) - 1) As String
        taxes(0, 0) = "0"
        For i As Integer = 0 To lines.Count - 1
            ' In cents, a half cent up: in binary fractions 145 at 1.5% (2.175) would round down.
            taxes(0, i) = Math.Round(CDec(dblAmount) * CDec(lines(i)("TAX_PCT")) / 100, 2, MidpointRounding.AwayFromZero).ToString(CultureInfo.InvariantCulture)
            taxes(1, i) = lines(i)("AUTH_COD") & ""
            taxes(2, i) = lines(i)("DESCR") & ""
            taxes(3, i) = CDbl(lines(i)("TAX_PCT")).ToString(CultureInfo.InvariantCulture)
        Next
        Return taxes
    End Function

    ' The layout of a work order: WorkOrderLayout.html when the site has one, else
    ' WorkOrderLayout.Default.html ("" when neither is there).
    Private Shared Function ReadLayout() As String
        For Each name As String In {"~/WorkOrderLayout.html", "~/WorkOrderLayout.Default.html"}
            Dim file As String = HttpContext.Current.Server.MapPath(name)
            If IO.File.Exists(file) Then Return IO.File.ReadAllText(file)
        Next
        Return ""
    End Function

    ' Sends the current work order to strTo through the mail server of CONTROL_INFO row '1'.
    Public Shared Sub SendAnEmail(ByVal strTo As String, ByVal strSubject As String, ByVal dblTaxAmt As Double, ByVal dblBalDue As Double)
        Dim settings As DataTable = Query(HttpContext.Current.Session("SVDBName"), "SELECT [EMAIL_SERVER], [EMAIL_PORT_NO], [EMAIL_USE_SSL], [EMAIL_USERNAME], [EMAIL_PASSWORD], [EMAIL_FROM_ADDRESS], [EMAIL_CC_ADDRESS] FROM [CONTROL_INFO] WHERE [CTL_KEY] = '1'")
        If settings.Rows.Count = 0 OrElse settings.Rows(0)("EMAIL_SERVER") & "" = "" Then Exit Sub
        Dim control As DataRow = settings.Rows(0)
        Using message As New MailMessage(control("EMAIL_FROM_ADDRESS") & "", strTo, strSubject, BuildEmailBody(ReadLayout(), True, dblTaxAmt, dblBalDue))
            message.IsBodyHtml = True
            If control("EMAIL_CC_ADDRESS") & "" > "" Then message.CC.Add(control("EMAIL_CC_ADDRESS"))
            Dim smtp As New SmtpClient(control("EMAIL_SERVER"), If(IsDBNull(control("EMAIL_PORT_NO")), 25, control("EMAIL_PORT_NO")))
            smtp.EnableSsl = (control("EMAIL_USE_SSL") & "" = "Y")
            If control("EMAIL_USERNAME") & "" > "" Then smtp.Credentials = New NetworkCredential(CStr(control("EMAIL_USERNAME")), CStr(control("EMAIL_PASSWORD") & ""))
            smtp.Send(message)
        End Using
    End Sub
End Class
