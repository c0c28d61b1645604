Imports System.IO

' Starts the site with the README's command (start.sh) and fresh sample data, once for all tests.
Public Class SiteFixture
    Implements IDisposable

    ''' <summary>
    ''' Field initializers run at the start of New, so Top is already set when the constructor
    ''' builds the start.sh path.
    ''' </summary>
    Public ReadOnly Top As String = FindTop()
    ' Beside a site the developer may have started on 8080 (SITE_TEST_PORT moves it).
    Public Shared ReadOnly Port As String = If(Environment.GetEnvironmentVariable("SITE_TEST_PORT"), "8180")
    Public ReadOnly BaseUrl As String
    Private ReadOnly site As Process

    Public Sub New()
        ' The script path is quoted so that a folder name with spaces stays one argument to bash.
        Dim info As New ProcessStartInfo("bash", """" & Path.Combine(Top, "start.sh") & """")
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.EnvironmentVariables("SKIP_BUILD") = "1"
        info.EnvironmentVariables("SITE_PORT") = Port
        site = Process.Start(info)
        ' Lines are read until one starts with "Site running". If the output closes first,
        ' ReadLine returns Nothing and the start fails with an exception.
        Dim line As String = site.StandardOutput.ReadLine()
        Do Until line Is Nothing OrElse line.StartsWith("Site running")
            line = site.StandardOutput.ReadLine()
        Loop
        If line Is Nothing Then Throw New InvalidOperationException("start.sh ended before the site ran")
        ' The URL is taken from its first "http", and Default.aspx is removed so that page names
        ' can be appended to it.
        BaseUrl = line.Substring(line.IndexOf("http")).Replace("Default.aspx", "")
    End Sub

    Public ReadOnly Property MailFolder As String
        Get
            Return Path.Combine(Top, "out", "run-" & Port, "mail", "new")
        End Get
    End Property

    ' Sets an appSettings value of the running site; the site restarts with it.
    Public Sub SetAppSetting(ByVal key As String, ByVal value As String)
        Dim config As String = Path.Combine(Top, "out", "run-" & Port, "site", "web.config")
        Dim text As String = File.ReadAllText(config)
        ' Only an existing key="..." value="..." pair is rewritten. A key that is absent from
        ' web.config leaves the file unchanged.
        File.WriteAllText(config, System.Text.RegularExpressions.Regex.Replace(text, "key=""" & key & """ value=""[^""]*""", "key=""" & key & """ value=""" & value & """"))
        ' The one-second pause gives the site time to restart on the new setting before the
        ' caller's next request.
        Threading.Thread.Sleep(1000)
    End Sub

    Private Shared Function FindTop() As String
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(folder, "start.sh"))
            ' BaseDirectory ends in a slash, so it is trimmed first. Otherwise GetDirectoryName
            ' would return the same folder and the loop would never move up.
            folder = Path.GetDirectoryName(folder.TrimEnd("/"c))
        Loop
        Return folder
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' TERM is sent to the bash process that runs start.sh, and Dispose then waits up to 20
        ' seconds for it to end.
        Process.Start("kill", "-TERM " & site.Id).WaitForExit()
        site.WaitForExit(20000)
    End Sub
End Class

''' <summary>
''' This xUnit collection creates one SiteFixture for every class marked Collection("site") and
''' disposes it after their last test. The tests in the collection don't run in parallel.
''' </summary>
<CollectionDefinition("site")>
Public Class SiteCollection
    Implements ICollectionFixture(Of SiteFixture)
End Class
