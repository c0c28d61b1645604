' Lets a user sign the work order whose number is held in session. Page_Load titles the page with
' that number and, when WORK_ORDER has a matching row, its site name. On Sign, if both the
' signature data and the typed name are non-empty, UpdateSigNote converts the submitted PNG to a
' 650-pixel-wide JPEG. It then makes sure a WO_SIGNATURES row with TASK_SEQ_NO and LBR_SEQ_NO of 0
' exists, and writes the timestamp, name, signature text and image into it. Sign then moves on to
' WOSummary.aspx, as Cancel does straight away.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient

Public Class WOSign
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    '''<summary>
    '''Head1 control.
    '''</summary>
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead

    '''<summary>
    '''lblTitle control.
    '''</summary>
    Protected WithEvents lblTitle As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''SigDataValidator control.
    '''</summary>
    Protected WithEvents SigDataValidator As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''txtSigData control.
    '''</summary>
    Protected WithEvents txtSigData As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtSigImgData control.
    '''</summary>
    Protected WithEvents txtSigImgData As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtTypedName control.
    '''</summary>
    Protected WithEvents txtTypedName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''NameValidator control.
    '''</summary>
    Protected WithEvents NameValidator As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''ButtonSign control.
    '''</summary>
    Protected WithEvents ButtonSign As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''ButtonClear control.
    '''</summary>
    Protected WithEvents ButtonClear As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''ButtonCancel control.
    '''</summary>
    Protected WithEvents ButtonCancel As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''frmWOSign control.
    '''</summary>
    Protected WithEvents frmWOSign As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' preserveForm True keeps the posted form and query string available to WOSummary.aspx.
    ''' </summary>
    Protected Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Server.Transfer("WOSummary.aspx", True)
    End Sub

    Sub saveData(ByVal signature As String)

        Dim bytes As Byte() = Nothing
        signature = signature.Replace("data:image/png;base64,", "")
        bytes = Convert.FromBase64String(signature)
    End Sub


    ''' <summary>
    ''' Runs on every request, postbacks included, so the title is rebuilt each time.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        lblTitle.Text = "Work Order " & Session("WO_No")
        ' Server, database and credentials all come from session. A missing key concatenates as
        ' empty text.
        Dim strConnString As String = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")
        Using con As New SqlConnection(strConnString)
            Dim strQuery As String = "SELECT [Work_Order_No], [SVC_SITE_NAME] from [WORK_ORDER] where ([Work_Order_No] = @WONo)"
            Dim cmd As New SqlCommand(strQuery, con)
            cmd.Parameters.AddWithValue("@WONo", Convert.ToString(Session("WO_NO")))
            Dim dt As New DataTable()
            Dim da As New SqlDataAdapter(cmd)

            ' Fill opens and closes the connection itself, so no Open call is needed here.
            da.Fill(dt)
            ' With no matching row the title stays as just the work order number.
            If dt.Rows.Count > 0 Then
                lblTitle.Text = lblTitle.Text + " - " + Convert.ToString(dt.Rows(0).Item("SVC_SITE_NAME"))
            End If
            con.Close()
            con.Dispose()


        End Using
    End Sub
    Protected Sub ButtonSign_Click(sender As Object, e As EventArgs) Handles ButtonSign.Click
        ' Comparing a string with "" using > is true only for non-empty text, so both fields must
        ' hold something before anything is saved.
        If (txtSigData.Text > "" And txtTypedName.Text > "") Then
            ' The row is written before the transfer; if UpdateSigNote throws, the transfer does
            ' not happen.
            UpdateSigNote()
            Server.Transfer("WOSummary.aspx", True)
        End If
    End Sub

    ''' <summary>
    ''' Saves the signature for the session's work order. It converts the PNG to a resized JPEG,
    ''' creates the signature row if absent, then sets every value in one UPDATE.
    ''' </summary>
    Protected Sub UpdateSigNote()
        Dim strConnString As String
        Dim sDate As String
        Dim rsCount As Integer

        ' Builds the timestamp as yyyy/MM/dd HH:mm:ss, zero-padding each part below 10; for
        ' example, month 3 becomes 03 and minute 5 becomes 05.
        sDate = Year(Date.Now()) & "/"
        If Month(Date.Now) < 10 Then
            sDate = sDate & "0" & Month(Date.Now)
        Else
            sDate = sDate & Month(Date.Now)
        End If
        If Date.Now.Day < 10 Then
            sDate = sDate & "/0" & Date.Now.Day
        Else
            sDate = sDate & "/" & Date.Now.Day
        End If
        If Hour(Date.Now) < 10 Then
            sDate = sDate & " 0" & Hour(Date.Now)
        Else
            sDate = sDate & " " & Hour(Date.Now)
        End If
        If Minute(Date.Now) < 10 Then
            sDate = sDate & ":0" & Minute(Date.Now)
        Else
            sDate = sDate & ":" & Minute(Date.Now)

        End If
        If Second(Date.Now) < 10 Then
            sDate = sDate & ":0" & Second(Date.Now)
        Else
            sDate = sDate & ":" & Second(Date.Now)

        End If

        Dim sigData As String
        Dim sigImgData As String
        Dim sigDataCleaned As String

        Dim image As System.Drawing.Image
        Dim newWidth As Integer
        Dim newHeight As Integer

        Dim newImage As Bitmap
        Dim graphic As Graphics
        Dim streamNew As MemoryStream
        Dim bytesImage As Byte()

        sigData = txtSigData.Text
        ' The vector form is kept as text with its image/svg+xml, prefix removed.
        sigDataCleaned = sigData.Replace("image/svg+xml,", "")
        sigImgData = txtSigImgData.Text
        ' Only this exact prefix is removed. Whatever remains must be valid base64, or
        ' FromBase64String throws a FormatException.
        sigImgData = sigImgData.Replace("image/png;base64,", "")

        bytesImage = Convert.FromBase64String(sigImgData)
        Dim streamImage As MemoryStream = New MemoryStream(bytesImage)


        ' An image read with FromStream needs its stream kept open while the image is in use, so
        ' streamImage is disposed only after the drawing work.
        image = System.Drawing.Image.FromStream(streamImage)

        newWidth = 650
        ' Height keeps the aspect ratio. VB / is floating division, so a 400 x 150 image gives 650
        ' / 400 * 150 = 243.75, which Convert.ToInt32 rounds to 244.
        newHeight = Convert.ToInt32((newWidth / image.Width) * image.Height)

        newImage = New Bitmap(newWidth, newHeight)

        ' Copying the source DPI keeps the resized image at the same resolution as the submitted
        ' one.
        newImage.SetResolution(image.HorizontalResolution, image.VerticalResolution)

        graphic = Graphics.FromImage(newImage)
        ' The white background under the drawing makes transparent PNG pixels come out white in
        ' the JPEG, which has no alpha channel.
        graphic.Clear(Color.White)

        With graphic
            .InterpolationMode = InterpolationMode.HighQualityBicubic
            .SmoothingMode = SmoothingMode.HighQuality
            .CompositingQuality = CompositingQuality.HighQuality
            .PixelOffsetMode = PixelOffsetMode.HighQuality
            .FillRectangle(Brushes.White, 0, 0, newWidth, newHeight)
            .DrawImage(image, 0, 0, newWidth, newHeight)
        End With

        streamNew = New MemoryStream()

        ' Saved as JPEG, so SIG_IMAGE receives JPEG bytes, not the PNG that was posted.
        newImage.Save(streamNew, Drawing.Imaging.ImageFormat.Jpeg)

        bytesImage = streamNew.ToArray()
        strConnString = "Data Source=" & Session("DBServer") & ";Initial Catalog=" & Session("SVDBName") & ";Persist Security Info=True;User ID=" & Session("DBUserName") & ";Password=" & Session("DBUserPassword")


        Using con As New SqlConnection(strConnString)
            Dim strQuery As String
            Dim cmd As SqlCommand
            Dim dtSig As DataTable
            Dim adpSig As SqlDataAdapter

            ' Looks for the one signature row this page uses: this work order with both sequence
            ' numbers 0.
            strQuery = "SELECT [Work_Order_No] FROM [WO_SIGNATURES] " & _
                "WHERE ([WORK_ORDER_NO] = @WONo and [TASK_SEQ_NO] = 0  and [LBR_SEQ_NO] = 0)"
            cmd = New SqlCommand(strQuery, con)
            cmd.Parameters.AddWithValue("@WONo", Convert.ToString(Session("WO_NO")))
            dtSig = New DataTable()

            adpSig = New SqlDataAdapter(cmd)
            ' Fill leaves the connection closed, which is why it is opened before the insert.
            adpSig.Fill(dtSig)
            If dtSig.Rows.Count > 0 Then
            Else
                ' The insert reuses cmd and its @WONo parameter and supplies only the key columns.
                ' The UPDATE below fills the rest.
                con.Open()
                strQuery = "INSERT INTO [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[WO_SIGNATURES] ([WORK_ORDER_NO],[TASK_SEQ_NO],[LBR_SEQ_NO])" & _
                " VALUES (@WONo,'0','0')"
                cmd.CommandText = strQuery
                rsCount = cmd.ExecuteNonQuery()

            End If
            ' The connection is already open only when the insert branch ran.
            If (con.State = ConnectionState.Closed) Then

                con.Open()
            End If
            ' The table is qualified with database and owner names taken from session, unlike the
            ' SELECT above.
            strQuery = "UPDATE [" & Session("SVDBName") & "].[" & Session("DBOwner") & "].[WO_SIGNATURES] SET "
            strQuery = strQuery + "[DATE] = @Date"
            strQuery = strQuery + ",[NAME] = @Name"
            strQuery = strQuery + ",[SIG_DATA] = @SigData"

            strQuery = strQuery + ",[SIG_IMAGE] = @DATA"

            strQuery = strQuery + " WHERE ([WORK_ORDER_NO] = @WONo and [TASK_SEQ_NO] = '0' and [LBR_SEQ_NO] = '0')"
            ' These are added to the command that already holds @WONo, so all five parameters
            ' travel with the UPDATE.
            cmd.Parameters.AddWithValue("@Date", sDate)
            cmd.Parameters.AddWithValue("@Name", txtTypedName.Text)
            cmd.Parameters.AddWithValue("@SigData", sigDataCleaned)
            cmd.Parameters.AddWithValue("@Data", bytesImage)
            cmd.CommandText = strQuery
            ' The UPDATE runs whether the row was just inserted or already existed, so signing
            ' again overwrites the earlier signature.
            rsCount = cmd.ExecuteNonQuery()


            con.Close()
            con.Dispose()
            cmd.Dispose()
        End Using
        ' The image objects and streams are released only after the database write.
        streamImage.Dispose()
        image.Dispose()
        newImage.Dispose()
        graphic.Dispose()
        streamNew.Dispose()

    End Sub
End Class
