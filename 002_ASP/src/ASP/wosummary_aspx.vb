Imports System.Drawing
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' This is the page class for WOSummary.aspx. It inherits the code-behind class WOSummary and
    ''' builds the whole control tree, static markup and client scripts for the summary page and its
    ''' two popups.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class wosummary_aspx
        Inherits Global.WOSummary

        ''' <summary>
        ''' These fields are Shared across all instances and requests. The first constructor call
        ''' fills them.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the resource block that ReadStringResource returns. Every offset and length pair
        ''' in this class indexes into it, from the head slices through the Panel1 and Panel3
        ''' scripts to the totals table. Each instance reaches it through the pointer that
        ''' FrameworkInitialize sets.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Holds the wrapped form of the four dependency paths. The constructor builds it once, and
        ''' each instance passes it to AddWrappedFileDependencies in FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            ' The base page constructor runs first, so the inherited control fields exist, still
            ' unassigned, before any builder below fills them.
            MyBase.New()
            ' App-relative paths used by this page are resolved against this virtual path,
            ' including the "~/MasterPage.master" assigned in __BuildControlTree.
            Me.AppRelativeVirtualPath = "~/WOSummary.aspx"
            ' The string resource and dependency list are read once for the type and kept in
            ' Shared fields, and every later instance reuses them.
            If Not wosummary_aspx.__initialized Then
                ' The resource is read before the dependency list is built, and both Shared fields
                ' are filled before the flag further down is raised.
                wosummary_aspx.__stringResource = Me.ReadStringResource()
                ' dependencies(3) declares four elements, indexes 0 to 3, one for each file listed
                ' below.
                Dim dependencies(3) As String
                dependencies(0) = "~/WOSummary.aspx"
                dependencies(1) = "~/MasterPage.master"
                dependencies(2) = "~/MasterPage.master.vb"
                dependencies(3) = "~/WOSummary.aspx.vb"
                ' A change to any of these four files invalidates the page, including the master
                ' page and its code file.
                wosummary_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' The flag is raised only after both Shared fields have been assigned, so a later
                ' instance that finds it True reads filled values from both.
                wosummary_aspx.__initialized = True
            End If
            ' ScriptTimeout is measured in seconds. 30,000,000 seconds is about 347 days, so the
            ' request gets effectively no execution time limit. ASP.NET enforces this value only
            ' when debug compilation is off.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' False matches AutoEventWireup="false" in the page directive. Methods such as Page_Load
        ''' are not bound by name, so handlers in the code-behind need explicit Handles clauses.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Nothing in this class calls this method directly. __BuildControlTree wraps it in a
        ''' CompiledTemplateBuilder for the "head" placeholder, and the master page instantiates
        ''' that template into the placeholder's container.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlContent1(__ctrl As Control)
            ' The head content has no controls of its own. Its output comes entirely from
            ' __RenderContent1.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__RenderContent1))
        End Sub

        ''' <summary>
        ''' The head content is written as two slices of the page's string resource with lblSig's
        ''' ClientID between them. Each number pair is an offset and a length into the resource
        ''' loaded in the constructor. A change to lblSig's ID changes only the ID written here.
        ''' </summary>
        Private Sub __RenderContent1(__w As HtmlTextWriter, parameterContainer As Control)
            ' This slice covers offsets 10033 to 11206, and the next one starts at 10033 + 1174 =
            ' 11207. The two slices are back to back in the resource, and lblSig's client ID is
            ' the only dynamic value spliced between them.
            Me.WriteUTF8ResourceString(__w, 10033, 1174, True)
            ' lblSig is assigned when the ContentPlaceHolder1 template is built. That happens
            ' before any rendering, so the field is set by the time the head content writes its
            ' ClientID.
            __w.Write(Me.lblSig.ClientID)
            ' This slice ends at 11207 + 5951 = 17158, the exact offset where the first slice in
            ' __RenderPanel1 begins. The head, Panel1, Panel3 and main content read one unbroken
            ' run of the resource, from 10033 up to 30766.
            Me.WriteUTF8ResourceString(__w, 11207, 5951, True)
        End Sub

        ''' <summary>
        ''' Each builder stores the new control in its page field before setting properties, so the
        ''' code-behind works with this same instance. ApplyStyleSheetSkin runs before the declared
        ''' values so that those values override any theme skin.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControllblDetailsHdr() As Label
            Dim ctrl As New Label()
            Me.lblDetailsHdr = ctrl
            ' Setting TemplateControl to Me ties the label to this page. Anything the control
            ' resolves through its template control, such as app-relative paths, resolves against
            ' this page rather than the master page.
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblDetailsHdr"
            ' A one-element name array renders as a single font-family value. Adding names would
            ' render a fallback list in the order given.
            ctrl.Font.Names = New String() {"Verdana"}
            ctrl.Font.Size = FontUnit.XLarge
            ' The heading text is fixed at build time. Code-behind can still replace it later in
            ' the request, because lblDetailsHdr points at this same Label instance.
            ctrl.Text = "ServicePoint WO Summary"
            ctrl.Font.Bold = True
            ' Color.FromArgb(0, 0, 153) is #000099 from the markup.
            ctrl.ForeColor = Color.FromArgb(0, 0, 153)
            ' __BuildControlContent2 adds the returned label as the first control, right after a
            ' whitespace literal.
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblName() As Label
            Dim ctrl As New Label()
            ' lblName is the Customer value cell in the first row of the four-column details table
            ' built in __BuildControlContent2.
            Me.lblName = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblName"
            ' "Label" is the text shown for any field the code-behind does not set.
            ctrl.Text = "Label"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblTaskName() As Label
            Dim ctrl As New Label()
            ' lblTaskName fills the right-hand value cell of the same first row as lblName, after
            ' the "Task name" caption.
            Me.lblTaskName = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblTaskName"
            ctrl.Text = "Label"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblModel() As Label
            Dim ctrl As New Label()
            ' lblModel and lblSerial share one table cell. __BuildControlContent2 places a literal
            ' "&nbsp;/" between them.
            Me.lblModel = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblModel"
            ctrl.Text = "Label"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblSerial() As Label
            Dim ctrl As New Label()
            ' lblSerial renders after the slash literal, so a serial left at the default shows as
            ' "Label / Label" together with the model.
            Me.lblSerial = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblSerial"
            ctrl.Text = "Label"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblEqpDesc() As Label
            Dim ctrl As New Label()
            ' lblEqpDesc fills the right-hand value cell of the second row, beside the Model /
            ' Serial cell.
            Me.lblEqpDesc = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblEqpDesc"
            ctrl.Text = "Label"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblInvcCode() As Label
            Dim ctrl As New Label()
            ' lblInvcCode is the left value in the third and last row of the details table, and
            ' lblProblem sits to its right.
            Me.lblInvcCode = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblInvcCode"
            ctrl.Text = "Label"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblProblem() As Label
            Dim ctrl As New Label()
            ' lblProblem fills the last value cell. The literal added after it in
            ' __BuildControlContent2 closes both the row and the table.
            Me.lblProblem = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblProblem"
            ctrl.Text = "Label"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblSig() As Label
            Dim ctrl As New Label()
            ' No Text is assigned to lblSig, so it renders as an empty span until code sets it.
            ' Its ClientID is also written into the head content by __RenderContent1.
            Me.lblSig = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblSig"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblCustNo() As Label
            Dim ctrl As New Label()
            Me.lblCustNo = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblCustNo"
            ' Unlike the visible labels, none of the hidden labels from here through
            ' lblWOLastMaintUser gets a default Text. Each one's Text stays empty until
            ' code-behind assigns it.
            ctrl.Visible = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblEmlServer() As Label
            Dim ctrl As New Label()
            ' The builders from lblEmlServer through lblEmlCC match this one line for line and
            ' differ only in ID. Their order has no effect on layout because none of them renders.
            Me.lblEmlServer = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblEmlServer"
            ctrl.Visible = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblEmlUser() As Label
            Dim ctrl As New Label()
            Me.lblEmlUser = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblEmlUser"
            ctrl.Visible = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblEmlPwd() As Label
            Dim ctrl As New Label()
            Me.lblEmlPwd = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblEmlPwd"
            ctrl.Visible = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblEmlPortNo() As Label
            Dim ctrl As New Label()
            Me.lblEmlPortNo = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblEmlPortNo"
            ctrl.Visible = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblEmlSSL() As Label
            Dim ctrl As New Label()
            Me.lblEmlSSL = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblEmlSSL"
            ctrl.Visible = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblEmlFrom() As Label
            Dim ctrl As New Label()
            Me.lblEmlFrom = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblEmlFrom"
            ctrl.Visible = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblEmlCC() As Label
            Dim ctrl As New Label()
            Me.lblEmlCC = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblEmlCC"
            ctrl.Visible = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblWOContact1Email() As Label
            Dim ctrl As New Label()
            ' lblWOContact1Email, lblWOEntryUser and lblWOLastMaintUser follow the same hidden
            ' pattern. The literals between them in __BuildControlContent2 add only whitespace to
            ' the output.
            Me.lblWOContact1Email = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblWOContact1Email"
            ctrl.Visible = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblWOEntryUser() As Label
            Dim ctrl As New Label()
            Me.lblWOEntryUser = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblWOEntryUser"
            ctrl.Visible = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblWOLastMaintUser() As Label
            Dim ctrl As New Label()
            Me.lblWOLastMaintUser = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblWOLastMaintUser"
            ctrl.Visible = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhfSigLeft() As HiddenField
            Dim ctrl As New HiddenField()
            ' hfSigLeft renders as a hidden input, and its Value is posted with the form. A value
            ' set in the browser therefore reaches server code on the next postback.
            Me.hfSigLeft = ctrl
            ' HiddenField does not support theming, so unlike the Labels it gets no
            ' ApplyStyleSheetSkin call.
            ctrl.TemplateControl = Me
            ctrl.ID = "hfSigLeft"
            Return ctrl
        End Function

        ''' <summary>
        ''' hfForSigPopup only anchors the two ModalPopupExtenders and carries no data of its own.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhfForSigPopup() As HiddenField
            Dim ctrl As New HiddenField()
            Me.hfForSigPopup = ctrl
            ctrl.TemplateControl = Me
            ' Both ModalPopupExtender builders name this ID as their TargetControlID, so a rename
            ' has to be made in both of them.
            ctrl.ID = "hfForSigPopup"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlModalPopupExtender1() As AjaxControlToolkit.ModalPopupExtender
            Dim ctrl As New AjaxControlToolkit.ModalPopupExtender()
            Me.ModalPopupExtender1 = ctrl
            ' The casts reach TemplateControl, ID and TargetControlID through the base types that
            ' declare them. The object is the same extender throughout.
            CType(ctrl, Control).TemplateControl = Me
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "ModalPopupExtender1"
            ' The target is a hidden field, which the user cannot click, so this popup never opens
            ' from its target and has to be shown from code. ModalPopupExtender2 anchors on the
            ' same field for the same reason.
            CType(ctrl, ExtenderControl).TargetControlID = "hfForSigPopup"
            ' PopupControlID is looked up by server ID, so Panel1 has to keep that ID. It is added
            ' to the same content area as this extender in __BuildControlContent2.
            ctrl.PopupControlID = "Panel1"
            ' This class is applied to the layer the extender places behind the popup. Its look
            ' comes from a stylesheet rule of that name.
            ctrl.BackgroundCssClass = "modalBackground"
            ' OK and Cancel both point at ButtonDummy, which renders with display:none, so the
            ' popup has no visible built-in OK or Cancel. The visible buttons inside Panel1 are
            ' ordinary buttons, not the extender's close controls.
            ctrl.OkControlID = "ButtonDummy"
            ' onCancelSig is defined in the head script with an empty body, so an OK on this
            ' extender runs no extra client work.
            ctrl.OnOkScript = "onCancelSig()"
            ctrl.CancelControlID = "ButtonDummy"
            ' This DropShadow draws a shadow around the Panel1 popup itself, separate from the
            ' DropShadowExtenders placed on individual buttons.
            ctrl.DropShadow = True
            ' Panel2 holds only the title and message row, so the signature popup is dragged by
            ' its header. ModalPopupExtender2 uses the whole of Panel3 as its handle.
            ctrl.PopupDragHandleControlID = "Panel2"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlModalPopupExtender2() As AjaxControlToolkit.ModalPopupExtender
            Dim ctrl As New AjaxControlToolkit.ModalPopupExtender()
            ' ModalPopupExtender2 is set up exactly like ModalPopupExtender1 except for its popup
            ' panel and its drag handle.
            Me.ModalPopupExtender2 = ctrl
            CType(ctrl, Control).TemplateControl = Me
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "ModalPopupExtender2"
            CType(ctrl, ExtenderControl).TargetControlID = "hfForSigPopup"
            ' Panel3 holds the e-mail address box and the Send email and Cancel buttons built in
            ' __BuildControlPanel3.
            ctrl.PopupControlID = "Panel3"
            ctrl.BackgroundCssClass = "modalBackground"
            ' ButtonDummy sits inside Panel1, not Panel3. Both extenders look it up by ID in the
            ' same content area, so it must keep that ID and stay on the page for either popup to
            ' work.
            ctrl.OkControlID = "ButtonDummy"
            ctrl.OnOkScript = "onCancelSig()"
            ctrl.CancelControlID = "ButtonDummy"
            ctrl.DropShadow = True
            ctrl.PopupDragHandleControlID = "Panel3"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonSignPopup() As Button
            Dim ctrl As New Button()
            ' No ModalPopupExtender targets this button, so clicking it does not open Panel1 in
            ' the browser. It runs its client step and then submits the form.
            Me.ButtonSignPopup = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonSignPopup"
            ' (213, 240, 244) is #D5F0F4, the fill color shared by all the large action buttons.
            ctrl.BackColor = Color.FromArgb(213, 240, 244)
            ctrl.Font.Names = New String() {"Arial"}
            ctrl.Font.Size = FontUnit.Large
            ' The 44 by 200 pixel size matches ButtonEmailTicket, so the two buttons line up as a
            ' pair.
            ctrl.Height = New Unit(44.0R, UnitType.Pixel)
            ctrl.Width = New Unit(200.0R, UnitType.Pixel)
            ctrl.Text = "Customer signature"
            ' SetMobileSize runs in the browser first. Returning true then lets the button post
            ' back as usual.
            ctrl.OnClientClick = "SetMobileSize(); return true;"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonSignPopup_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
            Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
            ' This RoundedCornersExtender is paired with a DropShadowExtender that has the same
            ' TargetControlID. Both find the button by its server ID, so renaming the button means
            ' changing both extenders.
            Me.ButtonSignPopup_RoundedCornersExtender = ctrl
            CType(ctrl, Control).TemplateControl = Me
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "ButtonSignPopup_RoundedCornersExtender"
            ' Enabled is set to True explicitly through ExtenderControlBase, the type that
            ' declares it.
            CType(ctrl, AjaxControlToolkit.ExtenderControlBase).Enabled = True
            CType(ctrl, ExtenderControl).TargetControlID = "ButtonSignPopup"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonSignPopup_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
            Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
            ' The shadow extender targets the same button as the rounded-corner extender built
            ' just before it, and the two effects are applied to the one element.
            Me.ButtonSignPopup_DropShadowExtender = ctrl
            CType(ctrl, Control).TemplateControl = Me
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "ButtonSignPopup_DropShadowExtender"
            CType(ctrl, AjaxControlToolkit.ExtenderControlBase).Enabled = True
            CType(ctrl, ExtenderControl).TargetControlID = "ButtonSignPopup"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonEmailTicket() As Button
            Dim ctrl As New Button()
            ' ButtonEmailTicket has no ModalPopupExtender targeting it either. Like
            ' ButtonSignPopup, it runs SetMobileSize and then submits.
            Me.ButtonEmailTicket = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonEmailTicket"
            ' This is the same #D5F0F4 fill used on ButtonSignPopup, so the pair looks the same.
            ctrl.BackColor = Color.FromArgb(213, 240, 244)
            ctrl.Font.Names = New String() {"Arial"}
            ctrl.Font.Size = FontUnit.Large
            ctrl.Height = New Unit(44.0R, UnitType.Pixel)
            ctrl.Width = New Unit(200.0R, UnitType.Pixel)
            ctrl.Text = "Email ticket"
            ' This has the same client step as ButtonSignPopup. SetMobileSize runs, then the
            ' postback proceeds.
            ctrl.OnClientClick = "SetMobileSize(); return true;"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonEmailTicket_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
            Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
            Me.ButtonEmailTicket_RoundedCornersExtender = ctrl
            CType(ctrl, Control).TemplateControl = Me
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "ButtonEmailTicket_RoundedCornersExtender"
            CType(ctrl, AjaxControlToolkit.ExtenderControlBase).Enabled = True
            CType(ctrl, ExtenderControl).TargetControlID = "ButtonEmailTicket"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonEmailTicket_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
            Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
            Me.ButtonEmailTicket_DropShadowExtender = ctrl
            CType(ctrl, Control).TemplateControl = Me
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "ButtonEmailTicket_DropShadowExtender"
            CType(ctrl, AjaxControlToolkit.ExtenderControlBase).Enabled = True
            CType(ctrl, ExtenderControl).TargetControlID = "ButtonEmailTicket"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblPtsQty() As Label
            Dim ctrl As New Label()
            ' lblPtsQty is the first control in the totals table. __BuildControlContent2 adds it
            ' right after the resource slice that starts at 28921.
            Me.lblPtsQty = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblPtsQty"
            ctrl.Text = "Label"
            ' The inline style is set through IAttributeAccessor, so it renders as the style
            ' attribute written in the markup.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: medium")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblPtsAmt() As Label
            Dim ctrl As New Label()
            ' lblPtsAmt holds the amount in the same row as lblPtsQty. The literal after it closes
            ' a span and the row, then opens the labor row.
            Me.lblPtsAmt = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblPtsAmt"
            ctrl.Text = "Label"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: medium")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblLbrDesc() As Label
            Dim ctrl As New Label()
            Me.lblLbrDesc = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblLbrDesc"
            ' Unlike the other total labels, lblLbrDesc starts with real text, so the labor row
            ' still has a caption if code leaves it unchanged.
            ctrl.Text = "Labor"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: medium")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblLbrQty() As Label
            Dim ctrl As New Label()
            ' lblLbrQty and lblLbrAmt use the same medium inline size as the parts row, so the
            ' quantity and amount columns match in height.
            Me.lblLbrQty = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblLbrQty"
            ctrl.Text = "Label"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: medium")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblLbrAmt() As Label
            Dim ctrl As New Label()
            Me.lblLbrAmt = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblLbrAmt"
            ctrl.Text = "Label"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: medium")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblAddlQty() As Label
            Dim ctrl As New Label()
            ' lblAddlQty and lblAddlAmt form the row after labor. The 290-character resource slice
            ' before lblAddlQty supplies that row's opening markup.
            Me.lblAddlQty = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblAddlQty"
            ctrl.Text = "Label"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: medium")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblAddlAmt() As Label
            Dim ctrl As New Label()
            Me.lblAddlAmt = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblAddlAmt"
            ctrl.Text = "Label"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: medium")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblTaxCode() As Label
            Dim ctrl As New Label()
            ' lblTaxCode renders between literal "Sales tax ( " and " )" text, so an empty code
            ' still shows the empty parentheses.
            Me.lblTaxCode = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblTaxCode"
            ctrl.Text = "Label"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: medium")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblTaxAmt() As Label
            Dim ctrl As New Label()
            ' lblTaxAmt sits in the tax row's amount column. The 343-character slice after it
            ' leads into the total amount.
            Me.lblTaxAmt = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblTaxAmt"
            ctrl.Text = "Label"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: medium")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblTotalAmt() As Label
            Dim ctrl As New Label()
            ' lblTotalAmt sits between the 343-character and 314-character slices. lblPmntsRcvd
            ' sits between the 314 and 323 slices, and lblBalDue follows the last one.
            Me.lblTotalAmt = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblTotalAmt"
            ctrl.Text = "Label"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: medium")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblPmntsRcvd() As Label
            Dim ctrl As New Label()
            Me.lblPmntsRcvd = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblPmntsRcvd"
            ctrl.Text = "Label"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: medium")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblBalDue() As Label
            Dim ctrl As New Label()
            Me.lblBalDue = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblBalDue"
            ctrl.Text = "Label"
            ' Balance due uses x-large bold, unlike the medium size of the other total amounts, so
            ' it stands out at the bottom of the totals table.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: x-large; font-weight: 700;")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlSqlDataSource1() As SqlDataSource
            Dim ctrl As New SqlDataSource()
            ' A SqlDataSource has no visual output, and this builder gives it no skin call. Only
            ' ID and SelectCommand are assigned here.
            Me.SqlDataSource1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "SqlDataSource1"
            ' The SELECT has no WHERE clause, so every WO_NOTES row is returned whenever this
            ' source is selected.
            ctrl.SelectCommand = "SELECT [NOTE_ID], [Description] FROM [WO_NOTES]"
            ' No control built in this class sets its DataSourceID to SqlDataSource1, so nothing
            ' on this page selects from it by binding.
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonDetails() As Button
            Dim ctrl As New Button()
            ' ButtonDetails starts a stack of four 45 by 300 pixel navigation buttons: Details,
            ' Labor, Parts and Notes. __BuildControlContent2 puts a line break after each of the
            ' first three.
            Me.ButtonDetails = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonDetails"
            ctrl.BackColor = Color.FromArgb(213, 240, 244)
            ctrl.Font.Names = New String() {"Arial"}
            ctrl.Font.Size = FontUnit.XLarge
            ctrl.Height = New Unit(45.0R, UnitType.Pixel)
            ctrl.Text = "WO Detail"
            ctrl.Width = New Unit(300.0R, UnitType.Pixel)
            ' An explicit Bold of False renders as font-weight normal, which overrides bold from a
            ' skin. ButtonDetails and ButtonLabor set it, while ButtonParts and ButtonNotes leave
            ' it unset.
            ctrl.Font.Bold = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonDetails_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
            Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
            Me.ButtonDetails_RoundedCornersExtender = ctrl
            CType(ctrl, Control).TemplateControl = Me
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "ButtonDetails_RoundedCornersExtender"
            CType(ctrl, AjaxControlToolkit.ExtenderControlBase).Enabled = True
            CType(ctrl, ExtenderControl).TargetControlID = "ButtonDetails"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonDetails_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
            Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
            Me.ButtonDetails_DropShadowExtender = ctrl
            CType(ctrl, Control).TemplateControl = Me
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "ButtonDetails_DropShadowExtender"
            CType(ctrl, AjaxControlToolkit.ExtenderControlBase).Enabled = True
            CType(ctrl, ExtenderControl).TargetControlID = "ButtonDetails"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonLabor() As Button
            Dim ctrl As New Button()
            ' ButtonLabor matches ButtonDetails in size, font and fill, and differs only in ID and
            ' text.
            Me.ButtonLabor = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonLabor"
            ctrl.BackColor = Color.FromArgb(213, 240, 244)
            ctrl.Font.Names = New String() {"Arial"}
            ctrl.Font.Size = FontUnit.XLarge
            ctrl.Height = New Unit(45.0R, UnitType.Pixel)
            ctrl.Text = "Labor"
            ctrl.Width = New Unit(300.0R, UnitType.Pixel)
            ctrl.Font.Bold = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonLabor_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
            Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
            Me.ButtonLabor_RoundedCornersExtender = ctrl
            CType(ctrl, Control).TemplateControl = Me
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "ButtonLabor_RoundedCornersExtender"
            CType(ctrl, AjaxControlToolkit.ExtenderControlBase).Enabled = True
            CType(ctrl, ExtenderControl).TargetControlID = "ButtonLabor"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonLabor_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
            Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
            Me.ButtonLabor_DropShadowExtender = ctrl
            CType(ctrl, Control).TemplateControl = Me
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "ButtonLabor_DropShadowExtender"
            CType(ctrl, AjaxControlToolkit.ExtenderControlBase).Enabled = True
            CType(ctrl, ExtenderControl).TargetControlID = "ButtonLabor"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonParts() As Button
            Dim ctrl As New Button()
            ' ButtonParts has the same 45 by 300 pixel shape but leaves Font.Bold unset, so a
            ' skin's weight would show through.
            Me.ButtonParts = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonParts"
            ctrl.BackColor = Color.FromArgb(213, 240, 244)
            ctrl.Font.Names = New String() {"Arial"}
            ctrl.Font.Size = FontUnit.XLarge
            ctrl.Height = New Unit(45.0R, UnitType.Pixel)
            ctrl.Text = "Parts"
            ctrl.Width = New Unit(300.0R, UnitType.Pixel)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonParts_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
            Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
            Me.ButtonParts_RoundedCornersExtender = ctrl
            CType(ctrl, Control).TemplateControl = Me
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "ButtonParts_RoundedCornersExtender"
            CType(ctrl, AjaxControlToolkit.ExtenderControlBase).Enabled = True
            CType(ctrl, ExtenderControl).TargetControlID = "ButtonParts"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonParts_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
            Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
            Me.ButtonParts_DropShadowExtender = ctrl
            CType(ctrl, Control).TemplateControl = Me
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "ButtonParts_DropShadowExtender"
            CType(ctrl, AjaxControlToolkit.ExtenderControlBase).Enabled = True
            CType(ctrl, ExtenderControl).TargetControlID = "ButtonParts"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonNotes() As Button
            Dim ctrl As New Button()
            ' ButtonNotes is the last of the four stacked buttons. The literal after its extenders
            ' adds two line breaks before the Back and Log out row.
            Me.ButtonNotes = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonNotes"
            ctrl.BackColor = Color.FromArgb(213, 240, 244)
            ctrl.Font.Names = New String() {"Arial"}
            ctrl.Font.Size = FontUnit.XLarge
            ctrl.Height = New Unit(45.0R, UnitType.Pixel)
            ctrl.Text = "Notes"
            ctrl.Width = New Unit(300.0R, UnitType.Pixel)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonNotes_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
            Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
            Me.ButtonNotes_RoundedCornersExtender = ctrl
            CType(ctrl, Control).TemplateControl = Me
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "ButtonNotes_RoundedCornersExtender"
            CType(ctrl, AjaxControlToolkit.ExtenderControlBase).Enabled = True
            CType(ctrl, ExtenderControl).TargetControlID = "ButtonNotes"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonNotes_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
            Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
            Me.ButtonNotes_DropShadowExtender = ctrl
            CType(ctrl, Control).TemplateControl = Me
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "ButtonNotes_DropShadowExtender"
            CType(ctrl, AjaxControlToolkit.ExtenderControlBase).Enabled = True
            CType(ctrl, ExtenderControl).TargetControlID = "ButtonNotes"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnBack() As Button
            Dim ctrl As New Button()
            Me.btnBack = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnBack"
            ' btnBack and btnLogout are 40 pixels high, lower than the action buttons. They set no
            ' BackColor, so they keep the default or skinned colour.
            ctrl.Height = New Unit(40.0R, UnitType.Pixel)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 0px")
            ctrl.Text = "Back to WO List"
            ' btnBack is 140 pixels wide and btnLogout 145. The two sit on one row, separated by
            ' three non-breaking spaces.
            ctrl.Width = New Unit(140.0R, UnitType.Pixel)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnBack_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
            Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
            Me.btnBack_RoundedCornersExtender = ctrl
            CType(ctrl, Control).TemplateControl = Me
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "btnBack_RoundedCornersExtender"
            CType(ctrl, AjaxControlToolkit.ExtenderControlBase).Enabled = True
            CType(ctrl, ExtenderControl).TargetControlID = "btnBack"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnBack_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
            Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
            Me.btnBack_DropShadowExtender = ctrl
            CType(ctrl, Control).TemplateControl = Me
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "btnBack_DropShadowExtender"
            CType(ctrl, AjaxControlToolkit.ExtenderControlBase).Enabled = True
            CType(ctrl, ExtenderControl).TargetControlID = "btnBack"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnLogout() As Button
            Dim ctrl As New Button()
            Me.btnLogout = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnLogout"
            ctrl.Height = New Unit(40.0R, UnitType.Pixel)
            ' This is the same zero left margin as btnBack, written as an inline style attribute.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 0px")
            ctrl.Text = "Log out"
            ctrl.Width = New Unit(145.0R, UnitType.Pixel)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnLogout_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
            Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
            Me.btnLogout_RoundedCornersExtender = ctrl
            CType(ctrl, Control).TemplateControl = Me
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "btnLogout_RoundedCornersExtender"
            CType(ctrl, AjaxControlToolkit.ExtenderControlBase).Enabled = True
            CType(ctrl, ExtenderControl).TargetControlID = "btnLogout"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnLogout_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
            Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
            Me.btnLogout_DropShadowExtender = ctrl
            CType(ctrl, Control).TemplateControl = Me
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "btnLogout_DropShadowExtender"
            CType(ctrl, AjaxControlToolkit.ExtenderControlBase).Enabled = True
            CType(ctrl, ExtenderControl).TargetControlID = "btnLogout"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblTitle() As Label
            Dim ctrl As New Label()
            Me.lblTitle = ctrl
            ' This builder does not assign TemplateControl, and neither do the builders for Panel2
            ' and the children of Panel1 and Panel3. Left unset, the property falls back to the
            ' parent control's value once the control is in the tree.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblTitle"
            ' The black, bold inline style renders as a style attribute on the span, next to the
            ' font-family produced by Font.Names.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "color: #000000; font-weight: 700")
            ' The title is fixed text here. Any per-order title has to be set from code.
            ctrl.Text = "Work Order 12345 - Acme Company"
            ctrl.Font.Names = New String() {"Verdana"}
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltdSigMsg() As HtmlTableCell
            ' Passing "td" makes the cell render as a table cell. Its text is a LiteralControl
            ' child, so server code can change the message through tdSigMsg.
            Dim ctrl As New HtmlTableCell("td")
            Me.tdSigMsg = ctrl
            ' HtmlTableCell writes attributes straight onto the td, so the style122 class appears
            ' on the cell as written.
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "style122")
            ctrl.ID = "tdSigMsg"
            Dim parser As IParserAccessor = ctrl
            ' The line breaks and spaces around the message are kept in the literal, and HTML
            ' collapses them to single spaces around the text.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                               I accept the work as performed" & vbCrLf & "                    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' This message holder is a TextBox because the script writes and clears it through .value,
        ''' which a span-rendering Label does not have. Enabled False renders it disabled so the
        ''' user cannot type into it. A disabled input is also not posted back with the form.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControllblSigReq() As TextBox
            Dim ctrl As New TextBox()
            Me.lblSigReq = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblSigReq"
            ' Red text on a DarkGray fill with no border makes this input read as a message, not
            ' as a field.
            ctrl.ForeColor = Color.Red
            ctrl.Text = "Signature required"
            ctrl.BackColor = Color.DarkGray
            ctrl.BorderStyle = BorderStyle.None
            ctrl.Font.Bold = True
            ctrl.Font.Names = New String() {"Verdana"}
            ctrl.Font.Size = FontUnit.Large
            ctrl.Enabled = False
            ' At 24 pixels the box is a single-line input, sized for the one short message the
            ' script writes into it.
            ctrl.Height = New Unit(24.0R, UnitType.Pixel)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlPanel2() As Panel
            Dim ctrl As New Panel()
            ' Panel2 sets no CssClass or size. Its layout comes from the style120 table and
            ' style121 cell classes in its literal markup.
            Me.Panel2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Panel2"
            Dim parser As IParserAccessor = ctrl
            ' Panel2 has no render delegate. Its literal markup and controls render in exactly the
            ' order they are added here.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <table class=""style120"">" & vbCrLf &
                "                <tr>" & vbCrLf &
                "                    <td class=""style121"" colspan=""2"">" & vbCrLf &
                "                            "))
            ' lblTitle sits in a cell that spans both columns. The row below pairs tdSigMsg with
            ' the "Signature required" box.
            parser.AddParsedSubObject(Me.__BuildControllblTitle())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <br />" & vbCrLf &
                "                    </td>" & vbCrLf &
                "                </tr>" & vbCrLf &
                "                <tr>" & vbCrLf &
                "                    "))
            parser.AddParsedSubObject(Me.__BuildControltdSigMsg())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <td>" & vbCrLf &
                "                                "))
            parser.AddParsedSubObject(Me.__BuildControllblSigReq())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf &
                "                        </tr>" & vbCrLf &
                "                    </table>" & vbCrLf &
                "                         "))
            ' __BuildControlPanel1 takes the returned Panel2 as its first child, at index 0 in
            ' __RenderPanel1.
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtSigData() As TextBox
            Dim ctrl As New TextBox()
            ' txtSigData is child 1 of Panel1. The signature script writes into it through its
            ' ClientID, and ValidateSig checks it for emptiness.
            Me.txtSigData = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtSigData"
            ' ValidateRequest is not a TextBox property, so it is written out as a plain HTML
            ' attribute on the input element.
            CType(ctrl, IAttributeAccessor).SetAttribute("ValidateRequest", "Disabled")
            ctrl.Height = New Unit(22.0R, UnitType.Pixel)
            ctrl.Width = New Unit(116.0R, UnitType.Pixel)
            ' ApplyStyleSheetSkin has already run on the line above, and EnableTheming True keeps
            ' theming on for this box.
            ctrl.EnableTheming = True
            ' With view state off, the text still arrives from the posted form on each postback.
            ' The signature data is simply not copied into the page's view state as well.
            ctrl.EnableViewState = False
            ' The "sig" group is shared by txtSigData, txtSigImgData, txtDeviceType, TextBox2 and
            ' TextBox3, which are built alike.
            ctrl.ValidationGroup = "sig"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtSigImgData() As TextBox
            Dim ctrl As New TextBox()
            ' txtSigImgData is child 2 of Panel1. In the rendered script its ClientID is written
            ' after txtSigData's, inside the branch that fills txtSigData.
            Me.txtSigImgData = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtSigImgData"
            CType(ctrl, IAttributeAccessor).SetAttribute("ValidateRequest", "Disabled")
            ctrl.Height = New Unit(22.0R, UnitType.Pixel)
            ctrl.Width = New Unit(116.0R, UnitType.Pixel)
            ctrl.EnableTheming = True
            ctrl.EnableViewState = False
            ctrl.ValidationGroup = "sig"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtDeviceType() As TextBox
            Dim ctrl As New TextBox()
            ' txtDeviceType is child 3 of Panel1. ValidateSig fills it with 'tablet' or 'phone',
            ' and since the box stays enabled that value is posted back.
            Me.txtDeviceType = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtDeviceType"
            CType(ctrl, IAttributeAccessor).SetAttribute("ValidateRequest", "Disabled")
            ctrl.Height = New Unit(22.0R, UnitType.Pixel)
            ctrl.Width = New Unit(116.0R, UnitType.Pixel)
            ctrl.EnableTheming = True
            ctrl.EnableViewState = False
            ctrl.ValidationGroup = "sig"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtTypedName() As TextBox
            Dim ctrl As New TextBox()
            Me.txtTypedName = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtTypedName"
            ' At 247 by 30 pixels with an XLarge font, txtTypedName is the one visible input in
            ' the signature popup.
            ctrl.Width = New Unit(247.0R, UnitType.Pixel)
            ctrl.Height = New Unit(30.0R, UnitType.Pixel)
            ' CausesValidation on a TextBox takes effect only when the box posts back by itself.
            ' AutoPostBack is not set here, so the empty-name check is done by ValidateSig in the
            ' browser.
            ctrl.CausesValidation = True
            ctrl.Font.Size = FontUnit.XLarge
            ctrl.ValidationGroup = "Sig"
            Return ctrl
        End Function

        ''' <summary>
        ''' This follows the same message-box pattern as lblSigReq. MultiLine renders a textarea,
        ''' which also accepts .value.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControllblNameReq() As TextBox
            Dim ctrl As New TextBox()
            ' lblNameReq is child 5 of Panel1 and is rendered in the cell right after
            ' txtTypedName.
            Me.lblNameReq = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblNameReq"
            ctrl.ForeColor = Color.Red
            ctrl.Text = "Name required"
            ctrl.BorderStyle = BorderStyle.None
            ctrl.Font.Bold = True
            ctrl.Font.Names = New String() {"Verdana"}
            ctrl.Font.Size = FontUnit.Large
            ' The 117-pixel width is narrower than the message at this size. MultiLine, set below,
            ' lets the text wrap inside that width.
            ctrl.Width = New Unit(117.0R, UnitType.Pixel)
            ctrl.BackColor = Color.White
            ctrl.Enabled = False
            ctrl.TextMode = TextBoxMode.MultiLine
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonSign() As Button
            Dim ctrl As New Button()
            ' ButtonSign is child 6 of Panel1, and its two extenders follow at 7 and 8.
            Me.ButtonSign = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonSign"
            ctrl.BackColor = Color.FromArgb(213, 240, 244)
            ctrl.Font.Names = New String() {"Arial"}
            ctrl.Font.Size = FontUnit.Large
            ctrl.Height = New Unit(44.0R, UnitType.Pixel)
            ctrl.Width = New Unit(235.0R, UnitType.Pixel)
            ctrl.Text = "Accept signature"
            ' ExtractSignature runs before ValidateSig, which decides from txtSigData whether the
            ' postback goes ahead. Swapping the two would test the field before the extraction
            ' step runs.
            ctrl.OnClientClick = "ExtractSignature(); return ValidateSig();"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonSign_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
            Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
            Me.ButtonSign_RoundedCornersExtender = ctrl
            ' The extenders inside Panel1 leave TemplateControl unassigned, like the other
            ' children of Panel1.
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "ButtonSign_RoundedCornersExtender"
            CType(ctrl, AjaxControlToolkit.ExtenderControlBase).Enabled = True
            CType(ctrl, ExtenderControl).TargetControlID = "ButtonSign"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonSign_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
            Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
            Me.ButtonSign_DropShadowExtender = ctrl
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "ButtonSign_DropShadowExtender"
            CType(ctrl, AjaxControlToolkit.ExtenderControlBase).Enabled = True
            CType(ctrl, ExtenderControl).TargetControlID = "ButtonSign"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonClear() As Button
            Dim ctrl As New Button()
            ' ButtonClear is child 9 of Panel1, and its extenders follow at 10 and 11.
            Me.ButtonClear = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonClear"
            ctrl.BackColor = Color.FromArgb(213, 240, 244)
            ' Because its OnClientClick returns false, this button does not submit, so the
            ' CausesValidation setting comes into play only if that script changes.
            ctrl.CausesValidation = False
            ctrl.Font.Names = New String() {"Arial"}
            ctrl.Font.Size = FontUnit.Large
            ctrl.Height = New Unit(44.0R, UnitType.Pixel)
            ' Returning false keeps Clear entirely in the browser, with no postback and no server
            ' event.
            ctrl.OnClientClick = "ClearSignature(); return false;"
            ctrl.Text = "Clear"
            ctrl.Width = New Unit(125.0R, UnitType.Pixel)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonClear_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
            Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
            Me.ButtonClear_RoundedCornersExtender = ctrl
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "ButtonClear_RoundedCornersExtender"
            CType(ctrl, AjaxControlToolkit.ExtenderControlBase).Enabled = True
            CType(ctrl, ExtenderControl).TargetControlID = "ButtonClear"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonClear_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
            Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
            Me.ButtonClear_DropShadowExtender = ctrl
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "ButtonClear_DropShadowExtender"
            CType(ctrl, AjaxControlToolkit.ExtenderControlBase).Enabled = True
            CType(ctrl, ExtenderControl).TargetControlID = "ButtonClear"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonCancel() As Button
            Dim ctrl As New Button()
            ' ButtonCancel is child 12 of Panel1, and its extenders follow at 13 and 14.
            Me.ButtonCancel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonCancel"
            ctrl.BackColor = Color.FromArgb(213, 240, 244)
            ctrl.CausesValidation = False
            ctrl.Font.Names = New String() {"Arial"}
            ctrl.Font.Size = FontUnit.Large
            ctrl.Height = New Unit(44.0R, UnitType.Pixel)
            ' Returning true lets Cancel post back after ClearSigTextFld runs. CausesValidation
            ' False keeps page validators from blocking that postback.
            ctrl.OnClientClick = "ClearSigTextFld(); return true;"
            ctrl.Text = "Cancel"
            ctrl.Width = New Unit(126.0R, UnitType.Pixel)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonCancel_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
            Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
            Me.ButtonCancel_RoundedCornersExtender = ctrl
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "ButtonCancel_RoundedCornersExtender"
            CType(ctrl, AjaxControlToolkit.ExtenderControlBase).Enabled = True
            CType(ctrl, ExtenderControl).TargetControlID = "ButtonCancel"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonCancel_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
            Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
            Me.ButtonCancel_DropShadowExtender = ctrl
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "ButtonCancel_DropShadowExtender"
            CType(ctrl, AjaxControlToolkit.ExtenderControlBase).Enabled = True
            CType(ctrl, ExtenderControl).TargetControlID = "ButtonCancel"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonDummy() As Button
            Dim ctrl As New Button()
            ' ButtonDummy is child 15, the last child of Panel1. Its text, width and fill match
            ' ButtonCancel, but the inline style keeps it from being seen.
            Me.ButtonDummy = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonDummy"
            ctrl.BackColor = Color.FromArgb(213, 240, 244)
            ctrl.CausesValidation = False
            ctrl.Font.Names = New String() {"Times New Roman"}
            ctrl.Font.Size = FontUnit.Large
            ' display:none hides the button but still renders it, so the ModalPopupExtenders can
            ' find it by ID. Setting Visible to False instead would drop it from the HTML
            ' entirely.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display:none;visible:false;")
            ctrl.Height = New Unit(44.0R, UnitType.Pixel)
            ctrl.Text = "Cancel"
            ctrl.Width = New Unit(126.0R, UnitType.Pixel)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlPanel1() As Panel
            Dim ctrl As New Panel()
            ' Panel1 is the signature popup that ModalPopupExtender1 shows. Its children are built
            ' below, and __RenderPanel1 renders them.
            Me.Panel1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Panel1"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display:inherit;")
            ' modalPopup is the popup's CSS class. The 90 percent width that follows is set on top
            ' of it.
            ctrl.CssClass = "modalPopup"
            ' The width is 90 percent of the containing block, so the popup scales with the device
            ' screen.
            ctrl.Width = New Unit(90.0R, UnitType.Percentage)
            ctrl.HorizontalAlign = HorizontalAlign.Center
            ' VerticalAlign is not a Panel property, so it is written out as a plain HTML
            ' attribute.
            CType(ctrl, IAttributeAccessor).SetAttribute("VerticalAlign", "Center")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(Me.__BuildControlPanel2())
            parser.AddParsedSubObject(Me.__BuildControltxtSigData())
            parser.AddParsedSubObject(Me.__BuildControltxtSigImgData())
            parser.AddParsedSubObject(Me.__BuildControltxtDeviceType())
            parser.AddParsedSubObject(Me.__BuildControltxtTypedName())
            parser.AddParsedSubObject(Me.__BuildControllblNameReq())
            parser.AddParsedSubObject(Me.__BuildControlButtonSign())
            parser.AddParsedSubObject(Me.__BuildControlButtonSign_RoundedCornersExtender())
            parser.AddParsedSubObject(Me.__BuildControlButtonSign_DropShadowExtender())
            parser.AddParsedSubObject(Me.__BuildControlButtonClear())
            parser.AddParsedSubObject(Me.__BuildControlButtonClear_RoundedCornersExtender())
            parser.AddParsedSubObject(Me.__BuildControlButtonClear_DropShadowExtender())
            parser.AddParsedSubObject(Me.__BuildControlButtonCancel())
            parser.AddParsedSubObject(Me.__BuildControlButtonCancel_RoundedCornersExtender())
            parser.AddParsedSubObject(Me.__BuildControlButtonCancel_DropShadowExtender())
            parser.AddParsedSubObject(Me.__BuildControlButtonDummy())
            ' From here on, Panel1's output is produced by __RenderPanel1 rather than by the
            ' default child rendering.
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__RenderPanel1))
            Return ctrl
        End Function

        ''' <summary>
        ''' Because Panel1 has a render delegate, this method replaces the panel's normal child
        ''' rendering. A child is written only where Controls(i) is called here, and all the markup
        ''' around it comes from string writes and resource slices. Controls(0) through Controls(15)
        ''' follow the order of the AddParsedSubObject calls in __BuildControlPanel1. Adding,
        ''' removing or reordering a child there shifts every index here and puts controls in the
        ''' wrong cells. A new child that is never rendered here does not appear at all.
        ''' </summary>
        Private Sub __RenderPanel1(__w As HtmlTextWriter, parameterContainer As Control)
            ' These div ids are written as literal text, so they reach the browser as written,
            ' with no naming-container prefix like the one on server control IDs.
            __w.Write("  " & vbCrLf &
                "             <!--       CssClass=""modalPopup""  Width=""613px"" >  -->" & vbCrLf &
                "            " & vbCrLf &
                "             &nbsp;<div id=""content"">" & vbCrLf &
                vbTab & "<div id=""signatureparent"">" & vbCrLf &
                vbTab & vbTab & "<div class=""style119"">" & vbCrLf &
                vbTab & vbTab)
            ' Index 0 is Panel2, the header row that also serves as ModalPopupExtender1's drag
            ' handle.
            parameterContainer.Controls(0).RenderControl(__w)
            ' The slice from 17158 to 17495 ends at 17158 + 338 = 17496, where the next slice
            ' begins. The controls at indexes 1 to 3 and short whitespace writes fall between the
            ' two.
            Me.WriteUTF8ResourceString(__w, 17158, 338, True)
            ' Index 1 is txtSigData. txtSigImgData and txtDeviceType follow at 2 and 3, separated
            ' only by whitespace.
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write(vbCrLf & "        ")
            parameterContainer.Controls(2).RenderControl(__w)
            __w.Write(vbCrLf & "    " & vbCrLf & "        ")
            parameterContainer.Controls(3).RenderControl(__w)
            ' 17496 + 403 = 17899, the offset where the script slice written after ButtonDummy
            ' begins. Everything between those two slices comes from the fixed writes and the
            ' controls at indexes 4 to 15.
            Me.WriteUTF8ResourceString(__w, 17496, 403, True)
            ' txtTypedName, at index 4, is rendered in one cell and lblNameReq, at index 5, in the
            ' cell after it, so the name message appears beside the box.
            parameterContainer.Controls(4).RenderControl(__w)
            ' This closes the typed-name cell and opens a style115 cell, which holds the name
            ' message box.
            __w.Write(vbCrLf & "                        </td>" & vbCrLf &
                "            <td class=""style115"">" & vbCrLf &
                "                ")
            parameterContainer.Controls(5).RenderControl(__w)
            ' This closes the name table and opens a centered table whose single style116 cell
            ' holds all three buttons and their extenders.
            __w.Write(vbCrLf & "                        </td>" & vbCrLf &
                "        </tr>" & vbCrLf &
                "        </table>" & vbCrLf &
                "    <table cellpadding="".5"" cellspacing="".5"" class=""style101"" " & vbCrLf &
                "        style="""" align=""center"">" & vbCrLf &
                "        <tr>" & vbCrLf &
                "            <td class=""style116"">" & vbCrLf &
                "         ")
            ' Index 6 is ButtonSign, with its two extenders at 7 and 8. ButtonClear follows at 9
            ' to 11 and ButtonCancel at 12 to 14.
            parameterContainer.Controls(6).RenderControl(__w)
            __w.Write(vbCrLf & "             " & vbCrLf & "                ")
            parameterContainer.Controls(7).RenderControl(__w)
            __w.Write(vbCrLf & "                ")
            parameterContainer.Controls(8).RenderControl(__w)
            ' Two non-breaking spaces separate ButtonSign's group from ButtonClear. ButtonClear
            ' and ButtonCancel are separated only by whitespace.
            __w.Write(vbCrLf & "             " & vbCrLf & "                &nbsp;&nbsp;" & vbCrLf & "                ")
            parameterContainer.Controls(9).RenderControl(__w)
            __w.Write(vbCrLf & "                ")
            parameterContainer.Controls(10).RenderControl(__w)
            __w.Write(vbCrLf & "                ")
            parameterContainer.Controls(11).RenderControl(__w)
            __w.Write(vbCrLf & "                ")
            parameterContainer.Controls(12).RenderControl(__w)
            __w.Write(vbCrLf & "             " & vbCrLf & "                ")
            parameterContainer.Controls(13).RenderControl(__w)
            __w.Write(vbCrLf & "                ")
            parameterContainer.Controls(14).RenderControl(__w)
            ' The button table and its enclosing div are closed here, and a scrollgrabber div is
            ' opened to hold ButtonDummy and the script after it.
            __w.Write(vbCrLf & "             " & vbCrLf &
                "            </td>" & vbCrLf &
                "        </tr>" & vbCrLf &
                "        </table>" & vbCrLf &
                "    </div>" & vbCrLf &
                "    <div id=""scrollgrabber"">" & vbCrLf &
                "        ")
            ' Index 15 is ButtonDummy. The signature script is written right after it and stays
            ' inside Panel1, so the script is present whenever the popup markup is.
            parameterContainer.Controls(15).RenderControl(__w)
            ' This 7167-character slice is the largest in the class. The text written after the
            ' ClientID begins with "').value", which closes a quoted lookup opened at the end of
            ' this slice.
            Me.WriteUTF8ResourceString(__w, 17899, 7167, True)
            ' Each control's ClientID is inserted into the script at render time. Inside a master
            ' page content area the browser IDs carry container prefixes, so a literal
            ' "txtSigData" would not be found by getElementById. Renaming a control's ID updates
            ' these writes, but the control must still exist when the page renders.
            __w.Write(Me.txtSigData.ClientID)
            ' The branch that ends here blanks txtSigData, and the else branch below writes into
            ' it. So txtSigData is empty exactly when the test held in the preceding slice takes
            ' the first branch.
            __w.Write("').value = ''" & vbCrLf &
                "        }else {" & vbCrLf &
                "            //alert (""has stroke"")" & vbCrLf &
                "            //frmWOSummary.txtSigData.value = sigstring" & vbCrLf &
                "            document.getElementById('")
            ' In the else branch, txtSigData's ClientID opens a statement that the 380-character
            ' slice completes.
            __w.Write(Me.txtSigData.ClientID)
            ' 25066 + 380 = 25446, where the next slice starts, so the branch text continues
            ' without a gap around the txtSigImgData ID.
            Me.WriteUTF8ResourceString(__w, 25066, 380, True)
            ' txtSigImgData is filled in the same else branch as txtSigData, so a blanked
            ' signature also leaves this box without a new value from this branch.
            __w.Write(Me.txtSigImgData.ClientID)
            ' 25446 + 561 = 26007. This slice closes the extraction code, and the lblSigReq lookup
            ' written next begins the validation steps.
            Me.WriteUTF8ResourceString(__w, 25446, 561, True)
            __w.Write(Me.lblSigReq.ClientID)
            ' Both message boxes are blanked before the checks run, so a message from an earlier
            ' attempt does not stay up after the user supplies the missing value.
            __w.Write("').value = ''" & vbCrLf & "        document.getElementById('")
            __w.Write(Me.lblNameReq.ClientID)
            __w.Write("').value = ''" & vbCrLf & vbCrLf & "        if (document.getElementById('")
            ' This first check only sets the message. The script does not return here, so the
            ' typed-name check below still runs.
            __w.Write(Me.txtSigData.ClientID)
            __w.Write("').value == '') {" & vbCrLf &
                "            //alert(""Signature is required"")" & vbCrLf &
                "            //set up error msg" & vbCrLf &
                "            document.getElementById('")
            __w.Write(Me.lblSigReq.ClientID)
            ' Both checks run before any return. If the signature and the typed name are both
            ' empty, both message boxes are filled in the same click.
            __w.Write("').value = 'Signature required'" & vbCrLf &
                "        };" & vbCrLf &
                "        if (document.getElementById('")
            ' The typed-name check works like the signature check but writes to lblNameReq. An
            ' empty name alone does not produce a false return in this part of the script.
            __w.Write(Me.txtTypedName.ClientID)
            __w.Write("').value == '') {" & vbCrLf &
                "            //alert(""Typed Name is required"")" & vbCrLf &
                "            //set up error msg" & vbCrLf &
                "            document.getElementById('")
            __w.Write(Me.lblNameReq.ClientID)
            __w.Write("').value = 'Name required'" & vbCrLf &
                "        };" & vbCrLf & vbCrLf &
                "        if (document.getElementById('")
            ' Only an empty txtSigData makes this script return false. ButtonSign's OnClientClick
            ' returns that result, so an empty signature stops the postback.
            __w.Write(Me.txtSigData.ClientID)
            __w.Write("').value == '') {" & vbCrLf &
                "            return false" & vbCrLf &
                "        }else {" & vbCrLf &
                "            if (document.getElementById('")
            ' With a signature present, the else branch opens a test on txtTypedName, and the
            ' 277-character slice completes it.
            __w.Write(Me.txtTypedName.ClientID)
            ' 26007 + 277 = 26284, the offset where __RenderPanel3's first slice begins.
            Me.WriteUTF8ResourceString(__w, 26007, 277, True)
            ' Under the typed-name test, txtDeviceType is set to 'tablet' first. The two screen
            ' checks written after it run later and overwrite it with 'phone' when either screen
            ' dimension is under 500 pixels. For example, an 800 by 480 screen gives 'phone' and a
            ' 1024 by 768 screen stays 'tablet'.
            __w.Write(Me.txtDeviceType.ClientID)
            __w.Write("').value = 'tablet'" & vbCrLf & vbCrLf &
                "        //alert(screen.height);" & vbCrLf &
                "        //alert(screen.width);" & vbCrLf &
                "        if (screen.height < 500) {" & vbCrLf &
                "            document.getElementById('")
            __w.Write(Me.txtDeviceType.ClientID)
            __w.Write("').value = 'phone';" & vbCrLf &
                "        }" & vbCrLf &
                "        if (screen.width < 500) {" & vbCrLf &
                "            document.getElementById('")
            __w.Write(Me.txtDeviceType.ClientID)
            ' The closing script tag ends Panel1's rendered output. The whitespace after it
            ' separates Panel1 from the literal that follows in the content area.
            __w.Write("').value = 'phone';" & vbCrLf &
                "        }" & vbCrLf &
                "          " & vbCrLf &
                "    }" & vbCrLf &
                "</script>" & vbCrLf & vbCrLf & vbCrLf &
                "        ")
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtEmailAddr() As TextBox
            Dim ctrl As New TextBox()
            ' txtEmailAddr is child 0 of Panel3. At 439 pixels it is the widest TextBox built in
            ' this class.
            Me.txtEmailAddr = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtEmailAddr"
            ' As with txtTypedName, AutoPostBack is not set, so the address is checked by
            ' ValidateEmail in the browser.
            ctrl.CausesValidation = True
            ctrl.Font.Size = FontUnit.XLarge
            ctrl.Height = New Unit(30.0R, UnitType.Pixel)
            ctrl.Width = New Unit(439.0R, UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' This is the message box for the e-mail popup. ValidateEmail sets and clears it through
        ''' .value, and its emptiness is what decides the return value.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControllblEmailReq() As TextBox
            Dim ctrl As New TextBox()
            Me.lblEmailReq = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblEmailReq"
            ctrl.BackColor = Color.White
            ctrl.BorderStyle = BorderStyle.None
            ctrl.Enabled = False
            ctrl.Font.Bold = True
            ctrl.Font.Names = New String() {"Verdana"}
            ctrl.Font.Size = FontUnit.Large
            ctrl.ForeColor = Color.Red
            ' Unless server code changes it, this message shows when the e-mail popup first
            ' renders. ValidateEmail replaces it only when it runs.
            ctrl.Text = "Valid email required"
            ctrl.Width = New Unit(258.0R, UnitType.Pixel)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlTextBox2() As TextBox
            Dim ctrl As New TextBox()
            Me.TextBox2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ' TextBox2 and TextBox3 are built like txtSigData and are rendered as children 2 and 3
            ' of Panel3. Their ClientIDs are not written into the script in __RenderPanel3.
            ctrl.ID = "TextBox2"
            CType(ctrl, IAttributeAccessor).SetAttribute("ValidateRequest", "Disabled")
            ctrl.Height = New Unit(22.0R, UnitType.Pixel)
            ctrl.Width = New Unit(116.0R, UnitType.Pixel)
            ctrl.EnableTheming = True
            ctrl.EnableViewState = False
            ctrl.ValidationGroup = "sig"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlTextBox3() As TextBox
            Dim ctrl As New TextBox()
            Me.TextBox3 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "TextBox3"
            CType(ctrl, IAttributeAccessor).SetAttribute("ValidateRequest", "Disabled")
            ctrl.Height = New Unit(22.0R, UnitType.Pixel)
            ctrl.Width = New Unit(116.0R, UnitType.Pixel)
            ctrl.EnableTheming = True
            ctrl.EnableViewState = False
            ctrl.ValidationGroup = "sig"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonEmail() As Button
            Dim ctrl As New Button()
            ' ButtonEmail is child 4 of Panel3, and its two extenders follow at 5 and 6.
            Me.ButtonEmail = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonEmail"
            ctrl.BackColor = Color.FromArgb(213, 240, 244)
            ctrl.Font.Names = New String() {"Arial"}
            ctrl.Font.Size = FontUnit.Large
            ctrl.Height = New Unit(44.0R, UnitType.Pixel)
            ctrl.Width = New Unit(140.0R, UnitType.Pixel)
            ctrl.Text = "Send email"
            ' Send email posts back only when ValidateEmail returns true.
            ctrl.OnClientClick = "return ValidateEmail();"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonEmail_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
            Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
            Me.ButtonEmail_RoundedCornersExtender = ctrl
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "ButtonEmail_RoundedCornersExtender"
            CType(ctrl, AjaxControlToolkit.ExtenderControlBase).Enabled = True
            CType(ctrl, ExtenderControl).TargetControlID = "ButtonEmail"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonEmail_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
            Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
            Me.ButtonEmail_DropShadowExtender = ctrl
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "ButtonEmail_DropShadowExtender"
            CType(ctrl, AjaxControlToolkit.ExtenderControlBase).Enabled = True
            CType(ctrl, ExtenderControl).TargetControlID = "ButtonEmail"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonCancelEmail() As Button
            Dim ctrl As New Button()
            Me.ButtonCancelEmail = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonCancelEmail"
            ctrl.BackColor = Color.FromArgb(213, 240, 244)
            ' ButtonCancelEmail is child 7 of Panel3, and its extenders follow at 8 and 9.
            ctrl.CausesValidation = False
            ctrl.Font.Names = New String() {"Arial"}
            ctrl.Font.Size = FontUnit.Large
            ctrl.Height = New Unit(44.0R, UnitType.Pixel)
            ' This works like the signature Cancel: ClearSigTextFld runs, then the button posts
            ' back without page validation.
            ctrl.OnClientClick = "ClearSigTextFld(); return true;"
            ctrl.Text = "Cancel"
            ctrl.Width = New Unit(140.0R, UnitType.Pixel)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonCancelEmail_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
            Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
            Me.ButtonCancelEmail_RoundedCornersExtender = ctrl
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "ButtonCancelEmail_RoundedCornersExtender"
            CType(ctrl, AjaxControlToolkit.ExtenderControlBase).Enabled = True
            CType(ctrl, ExtenderControl).TargetControlID = "ButtonCancelEmail"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonCancelEmail_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
            Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
            Me.ButtonCancelEmail_DropShadowExtender = ctrl
            CType(ctrl, Control).ApplyStyleSheetSkin(Me)
            CType(ctrl, Control).ID = "ButtonCancelEmail_DropShadowExtender"
            CType(ctrl, AjaxControlToolkit.ExtenderControlBase).Enabled = True
            CType(ctrl, ExtenderControl).TargetControlID = "ButtonCancelEmail"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlPanel3() As Panel
            Dim ctrl As New Panel()
            ' Panel3 is the e-mail popup that ModalPopupExtender2 shows. Its layout follows
            ' Panel1: modalPopup class, 90 percent width and centered content.
            Me.Panel3 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Panel3"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display:inherit;")
            ctrl.CssClass = "modalPopup"
            ctrl.Width = New Unit(90.0R, UnitType.Percentage)
            ctrl.HorizontalAlign = HorizontalAlign.Center
            CType(ctrl, IAttributeAccessor).SetAttribute("VerticalAlign", "Center")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(Me.__BuildControltxtEmailAddr())
            parser.AddParsedSubObject(Me.__BuildControllblEmailReq())
            parser.AddParsedSubObject(Me.__BuildControlTextBox2())
            parser.AddParsedSubObject(Me.__BuildControlTextBox3())
            parser.AddParsedSubObject(Me.__BuildControlButtonEmail())
            parser.AddParsedSubObject(Me.__BuildControlButtonEmail_RoundedCornersExtender())
            parser.AddParsedSubObject(Me.__BuildControlButtonEmail_DropShadowExtender())
            parser.AddParsedSubObject(Me.__BuildControlButtonCancelEmail())
            parser.AddParsedSubObject(Me.__BuildControlButtonCancelEmail_RoundedCornersExtender())
            parser.AddParsedSubObject(Me.__BuildControlButtonCancelEmail_DropShadowExtender())
            ' Panel3's output comes from __RenderPanel3, including the ValidateEmail script
            ' written after its last control.
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__RenderPanel3))
            Return ctrl
        End Function

        ''' <summary>
        ''' The same render-delegate rule applies to Panel3. Indexes 0 to 9 follow the order in
        ''' __BuildControlPanel3: 0 txtEmailAddr, 1 lblEmailReq, 2 TextBox2, 3 TextBox3, 4
        ''' ButtonEmail, 5 and 6 its extenders, 7 ButtonCancelEmail, 8 and 9 its extenders. A change
        ''' to that list must be matched index for index here.
        ''' </summary>
        Private Sub __RenderPanel3(__w As HtmlTextWriter, parameterContainer As Control)
            ' The first Panel3 slice starts at 26284, where the Panel1 script slices ended. 26284
            ' + 891 = 27175 is the next offset.
            Me.WriteUTF8ResourceString(__w, 26284, 891, True)
            parameterContainer.Controls(0).RenderControl(__w)
            ' 27175 + 340 = 27515, which is the start of the slice after lblEmailReq.
            Me.WriteUTF8ResourceString(__w, 27175, 340, True)
            parameterContainer.Controls(1).RenderControl(__w)
            ' 27515 + 382 = 27897, where the slice after TextBox3 begins.
            Me.WriteUTF8ResourceString(__w, 27515, 382, True)
            parameterContainer.Controls(2).RenderControl(__w)
            __w.Write(vbCrLf & "    " & vbCrLf & "        ")
            parameterContainer.Controls(3).RenderControl(__w)
            ' 27897 + 287 = 28184, the offset of the script slice written after the last extender.
            Me.WriteUTF8ResourceString(__w, 27897, 287, True)
            parameterContainer.Controls(4).RenderControl(__w)
            __w.Write(vbCrLf & "                    " & vbCrLf & "             " & vbCrLf & "                ")
            parameterContainer.Controls(5).RenderControl(__w)
            __w.Write(vbCrLf & "                ")
            parameterContainer.Controls(6).RenderControl(__w)
            ' A single non-breaking space separates the Send email group from ButtonCancelEmail,
            ' against two in the signature popup.
            __w.Write(vbCrLf & "                    " & vbCrLf & "             " & vbCrLf & "                &nbsp;")
            parameterContainer.Controls(7).RenderControl(__w)
            __w.Write(vbCrLf & "             " & vbCrLf & "                ")
            parameterContainer.Controls(8).RenderControl(__w)
            __w.Write(vbCrLf & "                ")
            parameterContainer.Controls(9).RenderControl(__w)
            ' The text after the ClientID closes a lookup with ').value and then trims strEmail.
            ' This slice therefore ends partway through the statement that reads the address box,
            ' and its length must keep ending at that point.
            Me.WriteUTF8ResourceString(__w, 28184, 737, True)
            ' The address is trimmed before the pattern test, so spaces typed or pasted around it
            ' do not fail the check. The pattern carries the i flag, so letter case does not
            ' matter.
            __w.Write(Me.txtEmailAddr.ClientID)
            __w.Write("').value" & vbCrLf &
                "        strEmail = strEmail.trim()  // for possible leading/trailing spaces" & vbCrLf &
                "               " & vbCrLf &
                "        document.getElementById('")
            ' The message box is blanked before the pattern test, so a message left from an
            ' earlier click does not affect this click's result.
            __w.Write(Me.lblEmailReq.ClientID)
            ' The next two ClientID writes land inside JavaScript // comments. They change only
            ' the comment text and have no effect on the check.
            __w.Write("').value = ''" & vbCrLf & vbCrLf & "        //if (document.getElementById('")
            __w.Write(Me.txtEmailAddr.ClientID)
            __w.Write("').value > '') {" & vbCrLf & "        //if (regExp.test(document.getElementById('")
            __w.Write(Me.txtEmailAddr.ClientID)
            __w.Write("').value)) {" & vbCrLf &
                "        if (regExp.test(strEmail)) {" & vbCrLf &
                "            document.getElementById('")
            ' A passing test sets the box to empty again. It was already blanked above, so the box
            ' stays empty and the final check returns true.
            __w.Write(Me.lblEmailReq.ClientID)
            __w.Write("').value = ''" & vbCrLf &
                "        } else {" & vbCrLf &
                "            document.getElementById('")
            ' A failing test writes the message back. For example, an address made only of spaces
            ' is trimmed to an empty string before the test.
            __w.Write(Me.lblEmailReq.ClientID)
            __w.Write("').value = 'Valid email required'" & vbCrLf &
                "        };" & vbCrLf & vbCrLf &
                "        if (document.getElementById('")
            ' The script returns true, letting ButtonEmail post back, only when a passing pattern
            ' test has left the message box empty. A failing test leaves "Valid email required" in
            ' place and returns false.
            __w.Write(Me.lblEmailReq.ClientID)
            ' The closing script tag ends Panel3's output. Nothing else in the class writes into
            ' Panel3 after this.
            __w.Write("').value == '') {" & vbCrLf &
                "            return true" & vbCrLf &
                "        } else {" & vbCrLf &
                "            return false" & vbCrLf &
                "        };" & vbCrLf &
                "    } " & vbCrLf &
                "</script>" & vbCrLf & vbCrLf &
                "     " & vbCrLf &
                "    ")
        End Sub

        ''' <summary>
        ''' This builds the main content area in display order. Static HTML goes in as
        ''' LiteralControls between the controls, so a control's place on the page is its place in
        ''' this list. Longer runs of static markup are read from the string resource by offset and
        ''' length.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlContent2(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            ' The header label comes first in the content area, followed by a line break and the
            ' details table.
            parser.AddParsedSubObject(Me.__BuildControllblDetailsHdr())
            ' The details table has four columns: a style20 caption, a style3 value, a style21
            ' caption and a style5 value. Its three rows pair six captions with the labels that
            ' follow.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<br />" & vbCrLf &
                "    <table cellpadding=""4"" cellspacing=""3"" class=""style1"" " & vbCrLf &
                "        style=""border-style: none;"">" & vbCrLf &
                "        <tr>" & vbCrLf &
                "            <td class=""style20"">" & vbCrLf &
                "                Customer</td>" & vbCrLf &
                "            <td class=""style3"">" & vbCrLf &
                "                &nbsp;"))
            ' lblName follows a non-breaking space in its cell. The other value cells hold only
            ' whitespace before their label.
            parser.AddParsedSubObject(Me.__BuildControllblName())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf &
                "            <td class=""style21"">" & vbCrLf &
                "                Task name</td>" & vbCrLf &
                "            <td class=""style5"">" & vbCrLf &
                "                "))
            parser.AddParsedSubObject(Me.__BuildControllblTaskName())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf &
                "        </tr>" & vbCrLf &
                "        <tr>" & vbCrLf &
                "            <td class=""style20"">" & vbCrLf &
                "                Model / Serial</td>" & vbCrLf &
                "            <td class=""style3"">" & vbCrLf &
                "                "))
            parser.AddParsedSubObject(Me.__BuildControllblModel())
            ' The "&nbsp;/" separator is plain text, so it shows even when the model or serial is
            ' empty.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;/" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblSerial())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf &
                "            <td class=""style21"">" & vbCrLf &
                "                Eqp desc</td>" & vbCrLf &
                "            <td class=""style5"">" & vbCrLf &
                "                "))
            parser.AddParsedSubObject(Me.__BuildControllblEqpDesc())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf &
                "        </tr>" & vbCrLf &
                "        <tr>" & vbCrLf &
                "            <td class=""style20"">" & vbCrLf &
                "                Invoice code</td>" & vbCrLf &
                "            <td class=""style3"">" & vbCrLf &
                "                "))
            parser.AddParsedSubObject(Me.__BuildControllblInvcCode())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf &
                "            <td class=""style21"">" & vbCrLf &
                "                Problem</td>" & vbCrLf &
                "            <td class=""style5"">" & vbCrLf &
                "                "))
            parser.AddParsedSubObject(Me.__BuildControllblProblem())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf &
                "        </tr>" & vbCrLf &
                "        </table>" & vbCrLf &
                "                "))
            ' lblSig comes after the closed details table, so its text renders below the table,
            ' outside any cell.
            parser.AddParsedSubObject(Me.__BuildControllblSig())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            ' The labels from lblCustNo through lblWOLastMaintUser are invisible. None of them is
            ' written to the HTML, but text set on them is still carried across postbacks in view
            ' state.
            parser.AddParsedSubObject(Me.__BuildControllblCustNo())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblEmlServer())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblEmlUser())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblEmlPwd())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblEmlPortNo())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblEmlSSL())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblEmlFrom())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblEmlCC())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            " & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblWOContact1Email())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            " & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblWOEntryUser())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            " & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblWOLastMaintUser())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            " & vbCrLf & "                "))
            ' hfSigLeft is added after the hidden labels, followed by a line break.
            parser.AddParsedSubObject(Me.__BuildControlhfSigLeft())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <br />" & vbCrLf & "                "))
            ' hfForSigPopup is the last control before the two ModalPopupExtenders that target it.
            parser.AddParsedSubObject(Me.__BuildControlhfForSigPopup())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "    "))
            ' Both ModalPopupExtenders are added here, ahead of Panel1 and Panel3, which they find
            ' by ID.
            parser.AddParsedSubObject(Me.__BuildControlModalPopupExtender1())
            parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf))
            parser.AddParsedSubObject(Me.__BuildControlModalPopupExtender2())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            ' ButtonSignPopup and ButtonEmailTicket follow the extenders, each with its two visual
            ' extenders right after it.
            parser.AddParsedSubObject(Me.__BuildControlButtonSignPopup())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "        "))
            parser.AddParsedSubObject(Me.__BuildControlButtonSignPopup_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControlButtonSignPopup_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "        "))
            parser.AddParsedSubObject(Me.__BuildControlButtonEmailTicket())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControlButtonEmailTicket_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControlButtonEmailTicket_DropShadowExtender())
            ' The static markup between ButtonEmailTicket's extender and lblPtsQty comes from this
            ' resource slice. The total amount labels that follow are separated by further slices.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(28921, 575, True))
            ' lblPtsQty follows the 575-character slice that starts at 28921, the offset where the
            ' Panel3 script ended.
            parser.AddParsedSubObject(Me.__BuildControllblPtsQty())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;" & vbCrLf &
                "            </td>" & vbCrLf &
                "            <td class=""style149"">" & vbCrLf &
                "                "))
            parser.AddParsedSubObject(Me.__BuildControllblPtsAmt())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </span>" & vbCrLf &
                "            </td>" & vbCrLf &
                "            <td class=""style150"">" & vbCrLf &
                "            &nbsp;&nbsp;&nbsp; </td>" & vbCrLf &
                "        </tr>" & vbCrLf &
                "        <tr>" & vbCrLf &
                "            <td class=""style161"">" & vbCrLf &
                "                <span class=""style24"">" & vbCrLf &
                "                "))
            ' lblLbrDesc sits inside a span with class style24 that the literal just before it
            ' opens.
            parser.AddParsedSubObject(Me.__BuildControllblLbrDesc())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf &
                "            <td class=""style158"">" & vbCrLf &
                "                "))
            parser.AddParsedSubObject(Me.__BuildControllblLbrQty())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;" & vbCrLf &
                "            </td>" & vbCrLf &
                "            <td class=""style159"">" & vbCrLf &
                "                "))
            parser.AddParsedSubObject(Me.__BuildControllblLbrAmt())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(29496, 290, True))
            parser.AddParsedSubObject(Me.__BuildControllblAddlQty())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;" & vbCrLf &
                "            </td>" & vbCrLf &
                "            <td class=""style26"">" & vbCrLf &
                "                "))
            parser.AddParsedSubObject(Me.__BuildControllblAddlAmt())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </span>" & vbCrLf &
                "            </td>" & vbCrLf &
                "            <td class=""style30"">" & vbCrLf &
                "            &nbsp;&nbsp;&nbsp; </td>" & vbCrLf &
                "                    </tr>" & vbCrLf &
                "        <tr>" & vbCrLf &
                "            <td class=""style132"">" & vbCrLf &
                "                Sales tax ( "))
            ' The tax code goes between the literal parentheses that the surrounding literals
            ' supply.
            parser.AddParsedSubObject(Me.__BuildControllblTaxCode())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                )</td>" & vbCrLf &
                "            <td class=""style29"">" & vbCrLf &
                "                &nbsp;</td>" & vbCrLf &
                "            <td class=""style26"">" & vbCrLf &
                "                "))
            parser.AddParsedSubObject(Me.__BuildControllblTaxAmt())
            ' The three slices from 29786 run on without a gap: 29786 + 343 = 30129, then 30129 +
            ' 314 = 30443, then 30443 + 323 = 30766.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(29786, 343, True))
            parser.AddParsedSubObject(Me.__BuildControllblTotalAmt())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(30129, 314, True))
            parser.AddParsedSubObject(Me.__BuildControllblPmntsRcvd())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(30443, 323, True))
            ' lblBalDue is the last label in the totals table. The literal after it closes the
            ' table and adds a very small line break.
            parser.AddParsedSubObject(Me.__BuildControllblBalDue())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </span>" & vbCrLf &
                "            </td>" & vbCrLf &
                "            <td class=""style30"">" & vbCrLf &
                "            &nbsp;&nbsp;&nbsp; </td>" & vbCrLf &
                "        </tr>" & vbCrLf &
                "        </table>   " & vbCrLf &
                "        " & vbCrLf &
                "        <br style=""font-size: xx-small"" />" & vbCrLf & vbCrLf &
                "    "))
            ' SqlDataSource1 sits in the content area between the totals table and the navigation
            ' buttons, but adds no visible output there.
            parser.AddParsedSubObject(Me.__BuildControlSqlDataSource1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            ' The four navigation buttons are stacked by the line breaks after Details, Labor and
            ' Parts. Each button's two extenders are added right after it.
            parser.AddParsedSubObject(Me.__BuildControlButtonDetails())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlButtonDetails_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControlButtonDetails_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <br />" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlButtonLabor())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlButtonLabor_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControlButtonLabor_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <br />" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlButtonParts())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlButtonParts_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControlButtonParts_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <br />" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlButtonNotes())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControlButtonNotes_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControlButtonNotes_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />" & vbCrLf & "<br />" & vbCrLf & "    &nbsp; &nbsp; "))
            ' btnBack and btnLogout share one row, indented by two non-breaking spaces and
            ' separated by three.
            parser.AddParsedSubObject(Me.__BuildControlbtnBack())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControlbtnBack_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControlbtnBack_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "&nbsp;&nbsp;&nbsp;" & vbCrLf))
            parser.AddParsedSubObject(Me.__BuildControlbtnLogout())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControlbtnLogout_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControlbtnLogout_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />" & vbCrLf & "        " & vbCrLf & "        " & vbCrLf & "        "))
            ' Panel1 and Panel3 are added last, after the navigation buttons. The
            ' ModalPopupExtenders hide them until they are shown.
            parser.AddParsedSubObject(Me.__BuildControlPanel1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbCrLf & "    <br />" & vbCrLf & "    " & vbCrLf))
            ' Panel3 is the last control in the content area, and ModalPopupExtender2 finds it by
            ' ID.
            parser.AddParsedSubObject(Me.__BuildControlPanel3())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & " " & vbCrLf & "    <br />    " & vbCrLf & "    " & vbCrLf & "    "))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(__ctrl As wosummary_aspx)
            ' The master page file can be changed only up to PreInit. FrameworkInitialize runs
            ' before that, so setting it here takes effect.
            __ctrl.MasterPageFile = "~/MasterPage.master"
            ' Code-behind can overwrite this title later in the request, because it is only an
            ' initial value.
            __ctrl.Title = "ServicePoint WO Summary"
            ' Culture is initialized before any content is built, so a culture set there applies
            ' to every control created afterward.
            Me.InitializeCulture()
            ' The keys "head" and "ContentPlaceHolder1" must match ContentPlaceHolder IDs in
            ' MasterPage.master. Content aimed at an ID the master does not have raises an error
            ' when the page loads.
            Me.AddContentTemplate("head", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlContent1)))
            ' The ContentPlaceHolder1 template receives the main content area built by
            ' __BuildControlContent2.
            Me.AddContentTemplate("ContentPlaceHolder1", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlContent2)))
            Dim parser As IParserAccessor = __ctrl
            ' A page that uses a master page can hold only whitespace outside its content regions.
            ' These two literals are line breaks only.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base initialization runs first. The resource pointer and the control tree are
            ' then set up on the initialized page.
            MyBase.FrameworkInitialize()
            ' The resource pointer must be set before the control tree is built.
            ' CreateResourceBasedLiteralControl and WriteUTF8ResourceString both read from it.
            Me.SetStringResourcePointer(wosummary_aspx.__stringResource, 0)
            ' Building the tree here creates every control and assigns every page field before any
            ' later lifecycle stage.
            Me.__BuildControlTree(Me)
            ' The page's dependencies are registered after the tree is built, using the list the
            ' constructor prepared once for the type.
            Me.AddWrappedFileDependencies(wosummary_aspx.__fileDependencies)
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Every instance of this page type returns the same fixed integer. It is not derived
            ' from any field or request data.
            Return 1794294162
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
            ' The override only forwards to the base class, which runs the full page lifecycle for
            ' the request.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
