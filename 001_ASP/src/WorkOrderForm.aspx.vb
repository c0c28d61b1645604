Imports Microsoft.VisualBasic
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports System.IO
Imports System.Web.UI.WebControls.AdRotator

Partial Public Class WorkOrderForm
    Inherits Page
    Implements System.Web.SessionState.IRequiresSessionState


    ''' <summary>
    ''' Builds the page from a layout file in this page's folder, preferring WorkOrderLayout.html
    ''' and falling back to WorkOrderLayout.Default.html, then passes the text through
    ''' clsUtilities.BuildEmailBody.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim FormHtml As String = ""
        Dim Layout As String = ""
        Dim strLayoutFile As String = Server.MapPath("WorkOrderLayout.html")
        If File.Exists(strLayoutFile) Then
            Dim myfile As StreamReader = File.OpenText(strLayoutFile)
            Layout = myfile.ReadToEnd()
            Try
                ' If Close throws, the layout text already read is dropped and an empty string is
                ' passed on.
                myfile.Close()
            Catch ex As Exception
                Layout = ""
            End Try
            FormHtml = clsUtilities.BuildEmailBody(Layout, False, 0, 0)
        Else
            strLayoutFile = Server.MapPath("WorkOrderLayout.Default.html")
            If File.Exists(strLayoutFile) Then
                Dim myfile As StreamReader = File.OpenText(strLayoutFile)
                Layout = myfile.ReadToEnd()
                Try
                    myfile.Close()
                Catch ex As Exception
                    Layout = ""
                End Try
                FormHtml = clsUtilities.BuildEmailBody(Layout, False, 0, 0)
            End If
        End If
        ' This message also shows when neither file exists or the built HTML is empty.
        If FormHtml = "" Then FormHtml = "<H1>WorkOrderLayout.html was not found."
        ' The Literal renders its text as markup, and it is added anew on every load, postbacks
        ' included.
        Dim Lit As New Literal
        Lit.Text = FormHtml
        LocalPlaceHolder.Controls.Add(Lit)

    End Sub
End Class
