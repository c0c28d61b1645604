Imports System.IO

' Starts the site with the README's command (start.sh) and fresh sample data, once for all tests.
Public Class SiteFixture
    Implements IDisposable

    Public ReadOnly Top As String = FindTop()
    Public ReadOnly BaseUrl As String
    Private ReadOnly site As Process

    Public Sub New()
        Dim info As New ProcessStartInfo("bash", """" & Path.Combine(Top, "start.sh") & """")
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.EnvironmentVariables("SKIP_BUILD") = "1"
        site = Process.Start(info)
        Dim line As String = site.StandardOutput.ReadLine()
        Do Until line Is Nothing OrElse line.StartsWith("Site running")
            line = site.StandardOutput.ReadLine()
        Loop
        If line Is Nothing Then Throw New InvalidOperationException("start.sh ended before the site ran")
        BaseUrl = line.Substring(line.IndexOf("http")).Replace("Default.aspx", "")
    End Sub

    Public ReadOnly Property MailFolder As String
        Get
            Return Path.Combine(Top, "out", "run", "mail", "new")
        End Get
    End Property

    Private Shared Function FindTop() As String
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(folder, "start.sh"))
            folder = Path.GetDirectoryName(folder.TrimEnd("/"c))
        Loop
        Return folder
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Process.Start("kill", "-TERM " & site.Id).WaitForExit()
        site.WaitForExit(20000)
    End Sub
End Class

<CollectionDefinition("site")>
Public Class SiteCollection
    Implements ICollectionFixture(Of SiteFixture)
End Class
