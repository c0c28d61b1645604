' Part 001: the phone's signature page, WOSign.aspx, for work
' order 1003 opened from the list; Accept and Cancel lead back to the summary.
<Collection("site")>
Public Class SignatureTests
    Private ReadOnly site As SiteFixture
    ' What the page script posts: the drawing as SVG and as a PNG data URL less its "data:"
    ' (a 65 x 20 PNG).
    Private Const Svg As String = "image/svg+xml,<svg xmlns=""http://www.w3.org/2000/svg"" width=""650"" height=""200""><path d=""M 10 10 L 60 40"" /></svg>"
    Private Const Png As String = "image/png;base64,iVBORw0KGgoAAAANSUhEUgAAAEEAAAAUCAYAAADStFABAAAAPElEQVR4nO3QQQ0AIADEMPybHsmZgEenYOlJndcDPwQhCAtCEBaEICwIQVgQgrAgBGFBCMKCEIQFIQjrArOwPN0QvZAJAAAAAElFTkSuQmCC"

    Public Sub New(ByVal site As SiteFixture)
        Me.site = site
    End Sub

    ' Logs in as ALAN and opens work order 1003 (completed) from the list: Session WO_No.
    Friend Shared Function OpenWorkOrder(ByVal b As Browser) As Browser
        Return P2.Details(b.LogIn("ALAN", "alan1"), "1003")
    End Function

    ' The summary's Sign button on a phone (its script sets txtDeviceType) goes to WOSign.aspx.
    Private Shared Function OpenSignPage(ByVal b As Browser) As Browser
        Return OpenWorkOrder(b).Open("WOSummary.aspx").Click("ButtonSignPopup", "txtDeviceType", "phone")
    End Function

    <Fact>
    Public Sub AcceptKeepsTheSignatureAsSvgAndJpegWithTheNameAndReturnsToTheSummary()
        Using b As New Browser(site)
            OpenSignPage(b)
            Assert.Equal("Work Order 1003 - NORTHGATE MEDICAL CLINIC", b.Text("lblTitle"))
            b.Click("ButtonSign", "txtSigData", Svg, "txtSigImgData", Png, "txtTypedName", "Pat Doe")
            Assert.NotNull(b.Text("ButtonSignPopup"))
        End Using
        Dim signature As DataTable = P2.Query("SELECT [NAME], [SIG_DATA], [SIG_IMAGE] FROM [WO_SIGNATURES] WHERE [WORK_ORDER_NO] = @p0 AND [TASK_SEQ_NO] = 0 AND [LBR_SEQ_NO] = 0", "1003")
        Assert.Equal("Pat Doe", signature.Rows(0)("NAME"))
        Assert.Equal(Svg.Replace("image/svg+xml,", ""), signature.Rows(0)("SIG_DATA"))
        Dim jpeg As Byte() = signature.Rows(0)("SIG_IMAGE")
        Assert.Equal(New Byte() {&HFF, &HD8}, jpeg.Take(2))
    End Sub

    <Theory>
    <InlineData("", "Pat Doe", "SigDataValidator", "Signature is required")>
    <InlineData(Svg, "", "NameValidator", "Name is required")>
    Public Sub AcceptWithoutSignatureOrNameStaysWithTheMessage(ByVal sig As String, ByVal name As String, ByVal validator As String, ByVal message As String)
        Using b As New Browser(site)
            OpenSignPage(b).Click("ButtonSign", "txtSigData", sig, "txtSigImgData", If(sig = "", "", Png), "txtTypedName", name)
            Assert.Equal(message, b.Text(validator))
            Assert.Null(b.Text("ButtonSignPopup"))
        End Using
    End Sub

    <Fact>
    Public Sub CancelReturnsToTheSummary()
        Using b As New Browser(site)
            OpenSignPage(b).Click("ButtonCancel", "txtTypedName", "Pat Doe")
            Assert.NotNull(b.Text("ButtonSignPopup"))
        End Using
    End Sub
End Class
