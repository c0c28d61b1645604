Imports Microsoft.VisualBasic
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports System.Configuration
Imports System.Web.UI.WebControls.AdRotator
Partial Class MasterPage
    Inherits System.Web.UI.MasterPage

    ''' <summary>
    ''' Runs on the first request only; on postbacks the image keeps its URL through view state.
    ''' "none" clears the URL. An empty or missing BannerImage matches Case "" (Nothing equals "" in
    ''' VB), so the default from the build stays. Any other value is taken as a file name under the
    ''' app root.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            Select Case System.Configuration.ConfigurationManager.AppSettings("BannerImage")
                Case "none"
                    Image1.ImageUrl = ""
                Case ""
                Case Else
                    Image1.ImageUrl = "~/" & System.Configuration.ConfigurationManager.AppSettings("BannerImage")
            End Select
        End If
    End Sub

    Protected Sub Page_Unload(sender As Object, e As EventArgs) Handles Me.Unload

    End Sub
End Class
