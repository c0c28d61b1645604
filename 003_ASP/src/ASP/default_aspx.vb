Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' Builds the server control tree for the login page at ~/Default.aspx on top of the Home
    ''' class. The constructor caches shared data once. FrameworkInitialize lays out the page and
    ''' registers its two content templates. Each __BuildControl method creates one control, stores
    ''' it in the page member of the same name so other page code can reach it by name, and sets its
    ''' properties. Children are appended in render order, so moving a call moves that control's
    ''' place in the HTML.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class default_aspx
        Inherits Global.Home

        ''' <summary>
        ''' Set once the first instance has filled the two shared fields below; every later instance
        ''' skips that work and reuses them.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Handle to the page's string resource. It is read once in the constructor and handed to
        ''' SetStringResourcePointer for each instance, so resource-based literals can take their
        ''' text from it.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped list of the files this page depends on, built from the four paths in the
        ''' constructor and attached to each instance in FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' Runs for every request, because each request gets a new page instance. Only the first
        ''' pass reads the string resource and builds the dependency list, since both are the same
        ''' for every instance.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            ' Set before anything else so that app-relative paths, such as the master page file
            ' and the hyperlink's ~/Default.aspx, resolve against this page's location.
            Me.AppRelativeVirtualPath = "~/Default.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' Ties the page to its own markup and code file and to the master page's markup
                ' and code file, so editing the master page also counts as a change to this page.
                Dim dependencies As String() = New String() {"~/Default.aspx", "~/MasterPage.master", "~/MasterPage.master.vb", "~/Default.aspx.vb"}
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                ' The flag is set last, so the shared fields are filled before any later instance
                ' treats them as ready.
                __initialized = True
            End If
            ' ScriptTimeout is measured in seconds, so 30000000 is about 347 days (30000000 /
            ' 86400 ≈ 347.2). In practice the request is not cut short by this time-out.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False turns off wiring of page event handlers by method name, such as
        ''' Page_Load. Page events therefore reach code only through handlers attached explicitly,
        ''' for example with Handles clauses.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Fills the "head" placeholder with a single literal whose text is a slice of the shared
        ''' string resource: 1086 characters starting at offset 0. It relies on
        ''' SetStringResourcePointer having already run in FrameworkInitialize.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlContent1(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 1086, True))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlLabel1() As Label
            Dim __ctrl As New Label()
            ' Stores the new instance in the page's Label1 member before configuring it, which is
            ' how other page code reaches the control. Every builder below follows this same
            ' pattern.
            Label1 = __ctrl
            __ctrl.TemplateControl = Me
            ' The theme's skin is applied before the properties below are set, so any value set
            ' here overrides the skin's value for the same property.
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Label1"
            __ctrl.Font.Names = New String() {"Verdana"}
            __ctrl.Font.Size = FontUnit.Large
            __ctrl.Text = "Welcome to the ServicePoint web portal.  Please login below."
            ' The inline style repeats the large font size already set through Font.Size, so
            ' changing only one of them leaves the two settings disagreeing.
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "font-size: large")
            Return __ctrl
        End Function

        ''' <summary>
        ''' This is the first of ten labels built the same way: lblCompDB1 to lblCompDB5 and
        ''' lblCompName1 to lblCompName5. With Visible = False a server control renders no HTML, yet
        ''' its Text is still kept in view state. These labels can therefore hold values across
        ''' postbacks without appearing on the page.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControllblCompDB1() As Label
            Dim __ctrl As New Label()
            lblCompDB1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblCompDB1"
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblCompDB2() As Label
            Dim __ctrl As New Label()
            lblCompDB2 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblCompDB2"
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblCompDB3() As Label
            Dim __ctrl As New Label()
            lblCompDB3 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblCompDB3"
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblCompDB4() As Label
            Dim __ctrl As New Label()
            lblCompDB4 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblCompDB4"
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblCompDB5() As Label
            Dim __ctrl As New Label()
            lblCompDB5 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblCompDB5"
            __ctrl.Visible = False
            Return __ctrl
        End Function

        ''' <summary>
        ''' The second group of five hidden labels sits in PanelUserLogin directly after lblCompDB5
        ''' and, like those, renders nothing while hidden.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControllblCompName1() As Label
            Dim __ctrl As New Label()
            lblCompName1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblCompName1"
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblCompName2() As Label
            Dim __ctrl As New Label()
            lblCompName2 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblCompName2"
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblCompName3() As Label
            Dim __ctrl As New Label()
            lblCompName3 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblCompName3"
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblCompName4() As Label
            Dim __ctrl As New Label()
            lblCompName4 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblCompName4"
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblCompName5() As Label
            Dim __ctrl As New Label()
            lblCompName5 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblCompName5"
            __ctrl.Visible = False
            Return __ctrl
        End Function

        ''' <summary>
        ''' Caption for the user ID box. The style26 class is shared by the inputs, buttons and
        ''' panels of this form, so editing that CSS rule changes all of them together.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControllblUserID() As Label
            Dim __ctrl As New Label()
            lblUserID = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblUserID"
            __ctrl.Font.Names = New String() {"Verdana"}
            __ctrl.Font.Size = FontUnit.XLarge
            __ctrl.Text = "User ID"
            __ctrl.CssClass = "style26"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Its ID is the string that CustomValidator1 names in ControlToValidate, so renaming this
        ''' control requires changing that string too.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtUserID() As TextBox
            Dim __ctrl As New TextBox()
            txtUserID = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "txtUserID"
            __ctrl.Font.Names = New String() {"Times New Roman"}
            __ctrl.Font.Size = FontUnit.XLarge
            ' The 216-pixel width matches txtPwd and DropDownList1, which keeps the three input
            ' columns the same width in the table.
            __ctrl.Width = New Unit(216.0R, UnitType.Pixel)
            __ctrl.CssClass = "style26"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Only ControlToValidate and the message are set here. ValidateEmptyText stays at its
        ''' default of False, so when txtUserID is empty the custom check does not run and the
        ''' validator counts as valid.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCustomValidator1() As CustomValidator
            Dim __ctrl As New CustomValidator()
            CustomValidator1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CustomValidator1"
            __ctrl.ControlToValidate = "txtUserID"
            ' No separate Text is set, so the validator shows this ErrorMessage in its own place
            ' when the check fails.
            __ctrl.ErrorMessage = "Invalid info entered"
            __ctrl.Font.Size = FontUnit.Large
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "text-align: left")
            __ctrl.CssClass = "style26"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblPwd() As Label
            Dim __ctrl As New Label()
            lblPwd = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblPwd"
            __ctrl.Font.Names = New String() {"Verdana"}
            __ctrl.Font.Size = FontUnit.XLarge
            __ctrl.Text = "Password"
            __ctrl.CssClass = "style26"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtPwd() As TextBox
            Dim __ctrl As New TextBox()
            txtPwd = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "txtPwd"
            __ctrl.Font.Names = New String() {"Times New Roman"}
            __ctrl.Font.Size = FontUnit.XLarge
            __ctrl.Width = New Unit(216.0R, UnitType.Pixel)
            ' In password mode the TextBox does not write its value back into the rendered HTML,
            ' so the box comes back empty after every postback.
            __ctrl.TextMode = TextBoxMode.Password
            __ctrl.CssClass = "style26"
            Return __ctrl
        End Function

        ''' <summary>
        ''' A plain Button posts the form back. CausesValidation keeps its default of True, so the
        ''' page's validators, including CustomValidator1, run before its click handler.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonSubmit() As Button
            Dim __ctrl As New Button()
            ButtonSubmit = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "ButtonSubmit"
            ' Light blue-green background (RGB 213, 240, 244), the same colour ButtonContinue
            ' uses.
            __ctrl.BackColor = System.Drawing.Color.FromArgb(213, 240, 244)
            __ctrl.Font.Names = New String() {"Arial"}
            __ctrl.Font.Size = FontUnit.Large
            __ctrl.Height = New Unit(38.0R, UnitType.Pixel)
            __ctrl.Text = "Submit"
            __ctrl.Width = New Unit(112.0R, UnitType.Pixel)
            __ctrl.CssClass = "style26"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Extenders attach client-side behaviour to the control named in TargetControlID. The
        ''' target is looked up by that ID string, so renaming ButtonSubmit requires changing this
        ''' string too.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonSubmit_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
            Dim __ctrl As New AjaxControlToolkit.DropShadowExtender()
            ButtonSubmit_DropShadowExtender = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "ButtonSubmit_DropShadowExtender"
            __ctrl.Enabled = True
            __ctrl.TargetControlID = "ButtonSubmit"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonSubmit_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
            Dim __ctrl As New AjaxControlToolkit.RoundedCornersExtender()
            ButtonSubmit_RoundedCornersExtender = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "ButtonSubmit_RoundedCornersExtender"
            __ctrl.Enabled = True
            __ctrl.TargetControlID = "ButtonSubmit"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblCompany() As Label
            Dim __ctrl As New Label()
            lblCompany = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblCompany"
            __ctrl.Font.Names = New String() {"Verdana"}
            __ctrl.Font.Size = FontUnit.XLarge
            __ctrl.Text = "Company"
            __ctrl.CssClass = "style26"
            Return __ctrl
        End Function

        ''' <summary>
        ''' First of the two items in DropDownList1. Selected = True makes it the item shown before
        ''' the user picks one; no text or value is given to it here.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As ListItem
            Dim __ctrl As New ListItem()
            __ctrl.Selected = True
            Return __ctrl
        End Function

        ''' <summary>
        ''' Second item, left unselected and, like the first, given no text or value here.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As ListItem
            Dim __ctrl As New ListItem()
            Return __ctrl
        End Function

        ''' <summary>
        ''' Adds the two items in order, so the selected item is at index 0 and the other at index
        ''' 1.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As ListItemCollection)
            Dim firstItem As ListItem = Me.__BuildControl__control3()
            __ctrl.Add(firstItem)
            Dim secondItem As ListItem = Me.__BuildControl__control4()
            __ctrl.Add(secondItem)
        End Sub

        ''' <summary>
        ''' Company picker in the third row of the login table. lblCompanyValidate sits in the next
        ''' cell, hidden by default.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlDropDownList1() As DropDownList
            Dim __ctrl As New DropDownList()
            DropDownList1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "DropDownList1"
            __ctrl.Font.Names = New String() {"Times New Roman"}
            __ctrl.Font.Size = FontUnit.Large
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 0px")
            __ctrl.Width = New Unit(216.0R, UnitType.Pixel)
            ' Items are added after the list's own properties are set, by passing its Items
            ' collection to the helper.
            Me.__BuildControl__control2(__ctrl.Items)
            Return __ctrl
        End Function

        ''' <summary>
        ''' Although it is placed in the company row's last cell, this extender targets
        ''' ButtonSubmit, just as ButtonSubmit_DropShadowExtender does. The target is found by ID,
        ''' not by position in the markup.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlDropShadowExtender1() As AjaxControlToolkit.DropShadowExtender
            Dim __ctrl As New AjaxControlToolkit.DropShadowExtender()
            DropShadowExtender1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "DropShadowExtender1"
            __ctrl.Enabled = True
            __ctrl.TargetControlID = "ButtonSubmit"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Also targets ButtonSubmit by ID, so moving this extender within the markup does not
        ''' change which control it decorates.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlRoundedCornersExtender1() As AjaxControlToolkit.RoundedCornersExtender
            Dim __ctrl As New AjaxControlToolkit.RoundedCornersExtender()
            RoundedCornersExtender1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RoundedCornersExtender1"
            __ctrl.Enabled = True
            __ctrl.TargetControlID = "ButtonSubmit"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Red prompt to pick a company. Visible = False keeps it out of the HTML entirely until
        ''' server code sets Visible to True.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControllblCompanyValidate() As Label
            Dim __ctrl As New Label()
            lblCompanyValidate = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblCompanyValidate"
            __ctrl.Font.Size = FontUnit.Large
            __ctrl.ForeColor = System.Drawing.Color.Red
            __ctrl.Text = "Choose Company"
            __ctrl.Visible = False
            Return __ctrl
        End Function

        ''' <summary>
        ''' Holds the whole login form. Each AddParsedSubObject call appends one child, and children
        ''' render in that order, so the literal strings between the calls carry the table markup
        ''' that positions each control. Row one holds the user ID and validator, row two the
        ''' password and Submit button, and row three the company list and its prompt.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlPanelUserLogin() As Panel
            Dim __ctrl As New Panel()
            PanelUserLogin = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "PanelUserLogin"
            __ctrl.Height = New Unit(192.0R, UnitType.Pixel)
            __ctrl.CssClass = "style26"
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControllblCompDB1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControllblCompDB2())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControllblCompDB3())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControllblCompDB4())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControllblCompDB5())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControllblCompName1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControllblCompName2())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControllblCompName3())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControllblCompName4())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControllblCompName5())
            ' Follows the last hidden label and opens the three-column table. The class names in
            ' it (style2, style15, style14 and the rest) refer to CSS rules that this class does
            ' not define.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf & "    <br />" & vbCrLf & "    <br class=""style26"" />" & vbCrLf & "    <table align=""center"" class=""style2"">" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style15"">" & vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControllblUserID())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style14"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControltxtUserID())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "            </td>" & vbCrLf & "            <td class=""style24"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlCustomValidator1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style17"">" & vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControllblPwd())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style18"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControltxtPwd())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "            </td>" & vbCrLf & "            <td class=""style25"">" & vbCrLf & "                "))
            ' The Submit button sits in the password row's third cell, followed by its drop-shadow
            ' and rounded-corner extenders.
            parser.AddParsedSubObject(Me.__BuildControlButtonSubmit())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlButtonSubmit_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlButtonSubmit_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style17"">" & vbCrLf & "                    <br />" & vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControllblCompany())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style18"">" & vbCrLf & "                <br />" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlDropDownList1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "            </td>" & vbCrLf & "            <td class=""style25"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlDropShadowExtender1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlRoundedCornersExtender1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <br />" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblCompanyValidate())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "                "))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Shown only when PanelCustName is visible, because a hidden parent keeps all of its
        ''' children from rendering.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControllblCustName() As Label
            Dim __ctrl As New Label()
            lblCustName = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblCustName"
            __ctrl.Font.Names = New String() {"Verdana"}
            __ctrl.Font.Size = FontUnit.XLarge
            __ctrl.Text = "Welcome, Tech NamegoesHere"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Larger than ButtonSubmit (220 by 40 pixels against 112 by 38) and the same colour; like
        ''' any Button, it posts the form back when clicked.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonContinue() As Button
            Dim __ctrl As New Button()
            ButtonContinue = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "ButtonContinue"
            __ctrl.BackColor = System.Drawing.Color.FromArgb(213, 240, 244)
            __ctrl.Font.Names = New String() {"Arial"}
            __ctrl.Font.Size = FontUnit.XLarge
            __ctrl.Height = New Unit(40.0R, UnitType.Pixel)
            __ctrl.Text = "Continue"
            __ctrl.Width = New Unit(220.0R, UnitType.Pixel)
            Return __ctrl
        End Function

        ''' <summary>
        ''' The extenders for ButtonContinue find it by ID, as those for ButtonSubmit do; here the
        ''' rounded-corner extender comes before the drop-shadow one.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonContinue_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
            Dim __ctrl As New AjaxControlToolkit.RoundedCornersExtender()
            ButtonContinue_RoundedCornersExtender = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "ButtonContinue_RoundedCornersExtender"
            __ctrl.Enabled = True
            __ctrl.TargetControlID = "ButtonContinue"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonContinue_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
            Dim __ctrl As New AjaxControlToolkit.DropShadowExtender()
            ButtonContinue_DropShadowExtender = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "ButtonContinue_DropShadowExtender"
            __ctrl.Enabled = True
            __ctrl.TargetControlID = "ButtonContinue"
            Return __ctrl
        End Function

        ''' <summary>
        ''' NavigateUrl is resolved against AppRelativeVirtualPath. Following the link sends a fresh
        ''' GET to this page rather than a postback, so the page starts again from the defaults
        ''' built here, for example PanelCustName hidden.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlHyperLink1() As HyperLink
            Dim __ctrl As New HyperLink()
            HyperLink1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "HyperLink1"
            __ctrl.Font.Underline = True
            __ctrl.ForeColor = System.Drawing.Color.FromArgb(0, 0, 153)
            __ctrl.NavigateUrl = "~/Default.aspx"
            __ctrl.Font.Names = New String() {"Verdana"}
            __ctrl.Font.Size = FontUnit.Small
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "font-size: medium")
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' HyperLink turns a lone literal child into its Text, so this string becomes the link
            ' text; assigning Text elsewhere replaces it.
            parser.AddParsedSubObject(New LiteralControl("This is not me..."))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Second panel, hidden by default. While Visible is False, neither the panel nor any child
        ''' (welcome label, Continue button, its extenders, the link) is rendered. It sits in a
        ''' separate table row from PanelUserLogin, so both appear together if this one is made
        ''' visible and the other is not hidden.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlPanelCustName() As Panel
            Dim __ctrl As New Panel()
            PanelCustName = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "PanelCustName"
            __ctrl.Height = New Unit(118.0R, UnitType.Pixel)
            __ctrl.Visible = False
            __ctrl.CssClass = "style26"
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <br />" & vbCrLf & "                    <br />" & vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControllblCustName())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <br />" & vbCrLf & "                    <span class=""style26"">&nbsp;&nbsp;&nbsp;<br />" & vbCrLf & "                    </span>" & vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControlButtonContinue())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControlButtonContinue_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControlButtonContinue_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <br />" & vbCrLf & "                    <br style=""font-size: small"" />" & vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControlHyperLink1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Return __ctrl
        End Function

        ''' <summary>
        ''' First of the footer status labels, lblUserCount through lblUserCounter. They share a
        ''' right-aligned, medium-size style and start empty unless a literal child is added to
        ''' them.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControllblUserCount() As Label
            Dim __ctrl As New Label()
            lblUserCount = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblUserCount"
            __ctrl.Font.Strikeout = False
            __ctrl.ForeColor = System.Drawing.Color.White
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right")
            __ctrl.Font.Size = FontUnit.Medium
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblExpDate() As Label
            Dim __ctrl As New Label()
            lblExpDate = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblExpDate"
            __ctrl.Font.Strikeout = False
            __ctrl.ForeColor = System.Drawing.Color.White
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right")
            __ctrl.Font.Size = FontUnit.Medium
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblVersion() As Label
            Dim __ctrl As New Label()
            lblVersion = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblVersion"
            __ctrl.Font.Strikeout = False
            __ctrl.ForeColor = System.Drawing.Color.White
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right")
            __ctrl.Font.Size = FontUnit.Medium
            ' Label turns a lone literal child into its Text, so this string becomes the label's
            ' starting text; assigning Text elsewhere replaces it.
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl("1.2.10"))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblIPAddress() As Label
            Dim __ctrl As New Label()
            lblIPAddress = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblIPAddress"
            __ctrl.Font.Strikeout = False
            __ctrl.ForeColor = System.Drawing.Color.White
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right")
            __ctrl.Font.Size = FontUnit.Medium
            ' Starts with "IP" as its Text, taken from the literal child in the same way as
            ' lblVersion.
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl("IP"))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblDeviceName() As Label
            Dim __ctrl As New Label()
            lblDeviceName = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblDeviceName"
            __ctrl.Font.Strikeout = False
            __ctrl.ForeColor = System.Drawing.Color.White
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right")
            __ctrl.Font.Size = FontUnit.Medium
            ' Starts with "Device" as its Text, by the same literal-to-Text rule.
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl("Device"))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblUserCounter() As Label
            Dim __ctrl As New Label()
            lblUserCounter = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblUserCounter"
            __ctrl.Font.Strikeout = False
            ' Light grey (204, 204, 204) instead of the white used by the other footer labels.
            __ctrl.ForeColor = System.Drawing.Color.FromArgb(204, 204, 204)
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right")
            __ctrl.Font.Size = FontUnit.Medium
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlHiddenFieldWOsAssigned() As HiddenField
            Dim __ctrl As New HiddenField()
            HiddenFieldWOsAssigned = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "HiddenFieldWOsAssigned"
            ' With Visible = False the field emits no hidden input, so the browser never posts a
            ' value for it. Its Value survives postbacks only through view state.
            __ctrl.Visible = False
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the "ContentPlaceHolder1" region: the heading, the login panel and the welcome
        ''' panel in table rows, then the footer labels and the hidden field. The master page runs
        ''' this through the template registered in __BuildControlTree. Until that template is
        ''' instantiated into the placeholder, the member fields for these controls stay Nothing.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlContent2(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControlLabel1())
            parser.AddParsedSubObject(New LiteralControl("        <tr>" & vbCrLf & "            <td class=""style9"" colspan=""3"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlPanelUserLogin())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "         <tr>" & vbCrLf & "          <td class=""style9"" colspan=""3"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlPanelCustName())
            ' Closes the rows and a table, then the footer labels follow, separated by runs of
            ' &nbsp; and <br /> breaks.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "    </table>" & vbCrLf & "    <br />" & vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControllblUserCount())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "&nbsp;&nbsp;" & vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControllblExpDate())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<br />" & vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControllblVersion())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />" & vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControllblIPAddress())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    &nbsp;&nbsp;&nbsp;" & vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControllblDeviceName())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />" & vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControllblUserCounter())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />" & vbCrLf & "    "))
            ' Added last. Its position has no effect on display, since it renders nothing while
            ' hidden.
            parser.AddParsedSubObject(Me.__BuildControlHiddenFieldWOsAssigned())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        ''' <summary>
        ''' The order of steps matters. The master page file and title are set first, then
        ''' InitializeCulture runs, then the two content templates are registered under their
        ''' placeholder IDs. The keys "head" and "ContentPlaceHolder1" must match ContentPlaceHolder
        ''' IDs in ~/MasterPage.master; a key with no matching placeholder makes the page fail when
        ''' the master page is applied.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As default_aspx)
            __ctrl.MasterPageFile = "~/MasterPage.master"
            __ctrl.Title = "ServicePoint web login"
            ' Called here so that an InitializeCulture override can set Culture and UICulture
            ' before any control is created.
            Me.InitializeCulture()
            Me.AddContentTemplate("head", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlContent1)))
            Me.AddContentTemplate("ContentPlaceHolder1", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlContent2)))
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' The page itself receives only whitespace literals; with a master page, the visible
            ' content comes from the two templates.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
        End Sub

        ''' <summary>
        ''' Runs once per instance, before the page life cycle proper. The base call comes first.
        ''' Next the string resource pointer is set, so the head template's literal can read its
        ''' 1086 characters. Then the tree is built, and last the file dependencies cached in the
        ''' constructor are attached.
        ''' </summary>
        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
        End Sub

        ''' <summary>
        ''' Returns a fixed integer instead of computing one, so every instance of this page class
        ''' reports the same value.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -792891718
        End Function

        ''' <summary>
        ''' Hands the request straight to the base Page implementation, which runs
        ''' FrameworkInitialize and then the full page life cycle.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
