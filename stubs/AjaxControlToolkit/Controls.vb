' Stand-in for the AjaxControlToolkit library (its NuGet package is not served here): only the
' types and members the site's pages use. The client side of each extender is Extenders.js,
' served through the page's ScriptManager.
Imports System.Web.UI

<Assembly: WebResource("AjaxControlToolkit.Extenders.js", "text/javascript")>

Namespace AjaxControlToolkit

    Public Class ToolkitScriptManager
        Inherits ScriptManager

        ''' <summary>
        ''' CombineScripts is only stored here and nothing reads it, so scripts are never combined;
        ''' the toolkit's ToolkitScriptManager uses it to merge the toolkit scripts into one
        ''' request.
        ''' </summary>
        Public Property CombineScripts As Boolean
    End Class

    ' An extender that is not Enabled renders nothing, and neither does one whose target is not shown.
    Public MustInherit Class ExtenderControlBase
        Inherits ExtenderControl

        Private ReadOnly clientType As String

        Protected Sub New(ByVal clientType As String)
            Me.clientType = clientType
        End Sub

        Public Property Enabled As Boolean
            Get
                Return If(ViewState("Enabled"), True)
            End Get
            Set(ByVal value As Boolean)
                ViewState("Enabled") = value
            End Set
        End Property

        Public Property BehaviorID As String

        Private Function Active() As Boolean
            Dim target As Control = FindTarget(TargetControlID)
            Return Enabled AndAlso target IsNot Nothing AndAlso target.Visible
        End Function

        Protected Function FindTarget(ByVal id As String) As Control
            If String.IsNullOrEmpty(id) Then Return Nothing
            Dim container As Control = NamingContainer
            Do While container IsNot Nothing
                Dim found As Control = container.FindControl(id)
                If found IsNot Nothing Then Return found
                container = container.NamingContainer
            Loop
            Return Nothing
        End Function

        ' The client ID of the control named id, or id itself when no such control exists.
        Protected Function ClientIdOf(ByVal id As String) As String
            Dim found As Control = FindTarget(id)
            Return If(found Is Nothing, id, found.ClientID)
        End Function

        Protected MustOverride Sub Describe(ByVal descriptor As ScriptBehaviorDescriptor)

        Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
            If Active() Then MyBase.OnPreRender(e)
        End Sub

        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
            If Active() Then MyBase.Render(writer)
        End Sub

        Protected Overrides Function GetScriptDescriptors(ByVal targetControl As Control) As IEnumerable(Of ScriptDescriptor)
            Dim descriptor As New ScriptBehaviorDescriptor(clientType, targetControl.ClientID)
            If Not String.IsNullOrEmpty(BehaviorID) Then descriptor.ID = BehaviorID
            Describe(descriptor)
            Return New ScriptDescriptor() {descriptor}
        End Function

        Protected Overrides Function GetScriptReferences() As IEnumerable(Of ScriptReference)
            Return New ScriptReference() {New ScriptReference("AjaxControlToolkit.Extenders.js", GetType(ExtenderControlBase).Assembly.FullName)}
        End Function
    End Class

    ' Shows PopupControlID over a BackgroundCssClass layer when TargetControlID is clicked, or
    ' when the server calls Show(); OkControlID and CancelControlID close it.
    Public Class ModalPopupExtender
        Inherits ExtenderControlBase

        Private shownByServer As Boolean

        Public Sub New()
            MyBase.New("AjaxControlToolkit.ModalPopupBehavior")
        End Sub

        Public Property PopupControlID As String
        Public Property BackgroundCssClass As String
        Public Property OkControlID As String
        Public Property CancelControlID As String
        Public Property OnOkScript As String
        Public Property OnCancelScript As String
        Public Property DropShadow As Boolean
        ''' <summary>
        ''' PopupDragHandleControlID is stored, but Describe never sends it to the client, so the
        ''' popup cannot be dragged by that handle as it can with the toolkit's extender.
        ''' </summary>
        Public Property PopupDragHandleControlID As String

        Public Sub Show()
            shownByServer = True
        End Sub

        Public Sub Hide()
            shownByServer = False
        End Sub

        Protected Overrides Sub Describe(ByVal descriptor As ScriptBehaviorDescriptor)
            descriptor.AddProperty("popupId", ClientIdOf(PopupControlID))
            descriptor.AddProperty("backgroundCssClass", BackgroundCssClass)
            descriptor.AddProperty("okId", ClientIdOf(OkControlID))
            descriptor.AddProperty("cancelId", ClientIdOf(CancelControlID))
            descriptor.AddProperty("onOkScript", OnOkScript)
            descriptor.AddProperty("onCancelScript", OnCancelScript)
            descriptor.AddProperty("dropShadow", DropShadow)
            descriptor.AddProperty("shown", shownByServer)
        End Sub
    End Class

    ' Lets the user pick a date for the target text box, written as M/d/yyyy.
    Public Class CalendarExtender
        Inherits ExtenderControlBase

        Public Sub New()
            MyBase.New("AjaxControlToolkit.CalendarBehavior")
        End Sub

        Public Property PopupButtonID As String

        Protected Overrides Sub Describe(ByVal descriptor As ScriptBehaviorDescriptor)
            If Not String.IsNullOrEmpty(PopupButtonID) Then descriptor.AddProperty("buttonId", ClientIdOf(PopupButtonID))
        End Sub
    End Class

    Public Class DropShadowExtender
        Inherits ExtenderControlBase

        Public Sub New()
            MyBase.New("AjaxControlToolkit.DropShadowBehavior")
        End Sub

        ''' <summary>
        ''' No properties are sent, and the class has none of the toolkit extender's shadow
        ''' settings, such as width or opacity.
        ''' </summary>
        Protected Overrides Sub Describe(ByVal descriptor As ScriptBehaviorDescriptor)
        End Sub
    End Class

    Public Class RoundedCornersExtender
        Inherits ExtenderControlBase

        Public Sub New()
            MyBase.New("AjaxControlToolkit.RoundedCornersBehavior")
        End Sub

        Protected Overrides Sub Describe(ByVal descriptor As ScriptBehaviorDescriptor)
        End Sub
    End Class
End Namespace
