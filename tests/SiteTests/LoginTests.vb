' Jobs 1-4, 25, 26 (../shared/notes/jobs.md): the login page (part 003 Home), the master page
' (part 001) and log out.
<Collection("site")>
Public Class LoginTests
    Private ReadOnly site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.site = site
    End Sub

    <Fact>
    Public Sub LoginPageShowsTheUnregisteredDemonstrationBanner()
        Dim b As Browser = New Browser(site).Open("Default.aspx")
        Assert.Contains("unregistered", b.Text("Label1"))
    End Sub
End Class
