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

        ' Mono's SqlDataSource reloads the view state of parameters that a page added in code
        ' before it has made their collections, and fails on the postback. Making them once the
        ' controls are initialized lets the pages' SelectParameters.Add work as it does on .NET.
        ' The walk leaves alone controls with no children yet: asking a GridView for its Controls
        ' this early builds it empty before its view state, which then lands on the rows it binds.
        Protected Sub Application_PreRequestHandlerExecute(ByVal sender As Object, ByVal e As EventArgs)
            Dim page As Page = TryCast(Context.Handler, Page)
            If page IsNot Nothing Then AddHandler page.InitComplete, Sub() MakeParameterCollections(page)
        End Sub

        Private Shared Sub MakeParameterCollections(ByVal parent As Control)
            For Each child As Control In parent.Controls
                Dim source As SqlDataSource = TryCast(child, SqlDataSource)
                If source IsNot Nothing Then
                    For Each parameters As ParameterCollection In {source.SelectParameters, source.InsertParameters, source.UpdateParameters, source.DeleteParameters, source.FilterParameters}
                    Next
                End If
                Dim grid As GridView = TryCast(child, GridView)
                If grid IsNot Nothing Then AddHandler grid.SelectedIndexChanged, AddressOf KeepRowsOnSelect
                ' Mono validates the page when any text box with CausesValidation changed; .NET only
                ' when an AutoPostBack box posts back.
                Dim box As TextBox = TryCast(child, TextBox)
                If box IsNot Nothing AndAlso Not box.AutoPostBack Then box.CausesValidation = False
                If child.HasControls() Then MakeParameterCollections(child)
            Next
        End Sub

        ' Mono's GridView binds its rows again when one is selected; .NET only marks the row, and
        ' the pages set up their data sources only where they bind.
        Private Shared Sub KeepRowsOnSelect(ByVal sender As Object, ByVal e As EventArgs)
            GetType(BaseDataBoundControl).GetProperty("RequiresDataBinding", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(sender, False)
        End Sub
    End Class
End Namespace
