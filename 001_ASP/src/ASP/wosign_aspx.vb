Imports System.Drawing
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    ''' <summary>
    ''' Page class that builds the signature-acceptance form in code and renders it by mixing
    ''' literal markup, slices of a shared string resource and the page's controls. The shared
    ''' fields below are filled once by the first instance and reused by every later request for
    ''' this page type.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class wosign_aspx
        Inherits Global.WOSign

        ''' <summary>
        ''' Set by the first constructor run so the resource read and dependency wrapping happen
        ''' once per application domain, not once per request.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the page's string resource; FrameworkInitialize points each instance at it, and
        ''' WriteUTF8ResourceString and CreateResourceBasedLiteralControl read offset-and-length
        ''' slices from it.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped list of the two source files; each instance adds it back in FrameworkInitialize
        ''' so a change to either file ties into this page's dependencies.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            ' Set before anything else so resource and dependency calls resolve against the page's
            ' own path.
            Me.AppRelativeVirtualPath = "~/WOSign.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' New String(1) gives two slots, one for the markup file and one for its code
                ' file.
                Dim dependencies As String() = New String(1) {}
                dependencies(0) = "~/WOSign.aspx"
                dependencies(1) = "~/WOSign.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is in seconds, so 30000000 allows roughly 347 days per request.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False means the page does not hook up Page_Load-style handlers by name, so any
        ''' page event handlers must be wired explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlMeta
            Dim meta As New HtmlMeta()
            ' HtmlMeta has no charset property, so the attribute is set through
            ' IAttributeAccessor; this tag is later wrapped in an HTML comment in the head.
            CType(meta, IAttributeAccessor).SetAttribute("charset", "utf-8")
            Return meta
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlTitle
            Dim title As New HtmlTitle()
            Dim parser As IParserAccessor = title
            ' The title text is added as a literal child, which HtmlTitle renders between its
            ' tags.
            parser.AddParsedSubObject(New LiteralControl("Accept Work Order Signature"))
            Return title
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlMeta
            Dim meta As New HtmlMeta()
            CType(meta, IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
            ' Sets the compatibility mode read by older Internet Explorer versions, matching the
            ' explanatory comment written before it in the head.
            meta.Content = "IE=edge,chrome=1"
            Return meta
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As HtmlMeta
            Dim meta As New HtmlMeta()
            ' Three separate viewport tags are built (this and the next two), and all three go
            ' into the head in order.
            meta.Name = "viewport"
            meta.Content = "initial-scale=1.0, target-densitydpi=device-dpi"
            Return meta
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As HtmlMeta
            Dim meta As New HtmlMeta()
            meta.Name = "viewport"
            meta.Content = "initial-scale=1.0, width=device-height"
            Return meta
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As HtmlMeta
            Dim meta As New HtmlMeta()
            meta.Name = "viewport"
            meta.Content = "initial-scale=1, maximum-scale=1"
            Return meta
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlHead1() As HtmlHead
            Dim head As New HtmlHead("head")
            ' The Head1 field is assigned before the ID so page code can reach the head control by
            ' that field.
            Head1 = head
            head.ID = "Head1"
            Dim parser As IParserAccessor = head
            ' The charset tag is placed between an opening and closing HTML comment, so browsers
            ' do not act on it.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<!--"))
            parser.AddParsedSubObject(__BuildControl__control2())
            parser.AddParsedSubObject(New LiteralControl("-->" & vbCrLf))
            parser.AddParsedSubObject(__BuildControl__control3())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<!-- Always force latest IE rendering engine (even in intranet) & Chrome Frame" & vbCrLf & "   Remove this if you use the .htaccess -->" & vbCrLf))
            parser.AddParsedSubObject(__BuildControl__control4())
            parser.AddParsedSubObject(__BuildControl__control5())
            parser.AddParsedSubObject(New LiteralControl("<!-- this is for mobile (Android) Chrome -->" & vbCrLf))
            parser.AddParsedSubObject(__BuildControl__control6())
            ' This literal opens an HTML comment without closing it, so whether the following
            ' viewport tag is live depends on the resource text appended after it.
            parser.AddParsedSubObject(New LiteralControl("<!--  mobile Safari, FireFox, Opera Mobile  -->" & vbCrLf & "<!--  Do not apply max-scale=1 to allow phone-sized sig pad to remain landscape sized " & vbCrLf))
            parser.AddParsedSubObject(__BuildControl__control7())
            ' Appends a 2424-character slice starting at offset 4174; it ends at 6598, exactly
            ' where the form's first resource slice begins.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4174, 2424, True))
            Return head
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblTitle() As Label
            Dim label As New Label()
            lblTitle = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "lblTitle"
            ' The title text is fixed here; anything per-order has to overwrite lblTitle.Text at
            ' run time.
            label.Text = "Work Order 12345 - Acme Company"
            CType(label, IAttributeAccessor).SetAttribute("style", "color: #000000; font-weight: 700")
            Return label
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlSigDataValidator() As RequiredFieldValidator
            Dim validator As New RequiredFieldValidator()
            SigDataValidator = validator
            validator.ApplyStyleSheetSkin(Me)
            validator.ID = "SigDataValidator"
            validator.ErrorMessage = "Signature is required"
            ' ControlToValidate is resolved by ID inside the form, so it must match the ID set on
            ' the signature text box.
            validator.ControlToValidate = "txtSigData"
            Return validator
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtSigData() As TextBox
            Dim textBox As New TextBox()
            txtSigData = textBox
            textBox.ApplyStyleSheetSkin(Me)
            textBox.ID = "txtSigData"
            ' Written as a plain HTML attribute on the rendered input, not as a page setting.
            CType(textBox, IAttributeAccessor).SetAttribute("ValidateRequest", "Disabled")
            textBox.Height = New Unit(22.0R, UnitType.Pixel)
            textBox.Width = New Unit(116.0R, UnitType.Pixel)
            textBox.EnableTheming = True
            ' View state is off, but the posted form value still repopulates Text on postback.
            textBox.EnableViewState = False
            Return textBox
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtSigImgData() As TextBox
            Dim textBox As New TextBox()
            txtSigImgData = textBox
            textBox.ApplyStyleSheetSkin(Me)
            textBox.ID = "txtSigImgData"
            CType(textBox, IAttributeAccessor).SetAttribute("ValidateRequest", "Disabled")
            textBox.Height = New Unit(22.0R, UnitType.Pixel)
            textBox.Width = New Unit(116.0R, UnitType.Pixel)
            textBox.EnableTheming = True
            textBox.EnableViewState = False
            ' Placing this box in the "sig" group keeps it apart from the default group that
            ' ButtonSign triggers.
            textBox.ValidationGroup = "sig"
            Return textBox
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtTypedName() As TextBox
            Dim textBox As New TextBox()
            txtTypedName = textBox
            textBox.ApplyStyleSheetSkin(Me)
            textBox.ID = "txtTypedName"
            textBox.Width = New Unit(263.0R, UnitType.Pixel)
            textBox.Height = New Unit(30.0R, UnitType.Pixel)
            ' The NameValidator built next points at this box's ID.
            Return textBox
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlNameValidator() As RequiredFieldValidator
            Dim validator As New RequiredFieldValidator()
            NameValidator = validator
            validator.ApplyStyleSheetSkin(Me)
            validator.ID = "NameValidator"
            validator.ControlToValidate = "txtTypedName"
            validator.ErrorMessage = "Name is required"
            ' It has no ValidationGroup, so like SigDataValidator it runs on buttons whose
            ' CausesValidation is left at True, such as ButtonSign.
            Return validator
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonSign() As Button
            Dim button As New Button()
            ButtonSign = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "ButtonSign"
            button.BackColor = Color.FromArgb(213, 240, 244)
            Dim fontNames As String() = New String(0) {}
            fontNames(0) = "Times New Roman"
            button.Font.Names = fontNames
            button.Font.Size = FontUnit.Large
            button.Height = New Unit(44.0R, UnitType.Pixel)
            button.Width = New Unit(265.0R, UnitType.Pixel)
            button.Text = "Accept signature"
            ' The client script runs ExtractSignature first; returning true lets the browser go
            ' ahead with the submit.
            button.OnClientClick = "ExtractSignature(); return true;"
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonClear() As Button
            Dim button As New Button()
            ButtonClear = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "ButtonClear"
            button.BackColor = Color.FromArgb(213, 240, 244)
            Dim fontNames As String() = New String(0) {}
            fontNames(0) = "Times New Roman"
            button.Font.Names = fontNames
            button.Font.Size = FontUnit.Large
            button.Height = New Unit(44.0R, UnitType.Pixel)
            button.Text = "Clear"
            ' Turned off so clearing works even when name or signature is empty.
            button.CausesValidation = False
            button.Width = New Unit(125.0R, UnitType.Pixel)
            ' Returning false cancels the browser submit, so clearing stays on the client with no
            ' postback.
            button.OnClientClick = "ClearSignature(); return false;"
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonCancel() As Button
            Dim button As New Button()
            ButtonCancel = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "ButtonCancel"
            button.BackColor = Color.FromArgb(213, 240, 244)
            Dim fontNames As String() = New String(0) {}
            fontNames(0) = "Times New Roman"
            button.Font.Names = fontNames
            button.Font.Size = FontUnit.Large
            button.Height = New Unit(44.0R, UnitType.Pixel)
            button.Text = "Cancel"
            ' With validation off, Cancel can post back even if both required fields are empty.
            button.CausesValidation = False
            button.Width = New Unit(126.0R, UnitType.Pixel)
            ' Unlike Clear, this returns true so the page posts back after ClearSigTextFld runs.
            button.OnClientClick = "ClearSigTextFld(); return true;"
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlfrmWOSign() As HtmlForm
            Dim form As New HtmlForm()
            frmWOSign = form
            form.ID = "frmWOSign"
            Dim titleLabel As Label = __BuildControllblTitle()
            Dim parser As IParserAccessor = form
            ' The order of these additions fixes each control's index, 0 for lblTitle through 8
            ' for ButtonCancel, which __RenderfrmWOSign relies on; inserting or reordering one
            ' shifts every later index.
            parser.AddParsedSubObject(titleLabel)
            parser.AddParsedSubObject(__BuildControlSigDataValidator())
            parser.AddParsedSubObject(__BuildControltxtSigData())
            parser.AddParsedSubObject(__BuildControltxtSigImgData())
            parser.AddParsedSubObject(__BuildControltxtTypedName())
            parser.AddParsedSubObject(__BuildControlNameValidator())
            parser.AddParsedSubObject(__BuildControlButtonSign())
            parser.AddParsedSubObject(__BuildControlButtonClear())
            parser.AddParsedSubObject(__BuildControlButtonCancel())
            ' Replaces the form's normal child rendering with __RenderfrmWOSign, so controls
            ' appear only where that method renders them.
            form.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderfrmWOSign))
            Return form
        End Function

        ''' <summary>
        ''' parameterContainer is the form; each Controls(n) call renders the control added at
        ''' position n, with literal markup or resource slices between them.
        ''' </summary>
        Private Sub __RenderfrmWOSign(__w As HtmlTextWriter, parameterContainer As Control)
            __w.Write(vbCrLf & vbCrLf & "</div>" & vbCrLf & "<div id=""content"">" & vbCrLf & vbTab & "<div id=""signatureparent"">" & vbCrLf & vbTab & vbTab & "<div class=""style19"">" & vbCrLf & "            <table class=""style20"">" & vbCrLf & "                <tr>" & vbCrLf & "                    <td class=""style21"" colspan=""2"">" & vbCrLf & "                        &nbsp;")
            parameterContainer.Controls(0).RenderControl(__w)
            ' Resource slices run back to back: 6598+268=6866, 6866+435=7301, 7301+399=7700 and
            ' 7700+7659=15359, so each starts where the previous one ended.
            Me.WriteUTF8ResourceString(__w, 6598, 268, True)
            parameterContainer.Controls(1).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 6866, 435, True)
            parameterContainer.Controls(2).RenderControl(__w)
            __w.Write(vbCrLf & "        ")
            ' Index 3 is txtSigImgData, rendered right after txtSigData with only whitespace
            ' between them.
            parameterContainer.Controls(3).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 7301, 399, True)
            parameterContainer.Controls(4).RenderControl(__w)
            __w.Write(vbCrLf & "                        </td>" & vbCrLf & "            <td class=""style15"">" & vbCrLf & "                ")
            ' Index 5 is NameValidator, placed in its own cell beside the name box.
            parameterContainer.Controls(5).RenderControl(__w)
            __w.Write(vbCrLf & "                        </td>" & vbCrLf & "        </tr>" & vbCrLf & "        </table>" & vbCrLf & "    <table cellpadding="".5"" cellspacing="".5"" class=""style1"" " & vbCrLf & "        style="""" align=""center"">" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style16"">" & vbCrLf & "         ")
            parameterContainer.Controls(6).RenderControl(__w)
            __w.Write(vbCrLf & "             " & vbCrLf & "            </td>" & vbCrLf & "            <td class=""style16"">" & vbCrLf & "            " & vbCrLf & "                ")
            parameterContainer.Controls(7).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & "        </td>" & vbCrLf & "            <td class=""style17"">" & vbCrLf & "                ")
            ' Index 8 is ButtonCancel, the last control; everything after it comes from the
            ' resource and the ClientID.
            parameterContainer.Controls(8).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 7700, 7659, True)
            ' Writes the rendered id of txtSigImgData between two resource slices, so the text
            ' around it can refer to that element even if naming containers change its id.
            __w.Write(txtSigImgData.ClientID)
            Me.WriteUTF8ResourceString(__w, 15359, 459, True)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(__ctrl As wosign_aspx)
            ' Runs before any control is created so culture settings are in place while the tree
            ' is built.
            InitializeCulture()
            Dim parser As IParserAccessor = __ctrl
            ' The top-level order is doctype and html opening, head, body opening, form, then
            ' closing tags; the page renders its children in this order.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            Dim headControl As HtmlHead = __BuildControlHead1()
            parser.AddParsedSubObject(headControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            Dim formControl As HtmlForm = __BuildControlfrmWOSign()
            parser.AddParsedSubObject(formControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>"))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Must come before __BuildControlTree because the head reads a resource slice through
            ' this pointer while it is being built.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            ' Adds the dependency list wrapped once in the constructor to this instance.
            Me.AddWrappedFileDependencies(__fileDependencies)
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' A fixed number the page framework uses to tie posted view state to this page type;
            ' changing it makes view state posted under the old value fail to validate.
            Return 944833273
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
            ' Defers entirely to the base Page, which runs the lifecycle starting with
            ' FrameworkInitialize.
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
