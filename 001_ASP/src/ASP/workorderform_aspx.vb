' Builds the control tree for the page at ~/WorkOrderForm.aspx on top of WorkOrderForm. The
' constructor loads a shared string resource and a file-dependency list once. FrameworkInitialize
' then points the page at that resource and assembles the markup as literal text around a head
' (holding a title) and a server form holding a single placeholder. Finally it registers the
' dependencies and turns on request validation. The placeholder is handed to the base class
' through LocalPlaceHolder, and the surrounding markup is the same on every request.
Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class workorderform_aspx
        Inherits Global.WorkOrderForm

        ''' <summary>
        ''' Set by the first constructed instance. The two shared fields below are filled at that
        ''' point and reused by every later instance of the page.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/WorkOrderForm.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' Both the markup file and its code file are listed; FrameworkInitialize registers
                ' them as file dependencies of each page instance.
                Dim dependencies As String() = New String(1) {}
                dependencies(0) = "~/WorkOrderForm.aspx"
                dependencies(1) = "~/WorkOrderForm.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is measured in seconds and is assigned on every construction, not only
            ' the first.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' False stops the framework from binding page event handlers by method name, so handlers
        ''' need explicit Handles clauses or wiring.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As System.Web.UI.HtmlControls.HtmlTitle
            Dim title As New System.Web.UI.HtmlControls.HtmlTitle()
            Return title
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As System.Web.UI.HtmlControls.HtmlHead
            Dim head As New System.Web.UI.HtmlControls.HtmlHead("head")
            ' The title is added before the resource literal, so it renders first inside head.
            Dim title As System.Web.UI.HtmlControls.HtmlTitle = Me.__BuildControl__control3()
            Dim parser As System.Web.UI.IParserAccessor = head
            parser.AddParsedSubObject(title)
            ' The rest of the head markup comes from the shared string resource pointed to in
            ' FrameworkInitialize rather than from an inline string.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3609, 565, True))
            Return head
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLocalPlaceHolder() As System.Web.UI.WebControls.PlaceHolder
            Dim placeHolder As New System.Web.UI.WebControls.PlaceHolder()
            ' Stored on the page before returning, so the placeholder can be reached through
            ' LocalPlaceHolder once the tree is built.
            Me.LocalPlaceHolder = placeHolder
            placeHolder.ID = "LocalPlaceHolder"
            Return placeHolder
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlform1() As System.Web.UI.HtmlControls.HtmlForm
            Dim form As New System.Web.UI.HtmlControls.HtmlForm()
            Me.form1 = form
            form.ID = "form1"
            Dim placeHolder As System.Web.UI.WebControls.PlaceHolder
            Dim parser As System.Web.UI.IParserAccessor = form
            ' The literals on either side wrap the placeholder in a div. The order of
            ' AddParsedSubObject calls is the render order.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    <div>" & vbCrLf & "    "))
            placeHolder = Me.__BuildControlLocalPlaceHolder()
            parser.AddParsedSubObject(placeHolder)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    </div>" & vbCrLf & "    "))
            Return form
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As workorderform_aspx)
            ' Culture is set before any child control is created.
            Me.InitializeCulture()
            Dim head As System.Web.UI.HtmlControls.HtmlHead
            Dim form As System.Web.UI.HtmlControls.HtmlForm
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = Me.__BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            form = Me.__BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Must run before __BuildControlTree, because the head's resource-based literal reads
            ' its text through this pointer.
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation, so later reads of form, query string or cookie values
            ' are checked for potentially dangerous input.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Constant identifying this page type; the page framework uses it when validating view
            ' state.
            Return -873307190
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
