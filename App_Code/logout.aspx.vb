Imports System.Web.UI

Namespace ASP
    ' logout.aspx: every page's Log out clears and abandons the session and transfers here.
    Public Class logout_aspx
        Inherits Page

        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
            writer.Write("<html><head><title>Logged out</title></head><body style=""font-family: Verdana; text-align: center"">" &
                         "<h2>You are logged out.</h2><p><a href=""Default.aspx"">Log in</a></p></body></html>")
        End Sub
    End Class
End Namespace
