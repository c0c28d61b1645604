Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' Master page that builds its control tree in code: FrameworkInitialize first points the page
    ''' at the shared string resource and then calls __BuildControlTree. That method attaches the
    ''' head and the form as the only two children. It then installs __Render__control1, which
    ''' writes the static markup and script around those two children. The named fields (head,
    ''' Image1, form1 and the rest) are assigned as each control is built, so they are usable from
    ''' Page_Load onward.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class masterpage_master
        Inherits Global.MasterPage

        ''' <summary>
        ''' Templates for the two placeholders; each build method overwrites its field from
        ''' ContentTemplates when a content page supplies one.
        ''' </summary>
        Private __Template_head As ITemplate
        Private __Template_ContentPlaceHolder1 As ITemplate
        ''' <summary>
        ''' Shared by every instance: only the first constructor call reads the resource, and later
        ''' instances reuse the same object.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/MasterPage.master"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                __initialized = True
            End If
            ' Names under which content pages may supply Content blocks; the build methods look
            ' templates up in ContentTemplates by the matching IDs.
            ContentPlaceHolders.Add("head")
            ContentPlaceHolders.Add("contentplaceholder1")
        End Sub

        <TemplateInstanceAttribute(TemplateInstance.Single)>
        <TemplateContainer(GetType(System.Web.UI.MasterPage))>
        Public Overridable Property Template_head() As ITemplate
            Get
                Return __Template_head
            End Get
            Set(ByVal value As ITemplate)
                __Template_head = value
            End Set
        End Property

        <TemplateContainer(GetType(System.Web.UI.MasterPage))>
        <TemplateInstanceAttribute(TemplateInstance.Single)>
        Public Overridable Property Template_ContentPlaceHolder1() As ITemplate
            Get
                Return __Template_ContentPlaceHolder1
            End Get
            Set(ByVal value As ITemplate)
                __Template_ContentPlaceHolder1 = value
            End Set
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlMeta
            Dim meta As New HtmlMeta()
            Dim accessor As IAttributeAccessor = meta
            ' Written as a raw attribute, so it renders exactly as http-equiv="X-UA-Compatible".
            accessor.SetAttribute("http-equiv", "X-UA-Compatible")
            meta.Content = "IE=edge,chrome=1"
            Return meta
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlMeta
            Dim meta As New HtmlMeta()
            meta.Name = "viewport"
            ' Three viewport meta tags are emitted in order (this one, control5, control6); all
            ' three render, none replaces another.
            meta.Content = "initial-scale=1.0, target-densitydpi=device-dpi"
            Return meta
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As HtmlMeta
            Dim meta As New HtmlMeta()
            meta.Name = "viewport"
            meta.Content = "initial-scale=1.0, width=device-height"
            Return meta
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As HtmlMeta
            Dim meta As New HtmlMeta()
            meta.Name = "viewport"
            meta.Content = "initial-scale=1, maximum-scale=1"
            Return meta
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As HtmlTitle
            Dim title As New HtmlTitle()
            Dim parser As IParserAccessor = title
            ' Placeholder text rendered inside the title element.
            parser.AddParsedSubObject(New LiteralControl("Untitled Page"))
            Return title
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhead() As ContentPlaceHolder
            Dim holder As New ContentPlaceHolder()
            ' Field assigned before the ID and content are set, so the master's head reference
            ' always points at the live placeholder.
            head = holder
            holder.ID = "head"
            If ContentTemplates IsNot Nothing Then
                __Template_head = CType(ContentTemplates("head"), ITemplate)
            End If
            ' When ContentTemplates is Nothing, a template set earlier through Template_head is
            ' still honored; with no template at all, only whitespace is rendered.
            If __Template_head IsNot Nothing Then
                __Template_head.InstantiateIn(holder)
            Else
                Dim parser As IParserAccessor = holder
                parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            End If
            Return holder
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlHead
            ' Children are added in the same order they render: comment text, the compatibility
            ' meta, the three viewport metas with their comments, the title, the head placeholder,
            ' then a resource slice.
            Dim header As New HtmlHead("head")
            Dim compatibleMeta, viewportMeta, androidMeta, mobileMeta As HtmlMeta
            Dim title As HtmlTitle
            Dim headHolder As ContentPlaceHolder
            Dim parser As IParserAccessor = header
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<!-- Always force latest IE rendering engine (even in intranet) & Chrome Frame" & vbCrLf & "   Remove this if you use the .htaccess -->" & vbCrLf))
            compatibleMeta = __BuildControl__control3()
            parser.AddParsedSubObject(compatibleMeta)
            viewportMeta = __BuildControl__control4()
            parser.AddParsedSubObject(viewportMeta)
            parser.AddParsedSubObject(New LiteralControl("<!-- this is for mobile (Android) Chrome -->" & vbCrLf))
            androidMeta = __BuildControl__control5()
            parser.AddParsedSubObject(androidMeta)
            parser.AddParsedSubObject(New LiteralControl("<!--  mobile Safari, FireFox, Opera Mobile  -->" & vbCrLf))
            mobileMeta = __BuildControl__control6()
            parser.AddParsedSubObject(mobileMeta)
            parser.AddParsedSubObject(New LiteralControl("<!--  mobile Safari, FireFox, Opera Mobile  -->" & vbCrLf & "    "))
            title = __BuildControl__control7()
            parser.AddParsedSubObject(title)
            headHolder = __BuildControlhead()
            parser.AddParsedSubObject(headHolder)
            ' Slice of the shared string resource at offset 0, length 1575; the next slice, in the
            ' session panel, starts right after it at 1575.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 1575, True))
            Return header
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlImage1() As System.Web.UI.WebControls.Image
            Dim bannerImage As New System.Web.UI.WebControls.Image()
            Image1 = bannerImage
            ' Skin is applied before ID and properties, so the explicit values below win over any
            ' skin values.
            bannerImage.ApplyStyleSheetSkin(Me.Page)
            bannerImage.ID = "Image1"
            ' Default banner; MasterPage.Page_Load may replace or clear this URL from the
            ' BannerImage setting.
            bannerImage.ImageUrl = "~/TopBannerImage.jpg"
            Dim accessor As IAttributeAccessor = bannerImage
            accessor.SetAttribute("style", "text-align: center")
            Return bannerImage
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlToolkitScriptManager1() As AjaxControlToolkit.ToolkitScriptManager
            Dim manager As New AjaxControlToolkit.ToolkitScriptManager()
            ToolkitScriptManager1 = manager
            manager.ApplyStyleSheetSkin(Me.Page)
            manager.ID = "ToolkitScriptManager1"
            manager.CombineScripts = False
            ' Lets page script call server page methods through the script manager's proxy.
            manager.EnablePageMethods = True
            Return manager
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlContentPlaceHolder1() As ContentPlaceHolder
            Dim holder As New ContentPlaceHolder()
            ContentPlaceHolder1 = holder
            holder.ID = "ContentPlaceHolder1"
            If ContentTemplates IsNot Nothing Then
                __Template_ContentPlaceHolder1 = CType(ContentTemplates("ContentPlaceHolder1"), ITemplate)
            End If
            If __Template_ContentPlaceHolder1 IsNot Nothing Then
                __Template_ContentPlaceHolder1.InstantiateIn(holder)
            Else
                Dim parser As IParserAccessor = holder
                parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbCrLf & "        "))
            End If
            Return holder
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnPreserveSession() As Button
            Dim preserveButton As New Button()
            btnPreserveSession = preserveButton
            preserveButton.ApplyStyleSheetSkin(Me.Page)
            preserveButton.ID = "btnPreserveSession"
            ' Clicking it does not run validators on the content page, so an invalid form cannot
            ' block keeping the session alive.
            preserveButton.CausesValidation = False
            preserveButton.Height = New Unit(35.0, UnitType.Pixel)
            preserveButton.Text = "   Preserve Session   "
            Return preserveButton
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlpnlSessionTimeout() As Panel
            Dim timeoutPanel As New Panel()
            pnlSessionTimeout = timeoutPanel
            timeoutPanel.ApplyStyleSheetSkin(Me.Page)
            timeoutPanel.ID = "pnlSessionTimeout"
            Dim accessor As IAttributeAccessor = timeoutPanel
            ' Panel starts hidden; the modal popup extender shows it when the idle warning fires.
            accessor.SetAttribute("style", "display: none;")
            Dim preserveButton As Button
            Dim parser As IParserAccessor
            timeoutPanel.Width = New Unit(500.0, UnitType.Pixel)
            timeoutPanel.BackColor = System.Drawing.Color.FromArgb(204, 204, 204)
            timeoutPanel.Font.Size = FontUnit.Medium
            timeoutPanel.CssClass = "modalPopup"
            parser = timeoutPanel
            ' Resource slice at 1575 with length 305, directly after the head's slice (0 + 1575).
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1575, 305, True))
            preserveButton = __BuildControlbtnPreserveSession()
            parser.AddParsedSubObject(preserveButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "           </p>" & vbCrLf & "         "))
            Return timeoutPanel
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlmpeSessionTimeout() As AjaxControlToolkit.ModalPopupExtender
            Dim extender As New AjaxControlToolkit.ModalPopupExtender()
            mpeSessionTimeout = extender
            extender.ApplyStyleSheetSkin(Me.Page)
            extender.ID = "mpeSessionTimeout"
            ' Target and popup are the same panel. The popup is opened from script through
            ' BehaviorID mdlSessionTimeout ($find("mdlSessionTimeout").show() in the rendered
            ' script) rather than by a click on another control.
            extender.TargetControlID = "pnlSessionTimeout"
            extender.BackgroundCssClass = "TimeoutBackground"
            extender.BehaviorID = "mdlSessionTimeout"
            extender.DropShadow = True
            ' OK and Cancel both map to the preserve button, and both run PreserveSession(), which
            ' the render method defines to reset the timer and hide this popup.
            extender.OkControlID = "btnPreserveSession"
            extender.OnOkScript = "PreserveSession()"
            extender.PopupControlID = "pnlSessionTimeout"
            extender.CancelControlID = "btnPreserveSession"
            extender.OnCancelScript = "PreserveSession()"
            Return extender
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim pageForm As New HtmlForm()
            form1 = pageForm
            pageForm.ID = "form1"
            Dim bannerImage As System.Web.UI.WebControls.Image
            Dim manager As AjaxControlToolkit.ToolkitScriptManager
            Dim contentHolder As ContentPlaceHolder
            Dim timeoutPanel As Panel
            Dim extender As AjaxControlToolkit.ModalPopupExtender
            Dim parser As IParserAccessor = pageForm
            ' Markup and controls are added in render order: banner paragraph, script manager,
            ' content div, timeout panel, extender.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <p style=""text-align: center;"">" & vbCrLf & "        "))
            bannerImage = __BuildControlImage1()
            parser.AddParsedSubObject(bannerImage)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            ' Script manager comes before the extender in the form, matching the order the Ajax
            ' toolkit controls are added.
            manager = __BuildControlToolkitScriptManager1()
            parser.AddParsedSubObject(manager)
            parser.AddParsedSubObject(New LiteralControl("                    " & vbCrLf & "    </p>" & vbCrLf & "    <div style=""text-align: center; margin: 0 auto 0 auto;"" >" & vbCrLf & "        "))
            contentHolder = __BuildControlContentPlaceHolder1()
            parser.AddParsedSubObject(contentHolder)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & vbCrLf))
            timeoutPanel = __BuildControlpnlSessionTimeout()
            parser.AddParsedSubObject(timeoutPanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "         "))
            extender = __BuildControlmpeSessionTimeout()
            parser.AddParsedSubObject(extender)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & " <center>" & vbCrLf & "</center>" & vbCrLf & "    "))
            Return pageForm
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As masterpage_master)
            Dim header As HtmlHead = __BuildControl__control2()
            Dim pageForm As HtmlForm
            Dim parser As IParserAccessor = __ctrl
            ' Head is child 0 and the form child 1; __Render__control1 reads them by these
            ' indexes, so the order must not change.
            parser.AddParsedSubObject(header)
            pageForm = __BuildControlform1()
            parser.AddParsedSubObject(pageForm)
            ' Replaces normal child rendering: only what __Render__control1 writes is output for
            ' this master.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
        End Sub

        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            ' Slice at 1880 = 1575 + 305, continuing the resource slices in sequence; the later
            ' slices are 2187 (1880 + 307), 2536 (2187 + 349) and 3269 (2536 + 733).
            Me.WriteUTF8ResourceString(__w, 1880, 307, True)
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & "<body>" & vbCrLf & "    ")
            parameterContainer.Controls(1).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 2187, 349, True)
            ' Config values are written as raw text into script string literals: the preceding
            ' resource text opens the quote and the following literal closes it with "';". A
            ' missing key writes nothing, leaving an empty string.
            __w.Write(System.Configuration.ConfigurationManager.AppSettings("SessionTimeoutWarning"))
            __w.Write("';" & vbCrLf & "    millisecTimeOut = '")
            __w.Write(System.Configuration.ConfigurationManager.AppSettings("SessionTimeout"))
            Me.WriteUTF8ResourceString(__w, 2536, 733, True)
            ' Session Tech_ID is placed into the script; when it is absent, the script sees an
            ' empty username and the idle checks skip both the redirect and the popup.
            __w.Write(Me.Session("Tech_ID"))
            Me.WriteUTF8ResourceString(__w, 3269, 340, True)
            __w.Write(Me.Session("Tech_ID"))
            ' Redirect to Timeout.aspx happens only when the script's username is non-empty.
            __w.Write("';" & vbCrLf & "    if (username > """") {" & vbCrLf & "        //only do if logged in" & vbCrLf & "        window.location.href = 'Timeout.aspx';" & vbCrLf & "    }" & vbCrLf & "}" & vbCrLf & vbCrLf & "function DisplayIdleWarning()" & vbCrLf & "{" & vbCrLf & "    var username = '")
            __w.Write(Me.Session("Tech_ID"))
            ' PreserveSession is the script named by OnOkScript and OnCancelScript; it calls
            ' resetTimer and hides the popup found by mdlSessionTimeout.
            __w.Write("';" & vbCrLf & "    if (username > """") {" & vbCrLf & "        $find(""mdlSessionTimeout"").show();" & vbCrLf & "    }" & vbCrLf & "}" & vbCrLf & vbCrLf & "function PreserveSession() {" & vbCrLf & "    resetTimer();" & vbCrLf & "    $find(""mdlSessionTimeout"").hide();" & vbCrLf & "}" & vbCrLf & vbCrLf & "</script>" & vbCrLf)
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Must run before __BuildControlTree, because building the head and panel reads slices
            ' from this resource.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
        End Sub
    End Class
End Namespace
