Imports System.Web.UI

Namespace ASP
    ' Timeout.aspx: the master page's idle timer sends the user here; the session ends.
    Public Class timeout_aspx
        Inherits Page
        Implements System.Web.SessionState.IRequiresSessionState

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            ' Clear drops the login's values at once, so nothing later in this request can still
            ' read them; Abandon only ends the session after the request.
            Session.Clear()
            Session.Abandon()
        End Sub

        ''' <summary>
        ''' Writes the whole reply itself, ignoring any page markup, with a link back to the login
        ''' page.
        ''' </summary>
        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
            writer.Write("<html><head><title>Session timed out</title></head><body style=""font-family: Verdana; text-align: center"">" &
                         "<h2>Your session has timed out.</h2><p><a href=""Default.aspx"">Log in</a></p></body></html>")
        End Sub
    End Class
End Namespace
