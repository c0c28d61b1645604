' The login page (part 003 Home), the master page
' (part 001), time-out and log out.
<Collection("site")>
Public Class LoginTests
    ''' <summary>
    ''' Each class marked Collection("site") receives the same running site, so any setting a test
    ''' changes must be put back before it ends.
    ''' </summary>
    Private ReadOnly site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.site = site
    End Sub

    <Fact>
    Public Sub LoginPageShowsTheUnregisteredDemonstration()
        Using b As New Browser(site)
            b.Open("Default.aspx")
            ' The page is read before any login; lblUserCount shows 1, the allowance that the
            ' second-session test below runs into.
            Assert.Contains("unregistered", b.Text("Label1"))
            Assert.Equal("1", b.Text("lblUserCount"))
        End Using
    End Sub

    <Fact>
    Public Sub TechnicianLogsInContinuesToTheListAndLogsOut()
        Using b As New Browser(site)
            ' The name and value pairs after the button ID fill txtUserID and txtPwd before the
            ' submit, and each call returns the browser so steps chain.
            b.Open("Default.aspx").Click("ButtonSubmit", "txtUserID", "ALAN", "txtPwd", "alan1")
            Assert.StartsWith("Welcome, ", b.Text("lblCustName"))
            b.Click("ButtonContinue")
            Assert.Contains("1001", b.Text("GridView1"))
            b.Click("btnLogout")
            Assert.Contains("logged out", b.Html)
        End Using
    End Sub

    ''' <summary>
    ''' The four rows follow the test name in order: an unknown ID, a wrong password, an inactive
    ''' user and a user not allowed on the web.
    ''' </summary>
    <Theory>
    <InlineData("NOBODY", "x")>
    <InlineData("ALAN", "wrong")>
    <InlineData("CARL", "carl1")>
    <InlineData("DANA", "dana1")>
    Public Sub LoginIsRefusedForUnknownWrongInactiveOrNonWebUsers(ByVal techId As String, ByVal password As String)
        Using b As New Browser(site)
            b.Open("Default.aspx").Click("ButtonSubmit", "txtUserID", techId, "txtPwd", password)
            Assert.Equal("Invalid info entered", b.Text("CustomValidator1"))
            Assert.Null(b.Text("ButtonContinue"))
        End Using
    End Sub

    <Fact>
    Public Sub TheSupportLoginTakesOnlyThePasswordSetForIt()
        Using b As New Browser(site)
            b.Open("Default.aspx").Click("ButtonSubmit", "txtUserID", "!!!@@@SUPPORT_ID^", "txtPwd", "YOUR_SUPPORT_PASSWORD")
            Assert.Equal("Invalid info entered", b.Text("CustomValidator1"))
        End Using
        ' With the placeholder password the support login is refused. Once the setting is written
        ' and the site has restarted with it, only the configured password gets through.
        site.SetAppSetting("SupportPassword", "help-desk-7")
        Try
            Using b As New Browser(site)
                b.Open("Default.aspx").Click("ButtonSubmit", "txtUserID", "!!!@@@SUPPORT_ID^", "txtPwd", "help-desk-7")
                Assert.Equal("Welcome, Me!", b.Text("lblCustName"))
            End Using
        Finally
            ' This runs in Finally so that a failed assert cannot leave the password set for later
            ' tests on the shared site.
            site.SetAppSetting("SupportPassword", "")
        End Try
    End Sub

    <Fact>
    Public Sub TheCompanyIsChosenWhenASecondDatabaseIsSet()
        ' With DBName2 set, the first submit stops at Choose Company. The second submit repeats
        ' the credentials with a company picked in DropDownList1.
        site.SetAppSetting("DBName2", "DEMO2")
        Try
            Using b As New Browser(site)
                b.Open("Default.aspx").Click("ButtonSubmit", "txtUserID", "ALAN", "txtPwd", "alan1")
                Assert.Equal("Choose Company", b.Text("lblCompanyValidate"))
                b.Click("ButtonSubmit", "txtUserID", "ALAN", "txtPwd", "alan1", "DropDownList1", "Harbor Field Services")
                Assert.EndsWith("Harbor Field Services", b.Text("Label1"))
                Assert.StartsWith("Welcome, ", b.Text("lblCustName"))
            End Using
        Finally
            site.SetAppSetting("DBName2", "")
        End Try
    End Sub

    <Fact>
    Public Sub ASecondSessionExceedsTheDemonstrationUserCountUntilTheFirstTimesOut()
        ' Order matters here. The second login is refused while the first session holds the
        ' allowed user, and Timeout.aspx releases that user so the same login then reaches the
        ' list.
        Using first As New Browser(site), second As New Browser(site)
            first.LogIn("ALAN", "alan1")
            second.LogIn("BETH", "beth1")
            Assert.Contains("Allowable user count exceeded", second.Html)
            first.Open("Timeout.aspx")
            Assert.Contains("timed out", first.Html)
            second.LogIn("BETH", "beth1")
            Assert.NotNull(second.Text("GridView1"))
        End Using
    End Sub

    <Fact>
    Public Sub MasterPageShowsTheBannerAndArmsTheIdleWarning()
        Using b As New Browser(site)
            b.LogIn("ALAN", "alan1")
            ' ctl00_ is the master page's prefix on the banner's client ID, and mdlSessionTimeout
            ' appears in the page's serialized popup settings.
            Assert.EndsWith("TopBannerImage.jpg", b.Doc.GetElementbyId("ctl00_Image1").GetAttributeValue("src", ""))
            Assert.Contains("var username = 'ALAN';", b.Html)
            Assert.Contains("""id"":""mdlSessionTimeout""", b.Html)
        End Using
    End Sub
End Class
