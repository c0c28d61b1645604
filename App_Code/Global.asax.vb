Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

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

        ' Where Mono's Web Forms differ from .NET's, each page's controls are set, once they are
        ' initialized, to work as on .NET. Mono's SqlDataSource reloads the view state of
        ' parameters that a page added in code before it has made their collections, and fails on
        ' the postback: they are made here, so the pages' SelectParameters.Add works.
        Protected Sub Application_PreRequestHandlerExecute(ByVal sender As Object, ByVal e As EventArgs)
            Dim page As Page = TryCast(Context.Handler, Page)
            If page IsNot Nothing Then AddHandler page.InitComplete, Sub() AdaptToMono(page)
            Request.Browser.Adapters(GetType(TextBox)) = GetType(TextBoxAdapter)
        End Sub

        Private Shared Sub AdaptToMono(ByVal parent As Control)
            For Each child As Control In parent.Controls
                Dim source As SqlDataSource = TryCast(child, SqlDataSource)
                If source IsNot Nothing Then
                    For Each parameters As ParameterCollection In {source.SelectParameters, source.InsertParameters, source.UpdateParameters, source.DeleteParameters, source.FilterParameters}
                    Next
                End If
                ' Mono's GridView binds its data again when a row is selected, where ASP.NET keeps
                ' the rows it has (the pages set up their data sources on the first load only).
                Dim grid As GridView = TryCast(child, GridView)
                If grid IsNot Nothing Then AddHandler grid.SelectedIndexChanged, AddressOf KeepRows
                ' Mono validates the page when any text box with CausesValidation changed; .NET only
                ' when an AutoPostBack box posts back.
                Dim box As TextBox = TryCast(child, TextBox)
                If box IsNot Nothing AndAlso Not box.AutoPostBack Then box.CausesValidation = False
                ' Only children that already hold controls: asking a GridView for its Controls
                ' would build its rows before its view state is loaded, and they would stay empty.
                If child.HasControls() Then AdaptToMono(child)
            Next
        End Sub

        Private Shared Sub KeepRows(ByVal sender As Object, ByVal e As EventArgs)
            GetType(BaseDataBoundControl).GetProperty("RequiresDataBinding", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(sender, False, Nothing)
        End Sub

        ' Mono's TextBox writes a multi-line box's text after the writer's indent, which a browser
        ' posts back as part of the text; ASP.NET writes <textarea>, a line break and the text.
        Private Class TextBoxAdapter
            Inherits Adapters.ControlAdapter

            Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
                Dim indent As Integer = writer.Indent
                writer.Indent = 0
                MyBase.Render(writer)
                writer.Indent = indent
            End Sub
        End Class
    End Class
End Namespace
