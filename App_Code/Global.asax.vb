Imports System.Web

Namespace ASP
    ' The site's application class (Global.asax). Application("CurrentUsers") counts the live
    ' sessions; the login page compares it with the licensed user count.
    Public Class global_asax
        Inherits HttpApplication

        Protected Sub Session_Start(ByVal sender As Object, ByVal e As EventArgs)
            Application.Lock()
            Application("CurrentUsers") = Application("CurrentUsers") + 1
            Application.UnLock()
        End Sub

        Protected Sub Session_End(ByVal sender As Object, ByVal e As EventArgs)
            Application.Lock()
            If Application("CurrentUsers") > 0 Then Application("CurrentUsers") = Application("CurrentUsers") - 1
            Application.UnLock()
        End Sub
    End Class
End Namespace
