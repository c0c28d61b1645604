Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace ASP

    ''' <summary>
    ''' Builds and renders a work-order entry page on top of the WOEnter class: each builder method
    ''' creates one server control, stores it in the matching field and sets its markup attributes,
    ''' and the content builders nest those controls between literal HTML in document order.
    ''' FrameworkInitialize drives this on every request, after pointing the page at a shared UTF-8
    ''' string resource whose slices supply the larger static markup and part of the head script.
    ''' The main content is an entry table of customer, service-code and equipment fields with
    ''' server-side custom validators, a notes box and navigation buttons. After the table come a
    ''' customer lookup grid, a service-code lookup grid and a submission message, each in a modal
    ''' popup that opens through a hidden-field target. The resource handle and dependency list are
    ''' read on the first construction and reused by every later instance.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class woenter_aspx
        Inherits Global.WOEnter

        ''' <summary>
        ''' Shared across every instance in the application domain. It starts False; the first
        ''' constructor loads the string resource and the dependency list and then sets it, and
        ''' later constructions skip that work.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Handle returned by ReadStringResource. FrameworkInitialize installs it on each instance,
        ''' so every (offset, length) pair passed to WriteUTF8ResourceString and
        ''' CreateResourceBasedLiteralControl reads from this one block.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped list of the page, master page and code files. Each instance registers it in
        ''' FrameworkInitialize, so a change to any listed file makes the framework rebuild and
        ''' reload the page class.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            ' Sets the app-relative path that the page resolves its own relative URLs against,
            ' including the ~/ master page path set in __BuildControlTree.
            Me.AppRelativeVirtualPath = "~/WOEnter.aspx"
            ' Only the first instance loads shared state. The flag is set last, after both shared
            ' fields have been filled.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' Both the markup files and their code files are listed, so an edit to either the
                ' page or the master page, in markup or in code, counts as a change.
                Dim dependencies As String() = New String() {"~/WOEnter.aspx", "~/MasterPage.master", "~/MasterPage.master.vb", "~/WOEnter.aspx.vb"}
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is in seconds. It is set on every instance, not only the first, so
            ' each request to this page gets it. 30000000 / 86400 is about 347.2, so the limit is
            ' roughly 347 days.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False turns off the automatic wiring of handlers by method name.
        ''' Page_Load-style methods in WOEnter run only if they are attached with Handles or
        ''' AddHandler.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Builds the head placeholder content. Instead of adding child controls, it installs a
        ''' render delegate, so the whole block is written by __RenderContent1 at render time.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlContent1(ByVal __ctrl As Control)
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderContent1))
        End Sub

        ''' <summary>
        ''' Writes the head block as three consecutive slices of the shared resource, with the
        ''' ClientID of txtDeviceType spliced in between. The slices are contiguous: 9685 + 1137 =
        ''' 10822 and 10822 + 272 = 11094. Changing any slice length therefore shifts every later
        ''' offset in this page.
        ''' </summary>
        Private Sub __RenderContent1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            ' Offset and length address the block installed by SetStringResourcePointer. This
            ' works because FrameworkInitialize has run before any rendering happens.
            Me.WriteUTF8ResourceString(__w, 9685, 1137, True)
            ' ClientID is read at render time, after the tree exists, so it reflects the id
            ' actually rendered for the box, including any prefix the content placeholder adds.
            ' The plain ID txtDeviceType may not match it.
            __w.Write(txtDeviceType.ClientID)
            Me.WriteUTF8ResourceString(__w, 10822, 272, True)
            __w.Write(txtDeviceType.ClientID)
            ' Inline script text. It closes the earlier assignment of 'phone' and opens a second
            ' test: when window.innerWidth is under 440 it starts another getElementById call,
            ' whose argument is the ClientID written next. A 430-pixel-wide window passes the
            ' test; a 440-pixel one does not.
            __w.Write("').value = 'phone';" & vbCrLf & "        }" & vbCrLf & "        if (window.innerWidth < 440) {" & vbCrLf & "            document.getElementById('")
            __w.Write(txtDeviceType.ClientID)
            ' The last slice spans 11094 up to 19553 (11094 + 8459). The content builder's first
            ' resource literal starts exactly at 19553, so the resource is consumed in page order.
            Me.WriteUTF8ResourceString(__w, 11094, 8459, True)
        End Sub

        ''' <summary>
        ''' Creates the page heading label. Like most builders here, it stores the new control in
        ''' its field before configuring it, so code in WOEnter can reach the control by name once
        ''' the tree is built.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControllblDetailsHdr() As Label
            Dim ctrl As New Label()
            lblDetailsHdr = ctrl
            ' TemplateControl = Me makes this page the control's template owner, which relative
            ' URL resolution and data-binding expressions rely on.
            ctrl.TemplateControl = Me
            ' The stylesheet skin is applied before any property is set, so each explicit property
            ' below overrides a value that comes from the theme skin.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblDetailsHdr"
            ctrl.Font.Names = New String() {"Verdana"}
            ctrl.Font.Size = FontUnit.XLarge
            ctrl.Text = "New Work Order"
            ctrl.Font.Bold = True
            ctrl.ForeColor = System.Drawing.Color.FromArgb(0, 0, 153)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlSqlDataSource1() As SqlDataSource
            Dim ctrl As New SqlDataSource()
            SqlDataSource1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "SqlDataSource1"
            ' The select has no WHERE clause, so whenever this source runs it returns every row of
            ' WO_PARTS.
            ctrl.SelectCommand = "SELECT [Pts_Seq_No], [Item_No], [Inv_Loc], [Description], [Qty_Used], [Unit_Price] FROM [WO_PARTS]"
            Return ctrl
        End Function

        ''' <summary>
        ''' Server-side check on the customer box. No client validation function is set, so it runs
        ''' only on postback, through its ServerValidate event, and shows its ErrorMessage in place
        ''' when it fails.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCustomValidator1() As CustomValidator
            Dim ctrl As New CustomValidator()
            CustomValidator1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CustomValidator1"
            ' Resolved by ID within the same naming container. Renaming the text box's ID without
            ' changing this string makes the validator throw when it looks up its control.
            ctrl.ControlToValidate = "txtCust"
            ctrl.ErrorMessage = "Cust not found"
            ctrl.Font.Size = FontUnit.Large
            ' With this True, ServerValidate is raised even for an empty box. With the default
            ' False, an empty customer would count as valid without the handler being called.
            ctrl.ValidateEmptyText = True
            Return ctrl
        End Function

        ''' <summary>
        ''' Text box that receives the device type on the client. It sits inside a display:none div,
        ''' and the head script writes its value through getElementById with its ClientID.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtDeviceType() As TextBox
            Dim ctrl As New TextBox()
            txtDeviceType = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtDeviceType"
            CType(ctrl, IAttributeAccessor).SetAttribute("ValidateRequest", "Disabled")
            ctrl.Height = Unit.Pixel(22)
            ctrl.Width = Unit.Pixel(116)
            ctrl.EnableTheming = True
            ' View state is off, so the page does not carry the text between requests. On postback
            ' the server reads the posted form field, which holds whatever the script last put
            ' there.
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        ''' <summary>
        ''' Customer number entry. It posts back on change and validates on that postback, so a
        ''' typed customer is checked by CustomValidator1 without a button press.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtCust() As TextBox
            Dim ctrl As New TextBox()
            txtCust = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtCust"
            ctrl.Width = Unit.Pixel(138)
            ctrl.CausesValidation = True
            ' Rendered as an onKeyDown HTML attribute. Key code 13 is Enter and 9 is Tab; the
            ' handler rewrites Enter's code to Tab's before the browser acts on it.
            CType(ctrl, IAttributeAccessor).SetAttribute("onKeyDown", "if(event.keyCode==13) event.keyCode=9;")
            ' AutoPostBack submits the form when the value has changed and the box loses focus,
            ' raising TextChanged on the server during that postback.
            ctrl.AutoPostBack = True
            ctrl.Height = Unit.Pixel(22)
            Return ctrl
        End Function

        ''' <summary>
        ''' Opens the customer lookup. The button keeps the default CausesValidation of True, so a
        ''' click also runs the page validators, including the empty-text checks on name and task,
        ''' before its Click handler.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnLookupCust() As Button
            Dim ctrl As New Button()
            btnLookupCust = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnLookupCust"
            ctrl.Font.Bold = True
            ctrl.Height = Unit.Pixel(23)
            ctrl.Text = "..."
            ctrl.Width = Unit.Pixel(29)
            ' Calls the page-script function SetMobileSize, then returns true so the normal submit
            ' still happens. Returning false here would cancel the postback.
            ctrl.OnClientClick = "SetMobileSize(); return true;"
            Return ctrl
        End Function

        ''' <summary>
        ''' Same pattern as CustomValidator1, applied to the name box. Because empty text is
        ''' validated, a blank name reaches the ServerValidate handler rather than passing silently.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCustomValidator3() As CustomValidator
            Dim ctrl As New CustomValidator()
            CustomValidator3 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CustomValidator3"
            ctrl.ControlToValidate = "txtName"
            ctrl.ErrorMessage = "Name required"
            ctrl.Font.Size = FontUnit.Large
            ctrl.ValidateEmptyText = True
            Return ctrl
        End Function

        ''' <summary>
        ''' Customer name box. It has no AutoPostBack, so its value only reaches the server on
        ''' postbacks raised by other controls.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtName() As TextBox
            Dim ctrl As New TextBox()
            txtName = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtName"
            ctrl.Width = Unit.Pixel(211)
            ctrl.CausesValidation = True
            ctrl.Height = Unit.Pixel(22)
            Return ctrl
        End Function

        ''' <summary>
        ''' The contact, address, phone and email boxes share the 211-pixel width and 22-pixel
        ''' height, so they line up in the two-column entry table.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtContact() As TextBox
            Dim ctrl As New TextBox()
            txtContact = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtContact"
            ctrl.Width = Unit.Pixel(211)
            ctrl.CausesValidation = True
            ctrl.Height = Unit.Pixel(22)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtAddr1() As TextBox
            Dim ctrl As New TextBox()
            txtAddr1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtAddr1"
            ctrl.Width = Unit.Pixel(211)
            ctrl.Height = Unit.Pixel(22)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtPhone() As TextBox
            Dim ctrl As New TextBox()
            txtPhone = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtPhone"
            ctrl.Width = Unit.Pixel(211)
            ctrl.CausesValidation = True
            ctrl.Height = Unit.Pixel(22)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtAddr2() As TextBox
            Dim ctrl As New TextBox()
            txtAddr2 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtAddr2"
            ctrl.Width = Unit.Pixel(211)
            ctrl.Height = Unit.Pixel(22)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtEmail() As TextBox
            Dim ctrl As New TextBox()
            txtEmail = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtEmail"
            ctrl.Width = Unit.Pixel(211)
            ctrl.CausesValidation = True
            ctrl.Height = Unit.Pixel(22)
            Return ctrl
        End Function

        ''' <summary>
        ''' City, state and zip use widths of 111, 41 and 85 pixels and sit in one cell, separated
        ''' by non-breaking spaces.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtCity() As TextBox
            Dim ctrl As New TextBox()
            txtCity = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtCity"
            ctrl.Width = Unit.Pixel(111)
            ctrl.Height = Unit.Pixel(22)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtST() As TextBox
            Dim ctrl As New TextBox()
            txtST = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtST"
            ctrl.Width = Unit.Pixel(41)
            ctrl.Height = Unit.Pixel(22)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtZip() As TextBox
            Dim ctrl As New TextBox()
            txtZip = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtZip"
            ctrl.Width = Unit.Pixel(85)
            ctrl.Height = Unit.Pixel(22)
            Return ctrl
        End Function

        ''' <summary>
        ''' Visible = False means the box renders no HTML at all, so the browser never posts a value
        ''' for it. Its Text survives requests only through view state, and server code can still
        ''' read and set it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtTaxCode() As TextBox
            Dim ctrl As New TextBox()
            txtTaxCode = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtTaxCode"
            ctrl.Width = Unit.Pixel(41)
            ctrl.Height = Unit.Pixel(22)
            ctrl.Visible = False
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden the same way as txtTaxCode: a server-side holder whose value survives postbacks
        ''' through view state alone. txtSalesRep below follows the same pattern.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtTermsCode() As TextBox
            Dim ctrl As New TextBox()
            txtTermsCode = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtTermsCode"
            ctrl.Width = Unit.Pixel(41)
            ctrl.Height = Unit.Pixel(22)
            ctrl.Visible = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtSalesRep() As TextBox
            Dim ctrl As New TextBox()
            txtSalesRep = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtSalesRep"
            ctrl.Width = Unit.Pixel(41)
            ctrl.Height = Unit.Pixel(22)
            ctrl.Visible = False
            Return ctrl
        End Function

        ''' <summary>
        ''' Checks the service code on postback. Empty text is validated too, so a blank code also
        ''' reaches the ServerValidate handler.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCustomValidator2() As CustomValidator
            Dim ctrl As New CustomValidator()
            CustomValidator2 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CustomValidator2"
            ctrl.ControlToValidate = "txtSvcCode"
            ctrl.ErrorMessage = "Code not found"
            ctrl.Font.Size = FontUnit.Large
            ctrl.ValidateEmptyText = True
            Return ctrl
        End Function

        ''' <summary>
        ''' Service-code entry, wired like txtCust: Enter is rewritten to Tab, a change posts back,
        ''' and that postback validates.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtSvcCode() As TextBox
            Dim ctrl As New TextBox()
            txtSvcCode = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtSvcCode"
            ctrl.Width = Unit.Pixel(138)
            ctrl.CausesValidation = True
            CType(ctrl, IAttributeAccessor).SetAttribute("onKeyDown", "if(event.keyCode==13) event.keyCode=9;")
            ctrl.AutoPostBack = True
            ' MaxLength renders as the input's maxlength attribute, which limits typing in the
            ' browser only. It does not guarantee the length of posted text on the server.
            ctrl.MaxLength = 10
            ctrl.Height = Unit.Pixel(22)
            Return ctrl
        End Function

        ''' <summary>
        ''' Opens the service-code lookup. Like btnLookupCust, it runs SetMobileSize before posting
        ''' back and keeps default validation.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnLookupSvcCode() As Button
            Dim ctrl As New Button()
            btnLookupSvcCode = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnLookupSvcCode"
            ctrl.Font.Bold = True
            ctrl.Height = Unit.Pixel(23)
            ctrl.Text = "..."
            ctrl.Width = Unit.Pixel(29)
            ctrl.OnClientClick = "SetMobileSize(); return true;"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtEqpSerial() As TextBox
            Dim ctrl As New TextBox()
            txtEqpSerial = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtEqpSerial"
            ctrl.Width = Unit.Pixel(211)
            ctrl.CausesValidation = True
            ctrl.Height = Unit.Pixel(22)
            ' Browser-side limit of 30 characters. The equipment description box uses the same
            ' limit.
            ctrl.MaxLength = 30
            Return ctrl
        End Function

        ''' <summary>
        ''' Requires a task name on postback. Empty input is passed to the ServerValidate handler
        ''' rather than skipped.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCustomValidator4() As CustomValidator
            Dim ctrl As New CustomValidator()
            CustomValidator4 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CustomValidator4"
            ctrl.ControlToValidate = "txtTaskName"
            ctrl.ErrorMessage = "Task required"
            ctrl.Font.Size = FontUnit.Large
            ctrl.ValidateEmptyText = True
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtTaskName() As TextBox
            Dim ctrl As New TextBox()
            txtTaskName = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtTaskName"
            ctrl.Width = Unit.Pixel(270)
            ctrl.CausesValidation = True
            ctrl.Height = Unit.Pixel(22)
            ' The task name is capped at 40 characters in the browser and gets the widest
            ' single-line box, 270 pixels.
            ctrl.MaxLength = 40
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtEqpDesc() As TextBox
            Dim ctrl As New TextBox()
            txtEqpDesc = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtEqpDesc"
            ctrl.Width = Unit.Pixel(211)
            ctrl.CausesValidation = True
            ctrl.Height = Unit.Pixel(22)
            ctrl.MaxLength = 30
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden field that serves as the TargetControlID of both ModalPopupExtender1 and
        ''' ModalPopupExtender3. A hidden field cannot be clicked, so neither popup opens from a
        ''' user click on its target; each has to be shown from code.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhfForItemLookup() As HiddenField
            Dim ctrl As New HiddenField()
            hfForItemLookup = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "hfForItemLookup"
            Return ctrl
        End Function

        ''' <summary>
        ''' Target for ModalPopupExtender2 in the same way. It gives that extender its required
        ''' target without adding a visible trigger.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhfForLocLookup() As HiddenField
            Dim ctrl As New HiddenField()
            hfForLocLookup = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "hfForLocLookup"
            Return ctrl
        End Function

        ''' <summary>
        ''' Popup for the service-code lookup. It shows Panel4 over a background styled by the
        ''' modalBackground class, and Panel5 inside it serves as the drag handle.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlModalPopupExtender2() As AjaxControlToolkit.ModalPopupExtender
            Dim ctrl As New AjaxControlToolkit.ModalPopupExtender()
            ModalPopupExtender2 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ModalPopupExtender2"
            ctrl.TargetControlID = "hfForLocLookup"
            ctrl.PopupControlID = "Panel4"
            ctrl.BackgroundCssClass = "modalBackground"
            ' OkControlID and CancelControlID both name CancelLocButton, so that is the button
            ' this extender handles on the client. OkLocButton is not named and acts as an
            ' ordinary submit button.
            ctrl.OkControlID = "CancelLocButton"
            ' Runs the client function onItemLookupOk when the extender treats its OK control as
            ' clicked. All three extenders name the same function.
            ctrl.OnOkScript = "onItemLookupOk()"
            ctrl.CancelControlID = "CancelLocButton"
            ctrl.DropShadow = True
            ctrl.PopupDragHandleControlID = "Panel5"
            Return ctrl
        End Function

        ''' <summary>
        ''' Customer lookup popup over Panel1, with Panel3 as its drag bar. It shares its
        ''' hidden-field target with ModalPopupExtender3, so the two are told apart only by which
        ''' extender code shows.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlModalPopupExtender1() As AjaxControlToolkit.ModalPopupExtender
            Dim ctrl As New AjaxControlToolkit.ModalPopupExtender()
            ModalPopupExtender1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ModalPopupExtender1"
            ctrl.TargetControlID = "hfForItemLookup"
            ctrl.PopupControlID = "Panel1"
            ctrl.BackgroundCssClass = "modalBackground"
            ctrl.OkControlID = "CancelButton"
            ctrl.OnOkScript = "onItemLookupOk()"
            ctrl.CancelControlID = "CancelButton"
            ctrl.DropShadow = True
            ctrl.PopupDragHandleControlID = "Panel3"
            Return ctrl
        End Function

        ''' <summary>
        ''' Work-order confirmation popup over Panel6. Panel6 is also its own drag handle, so the
        ''' whole popup can be dragged.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlModalPopupExtender3() As AjaxControlToolkit.ModalPopupExtender
            Dim ctrl As New AjaxControlToolkit.ModalPopupExtender()
            ModalPopupExtender3 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ModalPopupExtender3"
            ctrl.TargetControlID = "hfForItemLookup"
            ctrl.PopupControlID = "Panel6"
            ctrl.BackgroundCssClass = "modalBackground"
            ' These name the customer popup's CancelButton, which sits in Panel1, not in Panel6.
            ' OkWOButton is not named by any extender and posts back as a normal button.
            ctrl.OkControlID = "CancelButton"
            ctrl.OnOkScript = "onItemLookupOk()"
            ctrl.CancelControlID = "CancelButton"
            ctrl.DropShadow = True
            ctrl.PopupDragHandleControlID = "Panel6"
            Return ctrl
        End Function

        ''' <summary>
        ''' Notes area. MultiLine renders a textarea 150 pixels high and 77 percent of its
        ''' container's width, so it stretches with the table cell it sits in.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtNoteText() As TextBox
            Dim ctrl As New TextBox()
            txtNoteText = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtNoteText"
            ctrl.Font.Size = FontUnit.Large
            ctrl.Height = Unit.Pixel(150)
            ctrl.TextMode = TextBoxMode.MultiLine
            ctrl.Width = Unit.Percentage(77)
            ctrl.Font.Bold = False
            ctrl.Font.Names = New String() {"Microsoft Sans Serif"}
            Return ctrl
        End Function

        ''' <summary>
        ''' Save button. CausesValidation False means a Save click does not run the four custom
        ''' validators, so their checks do not gate this postback.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonSavePart() As Button
            Dim ctrl As New Button()
            ButtonSavePart = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonSavePart"
            ctrl.BackColor = System.Drawing.Color.FromArgb(213, 240, 244)
            ctrl.Font.Names = New String() {"Arial"}
            ctrl.Font.Size = FontUnit.Large
            ctrl.Height = Unit.Pixel(35)
            ctrl.Text = "Save"
            ctrl.Width = Unit.Pixel(119)
            ctrl.CausesValidation = False
            Return ctrl
        End Function

        ''' <summary>
        ''' Rounds the Save button's corners on the client. TargetControlID is the server ID,
        ''' resolved in the same naming container, so it has to match ButtonSavePart exactly.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonSavePart_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
            Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
            ButtonSavePart_RoundedCornersExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonSavePart_RoundedCornersExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "ButtonSavePart"
            Return ctrl
        End Function

        ''' <summary>
        ''' Adds a client-side shadow to the same button. The button and both of its extenders are
        ''' linked only by this ID string.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonSavePart_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
            Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
            ButtonSavePart_DropShadowExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonSavePart_DropShadowExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "ButtonSavePart"
            Return ctrl
        End Function

        ''' <summary>
        ''' Navigation back to the list. It keeps the default CausesValidation, so clicking it also
        ''' runs the page validators before its Click handler.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnBack() As Button
            Dim ctrl As New Button()
            btnBack = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnBack"
            ctrl.Height = Unit.Pixel(40)
            ' The inline style goes into the attribute collection and is rendered as given,
            ' alongside the width and height that the button emits from its properties.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 0px")
            ctrl.Text = "Back to WO List"
            ctrl.Width = Unit.Pixel(140)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnBack_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
            Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
            btnBack_RoundedCornersExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnBack_RoundedCornersExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "btnBack"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnBack_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
            Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
            btnBack_DropShadowExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnBack_DropShadowExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "btnBack"
            Return ctrl
        End Function

        ''' <summary>
        ''' Log-out button, styled like btnBack but 5 pixels wider (145 against 140). It also keeps
        ''' default validation.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnLogout() As Button
            Dim ctrl As New Button()
            btnLogout = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnLogout"
            ctrl.Height = Unit.Pixel(40)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 0px")
            ctrl.Text = "Log out"
            ctrl.Width = Unit.Pixel(145)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnLogout_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
            Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
            btnLogout_RoundedCornersExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnLogout_RoundedCornersExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "btnLogout"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnLogout_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
            Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
            btnLogout_DropShadowExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnLogout_DropShadowExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "btnLogout"
            Return ctrl
        End Function

        ''' <summary>
        ''' Container for an iframe that loads ItemLookup.aspx. display:none keeps it out of view,
        ''' and no extender in this class names it as a popup.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlPanelA() As Panel
            Dim ctrl As New Panel()
            PanelA = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "PanelA"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "modalPopup")
            Dim parser As IParserAccessor = ctrl
            ' The iframe is plain markup inside a LiteralControl, so the server has no control
            ' object for it. Its src is sent exactly as written, relative to this page's URL.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <iframe id=""frameeditexpanse"" frameborder=""0"" src=""ItemLookup.aspx""" & vbCrLf &
                "                scrolling=""no""></iframe>" & vbCrLf & "        "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Search criteria for the customer popup: this customer number box, a name box and a
        ''' Search button, all placed inside Panel3.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtItemLookupCustNo() As TextBox
            Dim ctrl As New TextBox()
            txtItemLookupCustNo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtItemLookupCustNo"
            ctrl.Width = Unit.Pixel(111)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtCustookupName() As TextBox
            Dim ctrl As New TextBox()
            txtCustookupName = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtCustookupName"
            Return ctrl
        End Function

        ''' <summary>
        ''' Search keeps the default CausesValidation, so clicking it also runs the main form's
        ''' custom validators on its postback.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlBtnItemSearch() As Button
            Dim ctrl As New Button()
            BtnItemSearch = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnItemSearch"
            ctrl.Text = "Search"
            ctrl.Height = Unit.Pixel(27)
            Return ctrl
        End Function

        ''' <summary>
        ''' Header bar of the customer popup. The move cursor marks it as the drag handle that
        ''' ModalPopupExtender1 names.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlPanel3() As Panel
            Dim ctrl As New Panel()
            Panel3 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Panel3"
            ' DefaultButton makes Enter inside this panel click the named search button instead of
            ' the form's first submit button.
            ctrl.DefaultButton = "btnItemSearch"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "cursor: move;background-color:#DDDDDD;border:solid 1px Gray;color:Black")
            ctrl.Height = Unit.Pixel(44)
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & "                <div>  " & vbCrLf &
                "                    <p style=""height: 34px; margin-top: 8px; width: 574px;"">Cust No&nbsp;" & vbCrLf & "                        "))
            parser.AddParsedSubObject(__BuildControltxtItemLookupCustNo())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; Name&nbsp;&nbsp;" & vbCrLf & "                        "))
            parser.AddParsedSubObject(__BuildControltxtCustookupName())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & vbCrLf & "                        "))
            parser.AddParsedSubObject(__BuildControlBtnItemSearch())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </p>  " & vbCrLf & "                </div>  " & vbCrLf & "            "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Normal row background for GridView2. The other style helpers below fill the footer,
        ''' pager, selected, header, edit and alternating row styles.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As TableItemStyle)
            __ctrl.BackColor = System.Drawing.Color.FromArgb(227, 234, 235)
        End Sub

        ''' <summary>
        ''' Select link placed in each grid row. CommandName Select makes the GridView set
        ''' SelectedIndex and raise SelectedIndexChanging and SelectedIndexChanged, after which that
        ''' row uses SelectedRowStyle.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As LinkButton
            Dim ctrl As New LinkButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ' The ID repeats in every row, which is allowed because each GridViewRow is its own
            ' naming container.
            ctrl.ID = "LKBConfirme0"
            ctrl.CommandName = "Select"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Select"))
            Return ctrl
        End Function

        ''' <summary>
        ''' Template body instantiated once per data row: whitespace, the Select link, then
        ''' whitespace.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control5(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            parser.AddParsedSubObject(__BuildControl__control6())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As TemplateField
            Dim field As New TemplateField()
            ' Only an item template is set, with no extraction method, so the column has no
            ' two-way binding and no separate edit template.
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control5), Nothing)
            Return field
        End Function

        ''' <summary>
        ''' Bound to Cust_No while the select returns CUST_NO. Field lookup on the bound rows
        ''' ignores case, so the two match.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As BoundField
            Dim field As New BoundField()
            field.DataField = "Cust_No"
            field.HeaderText = "Cust No"
            field.SortExpression = "Cust_No"
            Return field
        End Function

        ''' <summary>
        ''' Nam matches the NAM column in the same case-insensitive way. SortExpression uses the
        ''' same name, so sorting orders by that column.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As BoundField
            Dim field As New BoundField()
            field.DataField = "Nam"
            field.HeaderText = "Name"
            field.SortExpression = "Nam"
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As BoundField
            Dim field As New BoundField()
            field.DataField = "Phone_1"
            field.HeaderText = "Phone"
            field.SortExpression = "Phone_1"
            Return field
        End Function

        ''' <summary>
        ''' Columns are added in display order: the select link first, then number, name and phone.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal __ctrl As DataControlFieldCollection)
            __ctrl.Add(__BuildControl__control4())
            __ctrl.Add(__BuildControl__control7())
            __ctrl.Add(__BuildControl__control8())
            __ctrl.Add(__BuildControl__control9())
        End Sub

        ''' <summary>
        ''' Footer style. __BuildControl__control13 sets the same three values for the header, so
        ''' header and footer look alike.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control10(ByVal __ctrl As TableItemStyle)
            __ctrl.BackColor = System.Drawing.Color.FromArgb(28, 94, 85)
            __ctrl.Font.Bold = True
            __ctrl.ForeColor = System.Drawing.Color.White
        End Sub

        ''' <summary>
        ''' Pager row, shown because AllowPaging is on: centered white text on gray.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control11(ByVal __ctrl As TableItemStyle)
            __ctrl.BackColor = System.Drawing.Color.FromArgb(102, 102, 102)
            __ctrl.ForeColor = System.Drawing.Color.White
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control12(ByVal __ctrl As TableItemStyle)
            __ctrl.BackColor = System.Drawing.Color.FromArgb(197, 187, 175)
            __ctrl.Font.Bold = True
            __ctrl.ForeColor = System.Drawing.Color.FromArgb(51, 51, 51)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control13(ByVal __ctrl As TableItemStyle)
            __ctrl.BackColor = System.Drawing.Color.FromArgb(28, 94, 85)
            __ctrl.Font.Bold = True
            __ctrl.ForeColor = System.Drawing.Color.White
        End Sub

        ''' <summary>
        ''' Edit row style. The grid has no edit template, so this only takes effect if code puts a
        ''' row into edit mode.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control14(ByVal __ctrl As TableItemStyle)
            __ctrl.BackColor = System.Drawing.Color.FromArgb(124, 111, 87)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control15(ByVal __ctrl As TableItemStyle)
            __ctrl.BackColor = System.Drawing.Color.White
        End Sub

        ''' <summary>
        ''' Customer lookup grid over SqlDataSource2. Columns are not generated automatically, so
        ''' only the four fields from __BuildControl__control3 appear.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlGridView2() As GridView
            Dim ctrl As New GridView()
            GridView2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "GridView2"
            CType(ctrl, IAttributeAccessor).SetAttribute("ClientInstanceName", "grid")
            ctrl.AutoGenerateColumns = False
            ctrl.CellPadding = 4
            ' Bound by ID to SqlDataSource2, which is created later inside Panel1. The lookup
            ' happens when the grid binds, so build order does not matter as long as both stay in
            ' the same naming container.
            ctrl.DataSourceID = "SqlDataSource2"
            ' Shown in place of the table when the select returns no rows.
            ctrl.EmptyDataText = "No items to look up"
            ctrl.ForeColor = System.Drawing.Color.FromArgb(51, 51, 51)
            ctrl.GridLines = GridLines.None
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin: 0 auto 0 auto; text-align: center")
            ' Paging and sorting work over the data source's full result, so each page change or
            ' sort runs the select again on that postback.
            ctrl.AllowPaging = True
            ctrl.AllowSorting = True
            ctrl.Font.Names = New String() {"Verdana"}
            ctrl.Font.Size = FontUnit.Medium
            ' The style helpers fill the grid's existing style objects in place. They only set
            ' properties, so their order does not matter.
            __BuildControl__control2(ctrl.RowStyle)
            __BuildControl__control3(ctrl.Columns)
            __BuildControl__control10(ctrl.FooterStyle)
            __BuildControl__control11(ctrl.PagerStyle)
            __BuildControl__control12(ctrl.SelectedRowStyle)
            __BuildControl__control13(ctrl.HeaderStyle)
            __BuildControl__control14(ctrl.EditRowStyle)
            __BuildControl__control15(ctrl.AlternatingRowStyle)
            Return ctrl
        End Function

        ''' <summary>
        ''' OK button of the customer popup. ModalPopupExtender1 does not name it, so it submits the
        ''' page, and CausesValidation False keeps the form validators from running on that click.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlOkButton() As Button
            Dim ctrl As New Button()
            OkButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "OkButton"
            ctrl.CausesValidation = False
            ctrl.Height = Unit.Pixel(35)
            ctrl.Text = "OK"
            ctrl.Width = Unit.Pixel(77)
            ctrl.Font.Names = New String() {"Arial"}
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlOkButton_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
            Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
            OkButton_RoundedCornersExtender = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "OkButton_RoundedCornersExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "OkButton"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlOkButton_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
            Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
            OkButton_DropShadowExtender = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "OkButton_DropShadowExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "OkButton"
            Return ctrl
        End Function

        ''' <summary>
        ''' Cancel button of the customer popup. ModalPopupExtender1 and ModalPopupExtender3 both
        ''' name it as their OK and cancel control, so its click is handled by those extenders on
        ''' the client.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCancelButton() As Button
            Dim ctrl As New Button()
            CancelButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CancelButton"
            ctrl.Height = Unit.Pixel(35)
            ctrl.Text = "Cancel"
            ctrl.Width = Unit.Pixel(77)
            ctrl.Font.Names = New String() {"Arial"}
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCancelButton_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
            Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
            CancelButton_RoundedCornersExtender = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CancelButton_RoundedCornersExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "CancelButton"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCancelButton_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
            Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
            CancelButton_DropShadowExtender = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CancelButton_DropShadowExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "CancelButton"
            Return ctrl
        End Function

        ''' <summary>
        ''' Data for GridView2: every customer's number, name and first phone, with no filter, so
        ''' the lookup grid pages and sorts over the whole table.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlSqlDataSource2() As SqlDataSource
            Dim ctrl As New SqlDataSource()
            SqlDataSource2 = ctrl
            ctrl.ID = "SqlDataSource2"
            ctrl.SelectCommand = "SELECT [CUST_NO], [NAM], [PHONE_1] FROM [AR_CUST]"
            Return ctrl
        End Function

        ''' <summary>
        ''' Customer lookup popup. The search bar, grid, OK and Cancel buttons and the grid's data
        ''' source are added in the order they render.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlPanel1() As Panel
            Dim ctrl As New Panel()
            Panel1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Panel1"
            ' display:inherit leaves the panel visible in the initial markup. Hiding it is left to
            ' ModalPopupExtender1's client behavior, since that extender names Panel1 as its
            ' popup.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display:inherit;")
            ctrl.CssClass = "modalPopup"
            ctrl.Width = Unit.Pixel(587)
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & "            " & vbCrLf & "            "))
            parser.AddParsedSubObject(__BuildControlPanel3())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "              <div>" & vbCrLf & "                <br/>" & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControlGridView2())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <p style=""text-align: center; height: 39px;"">  " & vbCrLf & "                    "))
            parser.AddParsedSubObject(__BuildControlOkButton())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(__BuildControlOkButton_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(__BuildControlOkButton_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; &nbsp;" & vbCrLf & "                    "))
            parser.AddParsedSubObject(__BuildControlCancelButton())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(__BuildControlCancelButton_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(__BuildControlCancelButton_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </p>" & vbCrLf & "             </div>" & vbCrLf & "                    "))
            ' The data source renders nothing. Placing it inside the panel only decides the naming
            ' container in which the grid looks for it.
            parser.AddParsedSubObject(__BuildControlSqlDataSource2())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Criteria boxes for the service-code popup: this 70-pixel code box, followed by a
        ''' description box.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtLocLookupCode() As TextBox
            Dim ctrl As New TextBox()
            txtLocLookupCode = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtLocLookupCode"
            ctrl.Width = Unit.Pixel(70)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtLocLookupDescr() As TextBox
            Dim ctrl As New TextBox()
            txtLocLookupDescr = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtLocLookupDescr"
            Return ctrl
        End Function

        ''' <summary>
        ''' Search for the service-code popup. Like BtnItemSearch, it validates the main form on
        ''' click.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlBtnLocSearch() As Button
            Dim ctrl As New Button()
            BtnLocSearch = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnLocSearch"
            ctrl.Height = Unit.Pixel(27)
            ctrl.Text = "Search"
            Return ctrl
        End Function

        ''' <summary>
        ''' Drag bar of the service-code popup, named as its handle by ModalPopupExtender2.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlPanel5() As Panel
            Dim ctrl As New Panel()
            Panel5 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Panel5"
            ' Enter inside this panel clicks the service-code search button.
            ctrl.DefaultButton = "btnLocSearch"
            ctrl.Height = Unit.Pixel(44)
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "cursor: move;background-color:#DDDDDD;border:solid 1px Gray;color:Black")
            ctrl.Width = Unit.Pixel(483)
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div style=""width: 489px"">" & vbCrLf &
                "                    <p style=""height: 34px; margin-top: 8px; width: 472px;"">" & vbCrLf &
                "                            Code&nbsp;" & vbCrLf & "                        "))
            parser.AddParsedSubObject(__BuildControltxtLocLookupCode())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            &nbsp;&nbsp;&nbsp;&nbsp;&nbsp; Descr&nbsp;&nbsp;" & vbCrLf & "                             "))
            parser.AddParsedSubObject(__BuildControltxtLocLookupDescr())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                             &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & vbCrLf & "                             "))
            parser.AddParsedSubObject(__BuildControlBtnLocSearch())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </p>" & vbCrLf & "                </div>" & vbCrLf & "                "))
            Return ctrl
        End Function

        ''' <summary>
        ''' The style helpers for GridView3 repeat the values used for GridView2, so the two lookup
        ''' grids look the same.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control16(ByVal __ctrl As TableItemStyle)
            __ctrl.BackColor = System.Drawing.Color.FromArgb(227, 234, 235)
        End Sub

        ''' <summary>
        ''' Per-row Select link for the service-code grid, the same as the customer grid's. Its ID
        ''' repeats safely because each row is a naming container.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As LinkButton
            Dim ctrl As New LinkButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LKBConfirme1"
            ctrl.CommandName = "Select"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Select"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control19(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            parser.AddParsedSubObject(__BuildControl__control20())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As TemplateField
            Dim field As New TemplateField()
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control19), Nothing)
            Return field
        End Function

        ''' <summary>
        ''' Code and Description match the select's CODE and DESCRIPTION columns regardless of case.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As BoundField
            Dim field As New BoundField()
            field.DataField = "Code"
            field.HeaderText = "Svc code"
            field.SortExpression = "Code"
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control22() As BoundField
            Dim field As New BoundField()
            field.DataField = "Description"
            field.HeaderText = "Description"
            field.SortExpression = "Description"
            Return field
        End Function

        ''' <summary>
        ''' Columns in display order: select link, code, then description.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control17(ByVal __ctrl As DataControlFieldCollection)
            __ctrl.Add(__BuildControl__control18())
            __ctrl.Add(__BuildControl__control21())
            __ctrl.Add(__BuildControl__control22())
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control23(ByVal __ctrl As TableItemStyle)
            __ctrl.BackColor = System.Drawing.Color.FromArgb(28, 94, 85)
            __ctrl.Font.Bold = True
            __ctrl.ForeColor = System.Drawing.Color.White
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control24(ByVal __ctrl As TableItemStyle)
            __ctrl.BackColor = System.Drawing.Color.FromArgb(102, 102, 102)
            __ctrl.ForeColor = System.Drawing.Color.White
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control25(ByVal __ctrl As TableItemStyle)
            __ctrl.BackColor = System.Drawing.Color.FromArgb(197, 187, 175)
            __ctrl.Font.Bold = True
            __ctrl.ForeColor = System.Drawing.Color.FromArgb(51, 51, 51)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control26(ByVal __ctrl As TableItemStyle)
            __ctrl.BackColor = System.Drawing.Color.FromArgb(28, 94, 85)
            __ctrl.Font.Bold = True
            __ctrl.ForeColor = System.Drawing.Color.White
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control27(ByVal __ctrl As TableItemStyle)
            __ctrl.BackColor = System.Drawing.Color.FromArgb(124, 111, 87)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control28(ByVal __ctrl As TableItemStyle)
            __ctrl.BackColor = System.Drawing.Color.White
        End Sub

        ''' <summary>
        ''' Service-code lookup grid over SqlDataSource3, with paging and sorting like GridView2 and
        ''' its own empty-data text.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlGridView3() As GridView
            Dim ctrl As New GridView()
            GridView3 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "GridView3"
            ctrl.AllowPaging = True
            ctrl.AllowSorting = True
            ctrl.AutoGenerateColumns = False
            ctrl.CellPadding = 4
            ' Resolved by ID when the grid binds. SqlDataSource3 is added later, inside Panel4.
            ctrl.DataSourceID = "SqlDataSource3"
            ctrl.EmptyDataText = "No locations to look up"
            ctrl.Font.Names = New String() {"Verdana"}
            ctrl.Font.Size = FontUnit.Medium
            ctrl.ForeColor = System.Drawing.Color.FromArgb(51, 51, 51)
            ctrl.GridLines = GridLines.None
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin: 0 auto 0 auto; text-align: center")
            __BuildControl__control16(ctrl.RowStyle)
            __BuildControl__control17(ctrl.Columns)
            __BuildControl__control23(ctrl.FooterStyle)
            __BuildControl__control24(ctrl.PagerStyle)
            __BuildControl__control25(ctrl.SelectedRowStyle)
            __BuildControl__control26(ctrl.HeaderStyle)
            __BuildControl__control27(ctrl.EditRowStyle)
            __BuildControl__control28(ctrl.AlternatingRowStyle)
            Return ctrl
        End Function

        ''' <summary>
        ''' OK button of the service-code popup. ModalPopupExtender2 does not name it, so it posts
        ''' back, with validation off.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlOkLocButton() As Button
            Dim ctrl As New Button()
            OkLocButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "OkLocButton"
            ctrl.CausesValidation = False
            ctrl.Height = Unit.Pixel(35)
            ctrl.Text = "OK"
            ctrl.Width = Unit.Pixel(77)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlOkLocButton_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
            Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
            OkLocButton_RoundedCornersExtender = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "OkLocButton_RoundedCornersExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "OkLocButton"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlOkLocButton_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
            Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
            OkLocButton_DropShadowExtender = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "OkLocButton_DropShadowExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "OkLocButton"
            Return ctrl
        End Function

        ''' <summary>
        ''' Named by ModalPopupExtender2 as both its OK and its cancel control, so its click is
        ''' handled by that extender on the client.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCancelLocButton() As Button
            Dim ctrl As New Button()
            CancelLocButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CancelLocButton"
            ctrl.Height = Unit.Pixel(35)
            ctrl.Text = "Cancel"
            ctrl.Width = Unit.Pixel(77)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCancelLocButton_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
            Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
            CancelLocButton_RoundedCornersExtender = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CancelLocButton_RoundedCornersExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "CancelLocButton"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCancelLocButton_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
            Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
            CancelLocButton_DropShadowExtender = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CancelLocButton_DropShadowExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "CancelLocButton"
            Return ctrl
        End Function

        ''' <summary>
        ''' Selects every row of PROBLEM_CODE, code and description only, to feed GridView3.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlSqlDataSource3() As SqlDataSource
            Dim ctrl As New SqlDataSource()
            SqlDataSource3 = ctrl
            ctrl.ID = "SqlDataSource3"
            ctrl.SelectCommand = "SELECT [CODE], [DESCRIPTION] FROM [PROBLEM_CODE]"
            Return ctrl
        End Function

        ''' <summary>
        ''' Service-code popup. Drag bar Panel5, the grid, OK and Cancel buttons and the data source
        ''' are added in render order. Like Panel1, it starts with display:inherit and is hidden by
        ''' its extender.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlPanel4() As Panel
            Dim ctrl As New Panel()
            Panel4 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Panel4"
            ctrl.CssClass = "modalPopup"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display:inherit;")
            ctrl.Width = Unit.Pixel(492)
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            parser.AddParsedSubObject(__BuildControlPanel5())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div style=""width: 448px;"">" & vbCrLf & "                <br />" & vbCrLf & "                    "))
            parser.AddParsedSubObject(__BuildControlGridView3())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <p style=""text-align: center; height: 41px;"">" & vbCrLf & "                    "))
            parser.AddParsedSubObject(__BuildControlOkLocButton())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            parser.AddParsedSubObject(__BuildControlOkLocButton_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            parser.AddParsedSubObject(__BuildControlOkLocButton_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; &nbsp;" & vbCrLf & "                    "))
            parser.AddParsedSubObject(__BuildControlCancelLocButton())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            parser.AddParsedSubObject(__BuildControlCancelLocButton_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            parser.AddParsedSubObject(__BuildControlCancelLocButton_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(__BuildControlSqlDataSource3())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </p>" & vbCrLf & "            </div>" & vbCrLf & "        "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Message label of the confirmation popup. Text starts as the literal shown; once code
        ''' assigns Text, the new value is kept in view state across postbacks.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControllblWOCreatedMsg() As Label
            Dim ctrl As New Label()
            lblWOCreatedMsg = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblWOCreatedMsg"
            ctrl.Font.Bold = True
            ctrl.Font.Names = New String() {"Arial"}
            ctrl.Font.Size = FontUnit.XLarge
            ctrl.Text = "Work order xxx has been submitted"
            Return ctrl
        End Function

        ''' <summary>
        ''' Confirmation OK button. Validation is off and no extender names it, so it submits the
        ''' page normally.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlOkWOButton() As Button
            Dim ctrl As New Button()
            OkWOButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "OkWOButton"
            ctrl.CausesValidation = False
            ctrl.Height = Unit.Pixel(35)
            ctrl.Text = "OK"
            ctrl.Width = Unit.Pixel(77)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlOkWOButton_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
            Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
            OkWOButton_RoundedCornersExtender = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "OkWOButton_RoundedCornersExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "OkWOButton"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlOkWOButton_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
            Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
            OkWOButton_DropShadowExtender = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "OkWOButton_DropShadowExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "OkWOButton"
            Return ctrl
        End Function

        ''' <summary>
        ''' Confirmation popup holding the message label and the OK button; ModalPopupExtender3
        ''' names it as its popup.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlPanel6() As Panel
            Dim ctrl As New Panel()
            Panel6 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Panel6"
            ctrl.CssClass = "modalPopup"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display:inherit;")
            ctrl.Width = Unit.Pixel(492)
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div style=""width: 492px;"">" & vbCrLf & "                    "))
            parser.AddParsedSubObject(__BuildControllblWOCreatedMsg())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <br />" & vbCrLf & "                    <p style=""text-align: center; height: 41px;"">" & vbCrLf & "                    "))
            parser.AddParsedSubObject(__BuildControlOkWOButton())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            parser.AddParsedSubObject(__BuildControlOkWOButton_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            parser.AddParsedSubObject(__BuildControlOkWOButton_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </p>" & vbCrLf & "            </div>" & vbCrLf & "        "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds ContentPlaceHolder1: the heading, the bordered entry table, the navigation
        ''' buttons and the three popup panels. Each AddParsedSubObject call appends one child, so
        ''' the call order is the HTML order, and the literal strings carry the table tags between
        ''' the controls.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlContent2(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "    "))
            parser.AddParsedSubObject(__BuildControllblDetailsHdr())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />" & vbCrLf & "    "))
            parser.AddParsedSubObject(__BuildControlSqlDataSource1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf & "    <br style=""font-size: x-small"" />" & vbCrLf &
                "    <table cellpadding=""4"" cellspacing=""3"" class=""style1"" " & vbCrLf &
                "        style=""border-style: solid; border-color: #C0C0C0"" align=""center"">" & vbCrLf &
                "        <tr>" & vbCrLf & "            <td class=""style140"">" & vbCrLf & "                "))
            ' Each validator sits in the first cell of its row, before the label and input. It
            ' finds its box by ID when validating, so placement only decides where the error text
            ' appears.
            parser.AddParsedSubObject(__BuildControlCustomValidator1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style141"">" & vbCrLf &
                "                Customer </td>" & vbCrLf & "            <td class=""style142"">" & vbCrLf & vbCrLf &
                "                <div style=""display: none"">" & vbCrLf & "    " & vbCrLf & "    "))
            ' txtDeviceType lives in a display:none div together with two plain HTML buttons,
            ' btnOkay and btnCancel. Those buttons are markup only and raise no server events.
            parser.AddParsedSubObject(__BuildControltxtDeviceType())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                    <input id=""btnOkay"" value=""Done"" type=""button"" />" & vbCrLf &
                "                <input id=""btnCancel"" value=""Cancel"" type=""button"" />" & vbCrLf &
                "            </div>" & vbCrLf & vbCrLf & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControltxtCust())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                &nbsp;" & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControlbtnLookupCust())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & "                        </td>" & vbCrLf &
                "            <td class=""style143"">" & vbCrLf & "                &nbsp;</td>" & vbCrLf &
                "            <td class=""style144"">" & vbCrLf & "                &nbsp;</td>" & vbCrLf &
                "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style145"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControlCustomValidator3())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </td>" & vbCrLf & "            <td class=""style146"">" & vbCrLf &
                "                Name</td>" & vbCrLf & "            <td class=""style147"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControltxtName())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;" & vbCrLf & "                </td>" & vbCrLf &
                "            <td class=""style148"">" & vbCrLf & "                Contact</td>" & vbCrLf &
                "            <td class=""style149"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControltxtContact())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf &
                "            <td class=""style82"">" & vbCrLf & "                </td>" & vbCrLf &
                "            <td class=""style83"">" & vbCrLf & "                Address</td>" & vbCrLf &
                "            <td class=""style84"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControltxtAddr1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style132"">" & vbCrLf &
                "                Phone</td>" & vbCrLf & "            <td class=""style86"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControltxtPhone())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf &
                "            <td class=""style87"">" & vbCrLf & "                </td>" & vbCrLf &
                "            <td class=""style88"">" & vbCrLf & "                </td>" & vbCrLf &
                "            <td class=""style89"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControltxtAddr2())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style133"">" & vbCrLf &
                "                Email</td>" & vbCrLf & "            <td class=""style91"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControltxtEmail())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf &
                "            <td class=""style96"">" & vbCrLf & "                </td>" & vbCrLf &
                "            <td class=""style97"">" & vbCrLf & "                City/ST/Zip</td>" & vbCrLf &
                "            <td class=""style98"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControltxtCity())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;"))
            parser.AddParsedSubObject(__BuildControltxtST())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;"))
            parser.AddParsedSubObject(__BuildControltxtZip())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style95"">" & vbCrLf &
                "                </td>" & vbCrLf & "            <td class=""style99"">" & vbCrLf & "                                "))
            ' The three hidden holder boxes share one cell. With Visible False they add no markup
            ' there.
            parser.AddParsedSubObject(__BuildControltxtTaxCode())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            parser.AddParsedSubObject(__BuildControltxtTermsCode())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            parser.AddParsedSubObject(__BuildControltxtSalesRep())
            ' Static markup from the shared resource, 415 bytes from offset 19553. 19553 + 415 =
            ' 19968, exactly where the next resource literal begins, so the three resource
            ' literals read one run of the block in sequence.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19553, 415, True))
            parser.AddParsedSubObject(__BuildControlCustomValidator2())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style106"">" & vbCrLf &
                "                Svc code</td>" & vbCrLf & "            <td class=""style107"">" & vbCrLf & vbCrLf & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControltxtSvcCode())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                &nbsp;" & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControlbtnLookupSvcCode())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & "            </td>" & vbCrLf &
                "            <td class=""style134"">" & vbCrLf & "                Eqp Serial</td>" & vbCrLf &
                "            <td class=""style109"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControltxtEqpSerial())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf &
                "            <td class=""style111"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControlCustomValidator4())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </td>" & vbCrLf & "            <td class=""style112"">" & vbCrLf &
                "                Task Name</td>" & vbCrLf & "            <td class=""style113"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControltxtTaskName())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style135"">" & vbCrLf &
                "                Eqp Desc</td>" & vbCrLf & "            <td class=""style114"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControltxtEqpDesc())
            ' Second resource slice. 19968 + 419 = 20387, which is where the third slice starts.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19968, 419, True))
            ' The two hidden popup targets and all three modal extenders are placed inside this
            ' table cell. None of them has visible content, so their position does not change the
            ' layout.
            parser.AddParsedSubObject(__BuildControlhfForItemLookup())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControlhfForLocLookup())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "    "))
            parser.AddParsedSubObject(__BuildControlModalPopupExtender2())
            parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & vbCrLf & "    "))
            parser.AddParsedSubObject(__BuildControlModalPopupExtender1())
            parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & vbCrLf & "    "))
            parser.AddParsedSubObject(__BuildControlModalPopupExtender3())
            parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & " " & vbCrLf & "            </td>" & vbCrLf &
                "            <td class=""style12"">" & vbCrLf & "                Notes</td>" & vbCrLf &
                "            <td class=""style13"" colspan=""3"">" & vbCrLf & "    "))
            parser.AddParsedSubObject(__BuildControltxtNoteText())
            ' Third resource slice, 347 bytes from 20387, ending at 20734. It sits between the
            ' notes box and the Save button.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(20387, 347, True))
            parser.AddParsedSubObject(__BuildControlButtonSavePart())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControlButtonSavePart_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControlButtonSavePart_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </td>" & vbCrLf & "        </tr>" & vbCrLf & "        </table>" & vbCrLf &
                "    &nbsp;&nbsp;&nbsp;" & vbCrLf & "    <br />" & vbCrLf & vbCrLf & vbCrLf & "    &nbsp;"))
            ' The navigation buttons follow the table. Each extender is added directly after the
            ' button it names.
            parser.AddParsedSubObject(__BuildControlbtnBack())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(__BuildControlbtnBack_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(__BuildControlbtnBack_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "&nbsp;&nbsp;&nbsp;" & vbCrLf & "    "))
            parser.AddParsedSubObject(__BuildControlbtnLogout())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(__BuildControlbtnLogout_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(__BuildControlbtnLogout_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "&nbsp;" & vbCrLf & "    <br />" & vbCrLf & "    &nbsp;<br />" & vbCrLf & "        "))
            ' The popup panels come last, after the form. They are children of this content
            ' placeholder, not naming containers themselves, so IDs such as Panel1 and
            ' CancelButton used by the extenders resolve within one naming container.
            parser.AddParsedSubObject(__BuildControlPanelA())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbCrLf & "        " & vbCrLf & "        "))
            parser.AddParsedSubObject(__BuildControlPanel1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbCrLf & "    <br />" & vbCrLf & "                " & vbCrLf & "        "))
            parser.AddParsedSubObject(__BuildControlPanel4())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        " & vbCrLf & vbCrLf & "    <br />" & vbCrLf &
                "    <br />" & vbCrLf & "        " & vbCrLf & "        "))
            parser.AddParsedSubObject(__BuildControlPanel6())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        " & vbCrLf & vbCrLf & "    "))
        End Sub

        ''' <summary>
        ''' Sets page-level settings and registers the two content templates. The templates are only
        ''' recorded here; they are instantiated into the master page's placeholders later, when the
        ''' master page is applied.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As woenter_aspx)
            ' The names head and ContentPlaceHolder1 used below must match ContentPlaceHolder IDs
            ' in this master page; otherwise the framework throws when it applies the master.
            __ctrl.MasterPageFile = "~/MasterPage.master"
            __ctrl.Title = "ServicePoint Enter New WO"
            ' Applies the page's culture settings before any content is built, so work in the
            ' templates runs under that culture.
            Me.InitializeCulture()
            Me.AddContentTemplate("head", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent1)))
            Me.AddContentTemplate("ContentPlaceHolder1", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent2)))
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl("    " & vbCrLf & "    " & vbCrLf))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
        End Sub

        ''' <summary>
        ''' Called by the framework before Init. The base class runs first, then the resource
        ''' pointer is installed, the control tree is built and the file dependencies are
        ''' registered.
        ''' </summary>
        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Must come before tree building and rendering, because
            ' CreateResourceBasedLiteralControl and WriteUTF8ResourceString both read through this
            ' pointer.
            Me.SetStringResourcePointer(__stringResource, 0)
            ' Builds the page-level tree. The content builders run later, when their templates are
            ' instantiated.
            Me.__BuildControlTree(Me)
            ' Uses the list cached by the first constructor, so every instance reports the same
            ' dependencies.
            Me.AddWrappedFileDependencies(__fileDependencies)
        End Sub

        ''' <summary>
        ''' Returns a fixed value that the framework uses to identify this page type, for example
        ''' when it checks that posted view state belongs to the same page.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -889630072
        End Function

        ''' <summary>
        ''' Only delegates to the base page, which runs the whole page life cycle for the request.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
