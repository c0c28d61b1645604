Imports System.IO

' Part 001: the printable work order, WorkOrderForm.aspx (the
' details page opens it in a new window), filled from the site folder's WorkOrderLayout.html, else
' WorkOrderLayout.Default.html.
<Collection("site")>
Public Class WorkOrderFormTests
    Private ReadOnly site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.site = site
    End Sub

    <Fact>
    Public Sub ThePrintedWorkOrderShowsItsTasksLabourAndParts()
        Using b As New Browser(site)
            SignatureTests.OpenWorkOrder(b).Open("WorkOrderForm.aspx")
            Dim form As String = b.Text("form1")
            Assert.Contains("Work Order 1003", form)
            Assert.Contains("NO HEAT EXAM ROOM 2", form)
            Assert.Contains("Blower motor seized, replaced.", form)
            Assert.Contains("MTR-0512", form)
        End Using
    End Sub

    ' The running site's own layout (written, then removed), or none (the default moved away).
    <Theory>
    <InlineData("WorkOrderLayout.html", "<p>Own layout <!--WO_PARTS-->{ITEM_NO}<!--/WO_PARTS--></p>", "Own layout MTR-0512")>
    <InlineData("WorkOrderLayout.Default.html", Nothing, "WorkOrderLayout.html was not found.")>
    Public Sub TheSiteLayoutComesFirstAndAMissingLayoutIsReported(ByVal file As String, ByVal layout As String, ByVal shown As String)
        Dim target As String = Path.Combine(site.Top, "out", "run-" & SiteFixture.Port, "site", file)
        If layout Is Nothing Then IO.File.Move(target, target & ".away") Else IO.File.WriteAllText(target, layout)
        Try
            Using b As New Browser(site)
                SignatureTests.OpenWorkOrder(b).Open("WorkOrderForm.aspx")
                Assert.Equal(shown, b.Text("form1"))
            End Using
        Finally
            If layout Is Nothing Then IO.File.Move(target & ".away", target) Else IO.File.Delete(target)
        End Try
    End Sub
End Class
