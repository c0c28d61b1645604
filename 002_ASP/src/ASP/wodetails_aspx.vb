Imports System.Drawing
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports AjaxControlToolkit

Namespace ASP
    ''' <summary>
    ''' Page class for WODetails.aspx. It builds the whole control tree in code and inherits
    ''' Global.WODetails, where the control fields assigned here (lblCustNo, GridView1, Panel1 and
    ''' the rest) are declared. Each builder creates one control, stores it in its field, sets its
    ''' properties and returns it to the caller that places it.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class wodetails_aspx
        Inherits Global.WODetails

        ''' <summary>
        ''' Renders a work-order detail screen: a heading, a table of detail labels with three image
        ''' buttons, four custom-field rows, a task grid fed by a SQL query, four large action
        ''' buttons, Back and Log out buttons, and a modal equipment-edit popup. The page framework
        ''' calls FrameworkInitialize, which points the page at the shared string resource and then
        ''' runs __BuildControlTree. That method registers two content templates with the master
        ''' page. When the master fills its placeholders, __BuildControlContent1 and
        ''' __BuildControlContent2 run and call the control builders in the order the HTML must
        ''' appear, with literal markup or resource slices between them. Static state is limited to
        ''' the three Shared fields, which the first constructor fills and every later request
        ''' reads.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Stores whatever ReadStringResource returns, typed as Object. This class never looks
        ''' inside it. It only passes it to SetStringResourcePointer, and the offset and length
        ''' pairs given to CreateResourceBasedLiteralControl are measured against it.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Holds the result of GetWrappedFileDependencies for the four paths listed in the
        ''' constructor. FrameworkInitialize passes it unchanged to AddWrappedFileDependencies on
        ''' every request, so it must be filled before the first FrameworkInitialize runs.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' DebuggerNonUserCode lets the debugger step over this constructor and the builders below.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            ' Runs the base page constructor first. No control is created here; the control fields
            ' stay unset until FrameworkInitialize builds the tree later in the request.
            MyBase.New()
            ' Relative URLs on this page, such as the images\ paths on the image buttons, resolve
            ' against this path.
            Me.AppRelativeVirtualPath = "~/WODetails.aspx"
            ' The string resource and the dependency list are read on the first construction only.
            ' Every later instance reuses them through the Shared fields. The flag is set last,
            ' after both fields are filled.
            If Not __initialized Then
                ' If ReadStringResource throws, the exception leaves the constructor before
                ' __initialized is set. The flag stays False and the next construction runs the
                ' whole block again.
                __stringResource = Me.ReadStringResource()
                ' New String(3) gives an upper bound of 3, so the array holds exactly the four
                ' paths below, at indices 0 to 3.
                Dim dependencies As String() = New String(3) {}
                ' Tracks the page markup, the master page and both code files, so a change to any
                ' of the four marks this page as changed.
                dependencies(0) = "~/WODetails.aspx"
                ' This path must match the MasterPageFile assigned in __BuildControlTree, so the
                ' tracked master is the one the page really uses.
                dependencies(1) = "~/MasterPage.master"
                dependencies(2) = "~/MasterPage.master.vb"
                dependencies(3) = "~/WODetails.aspx.vb"
                ' Only the wrapped result is kept. The local array is discarded when the
                ' constructor ends, so editing the list later means editing these four
                ' assignments.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' Server.ScriptTimeout is in seconds, so 30000000 allows about 347 days (30000000 /
            ' 86400 ≈ 347.2). This line sits outside the __initialized check, so it runs on every
            ' construction, not just the first.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False turns off name-based wiring of page events. A method named Page_Load in
        ''' the base class runs only if it is attached through a Handles clause or AddHandler.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                ' Since page events are not wired by name, a handler in the base class stays
                ' silent unless it is attached explicitly, even if it follows the Page_Event
                ' naming pattern.
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Template method for the "head" placeholder, registered in __BuildControlTree. It adds
        ''' one resource-based literal and no server controls, so nothing in the head content can be
        ''' reached from code through a field.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlContent1(ByVal container As Control)
            ' The container is the control created for the placeholder's content. The cast to
            ' IParserAccessor lets children be added the same way the page parser adds them.
            Dim parser As IParserAccessor = container
            ' The head content is one slice of the shared string resource: length 2290, starting
            ' at offset 5861. The numbers only make sense against the resource read in the
            ' constructor and set in FrameworkInitialize.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5861, 2290, True))
        End Sub

        ''' <summary>
        ''' Builds the page heading, the first control in the main content, ahead of the detail
        ''' table. Its text is fixed here. The explicit Verdana, XLarge, bold and dark blue (0, 0,
        ''' 153) settings come after the skin is applied, so they win over any skin values.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblDetailsHdr() As Label
            Dim ctrl As New Label()
            ' The field is assigned before any property is set, so the control reached through
            ' lblDetailsHdr is the same instance that gets placed in the tree. Every builder below
            ' follows this order.
            lblDetailsHdr = ctrl
            ' TemplateControl ties the label to this page, so URL resolution done by the control
            ' uses the path of WODetails.aspx.
            ctrl.TemplateControl = Me
            ' The style sheet skin is applied before the explicit properties, so the values set on
            ' the following lines take precedence over the skin.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblDetailsHdr"
            ctrl.Font.Names = New String() {"Verdana"}
            ctrl.Font.Size = FontUnit.XLarge
            ctrl.Text = "ServicePoint Work Order Details"
            ctrl.Font.Bold = True
            ctrl.ForeColor = Color.FromArgb(0, 0, 153)
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the label that sits in the "Cust #" row of the detail table. Its text "Label" is
        ''' only an initial value and shows unchanged unless code assigns lblCustNo.Text. The same
        ''' holds for every detail label below whose text is "Label".
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblCustNo() As Label
            Dim ctrl As New Label()
            lblCustNo = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblCustNo"
            ctrl.Text = "Label"
            Return ctrl
        End Function

        ''' <summary>
        ''' Value label for the Addr ID cell. It shares that cell with lblPri0 and lblPri, separated
        ''' by non-breaking spaces in the Content2 literals.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblAddrID() As Label
            Dim ctrl As New Label()
            lblAddrID = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblAddrID"
            ctrl.Text = "Label"
            Return ctrl
        End Function

        ''' <summary>
        ''' Caption "Pri" drawn in blue (0, 0, 204). It sits in the same cell as lblAddrID, between
        ''' that value and lblPri, so the cell reads address ID, then "Pri", then the priority
        ''' value.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblPri0() As Label
            Dim ctrl As New Label()
            lblPri0 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblPri0"
            ctrl.Text = "Pri"
            ctrl.ForeColor = Color.FromArgb(0, 0, 204)
            Return ctrl
        End Function

        ''' <summary>
        ''' Priority value label. It is the last control in the first detail row; the literal after
        ''' it closes that row.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblPri() As Label
            Dim ctrl As New Label()
            lblPri = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblPri"
            ctrl.Text = "Label"
            Return ctrl
        End Function

        ''' <summary>
        ''' Value label for the Status row, left column of the second detail row.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblStatus() As Label
            Dim ctrl As New Label()
            lblStatus = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblStatus"
            ctrl.Text = "Label"
            Return ctrl
        End Function

        ''' <summary>
        ''' Value label for the Name caption, right column of the second detail row.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblName() As Label
            Dim ctrl As New Label()
            lblName = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblName"
            ctrl.Text = "Label"
            Return ctrl
        End Function

        ''' <summary>
        ''' Value label for the Open Date caption in the third detail row.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblOpenDate() As Label
            Dim ctrl As New Label()
            lblOpenDate = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblOpenDate"
            ctrl.Text = "Label"
            Return ctrl
        End Function

        ''' <summary>
        ''' First address line, in the right column of the third row. lblAddr2 sits below it in the
        ''' next row, under an empty caption cell.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblAddr1() As Label
            Dim ctrl As New Label()
            lblAddr1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblAddr1"
            ctrl.Text = "Label"
            Return ctrl
        End Function

        ''' <summary>
        ''' Value label for Contact in the fourth detail row. It shares that row with lblAddr2.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblContact() As Label
            Dim ctrl As New Label()
            lblContact = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblContact"
            ctrl.Text = "Label"
            Return ctrl
        End Function

        ''' <summary>
        ''' Second address line. The caption cell beside it holds only non-breaking spaces, so this
        ''' label reads as a continuation of the Address row above.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblAddr2() As Label
            Dim ctrl As New Label()
            lblAddr2 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblAddr2"
            ctrl.Text = "Label"
            Return ctrl
        End Function

        ''' <summary>
        ''' Value label for Phone in the fifth detail row.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblPhone() As Label
            Dim ctrl As New Label()
            lblPhone = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblPhone"
            ctrl.Text = "Label"
            Return ctrl
        End Function

        ''' <summary>
        ''' Value label for the City/ST/Zip caption, the last value cell before the image-button
        ''' row.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblCityStZip() As Label
            Dim ctrl As New Label()
            lblCityStZip = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblCityStZip"
            ctrl.Text = "Label"
            Return ctrl
        End Function

        ''' <summary>
        ''' First of three image buttons in a single four-column-wide row under the detail rows. An
        ''' ImageButton posts back when clicked. No CommandName is set, so a handler tells the three
        ''' apart by which control raised the click.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlImageButtonPhone() As ImageButton
            Dim ctrl As New ImageButton()
            ImageButtonPhone = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ImageButtonPhone"
            ' This is the same light blue (213, 240, 244) used by the other image buttons and the
            ' large action buttons.
            ctrl.BackColor = Color.FromArgb(213, 240, 244)
            ctrl.Height = New Unit(40.0, UnitType.Pixel)
            ctrl.ImageUrl = "images\phone.ico"
            ctrl.Width = New Unit(41.0, UnitType.Pixel)
            ctrl.AlternateText = "Phone"
            ctrl.ToolTip = "Dial phone #"
            Return ctrl
        End Function

        ''' <summary>
        ''' Rounded-corners extender for the phone button. Like every AjaxControlToolkit extender,
        ''' it needs a ScriptManager on the page or its master page. None is created in this file.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlImageButtonPhone_RoundedCornersExtender() As RoundedCornersExtender
            Dim ctrl As New RoundedCornersExtender()
            ImageButtonPhone_RoundedCornersExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ImageButtonPhone_RoundedCornersExtender"
            ctrl.Enabled = True
            ' The extender finds its target only by this ID string, so ID and TargetControlID must
            ' change together. The target has to be in the same naming container. Each button
            ' below gets the same pair of extenders, both naming the same target.
            ctrl.TargetControlID = "ImageButtonPhone"
            Return ctrl
        End Function

        ''' <summary>
        ''' Drop-shadow extender for the phone button. Enabled is set True explicitly on every
        ''' extender here. Turning one off removes only that effect and leaves the button itself
        ''' unchanged.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlImageButtonPhone_DropShadowExtender() As DropShadowExtender
            Dim ctrl As New DropShadowExtender()
            ImageButtonPhone_DropShadowExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ImageButtonPhone_DropShadowExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "ImageButtonPhone"
            Return ctrl
        End Function

        ''' <summary>
        ''' Second image button, with the same size and background as the phone button. Its inline
        ''' style is set through IAttributeAccessor, so it reaches the rendered tag the same way a
        ''' style attribute written in markup would.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlImageButtonPrintWO() As ImageButton
            Dim ctrl As New ImageButton()
            ImageButtonPrintWO = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ImageButtonPrintWO"
            ctrl.BackColor = Color.FromArgb(213, 240, 244)
            ctrl.Height = New Unit(40.0, UnitType.Pixel)
            ctrl.ImageUrl = "images\Printer.ico"
            ctrl.Width = New Unit(41.0, UnitType.Pixel)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 0px; text-align: right;")
            ctrl.AlternateText = "Map"
            ctrl.ToolTip = "Display WO form"
            Return ctrl
        End Function

        ''' <summary>
        ''' Rounded-corners extender for ImageButtonPrintWO, paired with the drop-shadow extender
        ''' built next.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlImageButtonPrintWO_RoundedCornersExtender() As RoundedCornersExtender
            Dim ctrl As New RoundedCornersExtender()
            ImageButtonPrintWO_RoundedCornersExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ImageButtonPrintWO_RoundedCornersExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "ImageButtonPrintWO"
            Return ctrl
        End Function

        ''' <summary>
        ''' Drop-shadow extender for ImageButtonPrintWO. It sits right after the rounded-corners
        ''' extender in the Content2 literals, inside the same table cell.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlImageButtonPrintWO_DropShadowExtender() As DropShadowExtender
            Dim ctrl As New DropShadowExtender()
            ImageButtonPrintWO_DropShadowExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ImageButtonPrintWO_DropShadowExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "ImageButtonPrintWO"
            Return ctrl
        End Function

        ''' <summary>
        ''' Third image button. In the Content2 markup it is separated from ImageButtonPrintWO by a
        ''' run of non-breaking spaces. Its inline style matches the print button's style exactly.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlImageButtonMap() As ImageButton
            Dim ctrl As New ImageButton()
            ImageButtonMap = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ImageButtonMap"
            ctrl.BackColor = Color.FromArgb(213, 240, 244)
            ctrl.Height = New Unit(40.0, UnitType.Pixel)
            ctrl.ImageUrl = "images\NavCar.ico"
            ctrl.Width = New Unit(41.0, UnitType.Pixel)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 0px; text-align: right;")
            ctrl.AlternateText = "Map"
            ctrl.ToolTip = "Map/Navigate"
            Return ctrl
        End Function

        ''' <summary>
        ''' Rounded-corners extender for ImageButtonMap.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlImageButtonMap_RoundedCornersExtender() As RoundedCornersExtender
            Dim ctrl As New RoundedCornersExtender()
            ImageButtonMap_RoundedCornersExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ImageButtonMap_RoundedCornersExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "ImageButtonMap"
            Return ctrl
        End Function

        ''' <summary>
        ''' Drop-shadow extender for ImageButtonMap. It is the last control in the image-button
        ''' cell; the literal after it closes that row.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlImageButtonMap_DropShadowExtender() As DropShadowExtender
            Dim ctrl As New DropShadowExtender()
            ImageButtonMap_DropShadowExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ImageButtonMap_DropShadowExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "ImageButtonMap"
            Return ctrl
        End Function

        ''' <summary>
        ''' Caption for the dispatch-note row. The other captions are plain text in the literals,
        ''' but this one is a server Label, so code can change its text.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblDispNoteLbl() As Label
            Dim ctrl As New Label()
            lblDispNoteLbl = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblDispNoteLbl"
            ctrl.Text = "Dispatch Note"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right")
            Return ctrl
        End Function

        ''' <summary>
        ''' Value for the dispatch note, initially "Disp Note". Its cell spans three columns, as the
        ''' literal before it declares.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblDispNoteVal() As Label
            Dim ctrl As New Label()
            lblDispNoteVal = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblDispNoteVal"
            ctrl.Text = "Disp Note"
            Return ctrl
        End Function

        ''' <summary>
        ''' Caption label for the first custom-field row. Both its text "Label" and the value text
        ''' "Udef1" are initial values, so the row shows these defaults unless code sets both
        ''' labels.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblUdef1Lbl() As Label
            Dim ctrl As New Label()
            lblUdef1Lbl = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblUdef1Lbl"
            ctrl.Text = "Label"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right")
            Return ctrl
        End Function

        ''' <summary>
        ''' Label cell for the first custom row. It has no ID and no field, so code can reach it
        ''' only by position, as trUdef1.Cells(0).
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlTableCell
            Dim ctrl As New HtmlTableCell("td")
            ' The classes style58 and style57 are the same ones the dispatch note row uses, so the
            ' four custom-field rows line up with it.
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "style58")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblUdef1Lbl())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Value label for the first custom field. Unlike the value labels of rows two to four, it
        ''' has no inline text-align, so its alignment comes only from the style57 cell.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblUdef1Val() As Label
            Dim ctrl As New Label()
            lblUdef1Val = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblUdef1Val"
            ctrl.Text = "Udef1"
            Return ctrl
        End Function

        ''' <summary>
        ''' Value cell of the first custom row, reached by position as trUdef1.Cells(1).
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlTableCell
            Dim ctrl As New HtmlTableCell("td")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "style57")
            ' ColSpan 3 plus the label cell gives four cells. That matches the four columns of the
            ' detail rows and the dispatch note row above.
            ctrl.ColSpan = 3
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblUdef1Val())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Adds the label cell and then the value cell. Reversing the two calls would put the value
        ''' in the caption column.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal cells As HtmlTableCellCollection)
            cells.Add(Me.__BuildControl__control3())
            cells.Add(Me.__BuildControl__control4())
        End Sub

        ''' <summary>
        ''' HtmlTableRow writes its own &lt;tr&gt; and &lt;/tr&gt;. This row therefore needs no tags
        ''' from the surrounding literals, unlike the detail rows written as literal markup.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltrUdef1() As HtmlTableRow
            Dim ctrl As New HtmlTableRow()
            ' The row is a server control held in the trUdef1 field, so its label and value can be
            ' shown or hidden together in one step.
            trUdef1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "trUdef1"
            Me.__BuildControl__control2(ctrl.Cells)
            Return ctrl
        End Function

        ''' <summary>
        ''' Caption label for the second custom row. Rows two to four repeat the pattern of row one
        ''' and differ only in IDs, default text and the value label's left alignment.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblUdef2Lbl() As Label
            Dim ctrl As New Label()
            lblUdef2Lbl = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblUdef2Lbl"
            ctrl.Text = "Label"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right")
            Return ctrl
        End Function

        ''' <summary>
        ''' Label cell of the second custom row, reached as trUdef2.Cells(0).
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As HtmlTableCell
            Dim ctrl As New HtmlTableCell("td")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "style58")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblUdef2Lbl())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Value label for the second custom field, initially "Udef2", left-aligned through its
        ''' inline style.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblUdef2Val() As Label
            Dim ctrl As New Label()
            lblUdef2Val = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblUdef2Val"
            ctrl.Text = "Udef2"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: left")
            Return ctrl
        End Function

        ''' <summary>
        ''' Value cell of the second custom row, spanning three columns like the first row's value
        ''' cell.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As HtmlTableCell
            Dim ctrl As New HtmlTableCell("td")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "style57")
            ctrl.ColSpan = 3
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblUdef2Val())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Cell order is caption then value, the same as __BuildControl__control2.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control5(ByVal cells As HtmlTableCellCollection)
            cells.Add(Me.__BuildControl__control6())
            cells.Add(Me.__BuildControl__control7())
        End Sub

        ''' <summary>
        ''' Row two is held in its own field, so code can show or hide it without affecting rows
        ''' one, three and four.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltrUdef2() As HtmlTableRow
            Dim ctrl As New HtmlTableRow()
            trUdef2 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "trUdef2"
            Me.__BuildControl__control5(ctrl.Cells)
            Return ctrl
        End Function

        ''' <summary>
        ''' Caption label for the third custom row, right-aligned like the other captions.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblUdef3Lbl() As Label
            Dim ctrl As New Label()
            lblUdef3Lbl = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblUdef3Lbl"
            ctrl.Text = "Label"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right")
            Return ctrl
        End Function

        ''' <summary>
        ''' Label cell of the third custom row, reached as trUdef3.Cells(0).
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As HtmlTableCell
            Dim ctrl As New HtmlTableCell("td")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "style58")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblUdef3Lbl())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Value label for the third custom field, initially "Udef3".
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblUdef3Val() As Label
            Dim ctrl As New Label()
            lblUdef3Val = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblUdef3Val"
            ctrl.Text = "Udef3"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: left")
            Return ctrl
        End Function

        ''' <summary>
        ''' Value cell of the third custom row, spanning three columns.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As HtmlTableCell
            Dim ctrl As New HtmlTableCell("td")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "style57")
            ctrl.ColSpan = 3
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblUdef3Val())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Adds the third row's two cells, caption first.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control8(ByVal cells As HtmlTableCellCollection)
            cells.Add(Me.__BuildControl__control9())
            cells.Add(Me.__BuildControl__control10())
        End Sub

        ''' <summary>
        ''' Third custom row, held in trUdef3 and added after trUdef2 in the main content.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltrUdef3() As HtmlTableRow
            Dim ctrl As New HtmlTableRow()
            trUdef3 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "trUdef3"
            Me.__BuildControl__control8(ctrl.Cells)
            Return ctrl
        End Function

        ''' <summary>
        ''' Caption label for the fourth and last custom row.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblUdef4Lbl() As Label
            Dim ctrl As New Label()
            lblUdef4Lbl = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblUdef4Lbl"
            ctrl.Text = "Label"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right")
            Return ctrl
        End Function

        ''' <summary>
        ''' Label cell of the fourth custom row, reached as trUdef4.Cells(0).
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As HtmlTableCell
            Dim ctrl As New HtmlTableCell("td")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "style58")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblUdef4Lbl())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Value label for the fourth custom field, initially "Udef4".
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblUdef4Val() As Label
            Dim ctrl As New Label()
            lblUdef4Val = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblUdef4Val"
            ctrl.Text = "Udef4"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: left")
            Return ctrl
        End Function

        ''' <summary>
        ''' Value cell of the fourth custom row, spanning three columns.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As HtmlTableCell
            Dim ctrl As New HtmlTableCell("td")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "style57")
            ctrl.ColSpan = 3
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblUdef4Val())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Adds the fourth row's caption cell and then its value cell.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control11(ByVal cells As HtmlTableCellCollection)
            cells.Add(Me.__BuildControl__control12())
            cells.Add(Me.__BuildControl__control13())
        End Sub

        ''' <summary>
        ''' Last custom row. The literal added after it in Content2 closes the detail table.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltrUdef4() As HtmlTableRow
            Dim ctrl As New HtmlTableRow()
            trUdef4 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "trUdef4"
            Me.__BuildControl__control11(ctrl.Cells)
            Return ctrl
        End Function

        ''' <summary>
        ''' Receives GridView1.RowStyle and changes it in place: light gray (238, 238, 238)
        ''' background with black text for ordinary data rows.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control14(ByVal style As TableItemStyle)
            style.BackColor = Color.FromArgb(238, 238, 238)
            style.ForeColor = Color.Black
        End Sub

        ''' <summary>
        ''' Column 0. A CommandField showing only the select button renders one select link per data
        ''' row. The command name it raises is Select.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As CommandField
            Dim field As New CommandField()
            ' The Select column posts back and sets the grid's SelectedIndex. It is a separate
            ' command from the Edit button in the last column.
            field.ShowSelectButton = True
            Return field
        End Function

        ''' <summary>
        ''' Column 1, the task sequence number under the header "Seq". A BoundField HTML-encodes its
        ''' value by default before writing it into the cell.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As BoundField
            Dim field As New BoundField()
            field.DataField = "Task_Seq_No"
            field.HeaderText = "Seq"
            field.SortExpression = "Task_Seq_No"
            Return field
        End Function

        ''' <summary>
        ''' Column 2, the Name column under the header "Task name".
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As BoundField
            Dim field As New BoundField()
            field.DataField = "Name"
            field.HeaderText = "Task name"
            field.SortExpression = "Name"
            Return field
        End Function

        ''' <summary>
        ''' Column 3, the Model column. Its header text matches the column name.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As BoundField
            Dim field As New BoundField()
            field.DataField = "Model"
            field.HeaderText = "Model"
            field.SortExpression = "Model"
            Return field
        End Function

        ''' <summary>
        ''' Column 4, Serial_No under the header "Serial #". The # in the header is literal text.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As BoundField
            Dim field As New BoundField()
            field.DataField = "Serial_No"
            field.HeaderText = "Serial #"
            field.SortExpression = "Serial_No"
            Return field
        End Function

        ''' <summary>
        ''' Column 5, the Description column. It is the last bound column before the Edit template.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As BoundField
            Dim field As New BoundField()
            field.DataField = "Description"
            field.HeaderText = "Description"
            field.SortExpression = "Description"
            Return field
        End Function

        ''' <summary>
        ''' Builds one Edit button for each row of the template column. No field holds it because
        ''' each row gets its own instance. Every instance has the ID "editButton", and each
        ''' GridViewRow is a naming container, so the rendered client IDs still differ per row.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control24() As Button
            Dim ctrl As New Button()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.BorderColor = Color.Blue
            ctrl.BorderStyle = BorderStyle.Solid
            ctrl.BorderWidth = New Unit(1.0, UnitType.Pixel)
            ctrl.ID = "editButton"
            ' A command handler can recognize this button only by the exact text "UpdateThisEqp".
            ' The string has to change on both sides together.
            ctrl.CommandName = "UpdateThisEqp"
            ctrl.Text = "Edit"
            ' CommandArgument is filled only when the row data-binds. Rows recreated from view
            ' state on a postback keep the value from their original binding.
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control24
            Return ctrl
        End Function

        ''' <summary>
        ''' Runs once for each Edit button, as its row data-binds.
        ''' </summary>
        Public Sub __DataBinding__control24(ByVal sender As Object, ByVal e As System.EventArgs)
            ' sender is the Button that raised DataBinding. This handler is attached only in
            ' __BuildControl__control24, so the cast to Button holds for every call made through
            ' that attachment.
            Dim target As Button = CType(sender, Button)
            ' BindingContainer is the grid row that holds this template. The cast requires the
            ' button to stay inside a data-bound container such as a GridView row; anywhere else
            ' it fails when binding.
            Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
            ' CommandArgument carries the row's DataItemIndex as text, formatted with the current
            ' culture. For the third data item this is "2". A command handler has to parse it back
            ' as an integer index into the data, not treat it as a task sequence number.
            target.CommandArgument = System.Convert.ToString(container.DataItemIndex, System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Template body, run once for each row the grid creates: whitespace, then a fresh Edit
        ''' button, then whitespace. Because the button is new each time, each row gets its own
        ''' DataBinding attachment.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control23(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControl__control24())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        End Sub

        ''' <summary>
        ''' Column 6, the template column holding the Edit button. HeaderText is not set, so its
        ''' header cell is empty.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control22() As TemplateField
            Dim field As New TemplateField()
            ' The second argument is Nothing, so no values are extracted from this template for
            ' two-way binding. The Edit button only raises its command.
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control23), Nothing)
            Return field
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control15(ByVal columns As DataControlFieldCollection)
            ' Column order fixes the cell positions: 0 select, 1 Seq, 2 Task name, 3 Model, 4
            ' Serial #, 5 Description, 6 Edit button. Any code that reads row cells by index
            ' depends on this order.
            columns.Add(Me.__BuildControl__control16())
            columns.Add(Me.__BuildControl__control17())
            columns.Add(Me.__BuildControl__control18())
            columns.Add(Me.__BuildControl__control19())
            columns.Add(Me.__BuildControl__control20())
            columns.Add(Me.__BuildControl__control21())
            columns.Add(Me.__BuildControl__control22())
        End Sub

        ''' <summary>
        ''' Receives GridView1.FooterStyle: light gray (204, 204, 204) with black text. ShowFooter
        ''' is not set in this file, so the style shows only if code turns the footer on.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control25(ByVal style As TableItemStyle)
            style.BackColor = Color.FromArgb(204, 204, 204)
            style.ForeColor = Color.Black
        End Sub

        ''' <summary>
        ''' Receives GridView1.PagerStyle: centered, on gray (153, 153, 153). AllowPaging is not set
        ''' in this file, so no pager row appears unless code turns paging on.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control26(ByVal style As TableItemStyle)
            style.BackColor = Color.FromArgb(153, 153, 153)
            style.ForeColor = Color.Black
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        ''' <summary>
        ''' Receives GridView1.SelectedRowStyle: bold white text on blue (0, 153, 204). The grid
        ''' merges this style over RowStyle for the selected row, so the blue replaces the gray
        ''' background.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control27(ByVal style As TableItemStyle)
            style.BackColor = Color.FromArgb(0, 153, 204)
            style.Font.Bold = True
            style.ForeColor = Color.White
        End Sub

        ''' <summary>
        ''' Receives GridView1.HeaderStyle: bold white text on dark blue (0, 0, 132) for the column
        ''' captions.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control28(ByVal style As TableItemStyle)
            style.BackColor = Color.FromArgb(0, 0, 132)
            style.Font.Bold = True
            style.ForeColor = Color.White
        End Sub

        ''' <summary>
        ''' Receives GridView1.AlternatingRowStyle and sets only BackColor. The text color is left
        ''' to RowStyle, which makes it black.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control29(ByVal style As TableItemStyle)
            ' Alternating rows use the same gray as RowStyle (238, 238, 238), so the rows show no
            ' visible striping.
            style.BackColor = Color.FromArgb(238, 238, 238)
        End Sub

        ''' <summary>
        ''' Task grid, placed right after the detail table. Each style helper receives one of the
        ''' grid's own style objects and changes it in place, so none of them needs to return
        ''' anything.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlGridView1() As GridView
            Dim ctrl As New GridView()
            GridView1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "GridView1"
            ' With automatic columns off, only the seven columns added below appear. PROBLEM is
            ' selected by SqlDataSource1 but has no column, so it is fetched and not shown.
            ctrl.AutoGenerateColumns = False
            ctrl.BackColor = Color.White
            ctrl.BorderColor = Color.FromArgb(153, 153, 153)
            ctrl.BorderStyle = BorderStyle.None
            ctrl.BorderWidth = New Unit(1.0, UnitType.Pixel)
            ' Adds 6 pixels of padding inside every cell of the grid, including the header and the
            ' Edit column.
            ctrl.CellPadding = 6
            ' The grid finds SqlDataSource1 by this ID. The data source is added much later in the
            ' content, which works because the ID is looked up when the grid binds, not when this
            ' property is set.
            ctrl.DataSourceID = "SqlDataSource1"
            ' Automatic left and right margins center the grid within its container.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin: 0 auto 0 auto; text-align: center")
            ' Verdana at Small size for the grid, against Verdana XLarge for the page heading.
            ctrl.Font.Names = New String() {"Verdana"}
            ctrl.Font.Size = FontUnit.Small
            Me.__BuildControl__control14(ctrl.RowStyle)
            Me.__BuildControl__control15(ctrl.Columns)
            Me.__BuildControl__control25(ctrl.FooterStyle)
            Me.__BuildControl__control26(ctrl.PagerStyle)
            ' A row picked through the Select column is drawn in this style.
            Me.__BuildControl__control27(ctrl.SelectedRowStyle)
            Me.__BuildControl__control28(ctrl.HeaderStyle)
            Me.__BuildControl__control29(ctrl.AlternatingRowStyle)
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden field used only as the popup's attachment point. Its Value is not set here.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhfForEqpPopup() As HiddenField
            Dim ctrl As New HiddenField()
            hfForEqpPopup = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "hfForEqpPopup"
            Return ctrl
        End Function

        ''' <summary>
        ''' Modal popup for editing one equipment row. OkControlID and CancelControlID both name
        ''' CancelButton, so a click on that button closes the popup. OnOkScript names the client
        ''' function onItemLookupOk, which must exist in the page's script. ButtonSaveEqp is neither
        ''' the OK control nor the cancel control, so its click is an ordinary postback.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlModalPopupExtender1() As ModalPopupExtender
            Dim ctrl As New ModalPopupExtender()
            ModalPopupExtender1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ModalPopupExtender1"
            ' The popup targets a hidden field rather than a button. A hidden field cannot be
            ' clicked, so no user click on the target opens the popup; it has to be shown from
            ' code.
            ctrl.TargetControlID = "hfForEqpPopup"
            ctrl.PopupControlID = "Panel1"
            ' The modalBackground class here and the modalPopup class on Panel1 come from a style
            ' sheet, not from this file. Without them the popup has no dimmed backdrop or panel
            ' styling.
            ctrl.BackgroundCssClass = "modalBackground"
            ctrl.OkControlID = "CancelButton"
            ctrl.OnOkScript = "onItemLookupOk()"
            ctrl.CancelControlID = "CancelButton"
            ' DropShadow on the extender shades the popup panel itself, separate from the
            ' per-button DropShadowExtenders.
            ctrl.DropShadow = True
            ' The drag handle must be inside the popup panel. Panel3 is the first control added to
            ' Panel1.
            ctrl.PopupDragHandleControlID = "Panel3"
            Return ctrl
        End Function

        ''' <summary>
        ''' First of four action buttons, each 300 by 45 pixels, stacked with line breaks. Only this
        ''' one sets Font.Bold to False. Because the skin is applied first, a theme skin that makes
        ''' buttons bold affects Parts, Notes and Summary but not Labor.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlButtonLabor() As Button
            Dim ctrl As New Button()
            ButtonLabor = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonLabor"
            ctrl.BackColor = Color.FromArgb(213, 240, 244)
            ctrl.Font.Names = New String() {"Arial"}
            ctrl.Font.Size = FontUnit.XLarge
            ctrl.Height = New Unit(45.0, UnitType.Pixel)
            ctrl.Text = "Labor"
            ctrl.Width = New Unit(300.0, UnitType.Pixel)
            ctrl.Font.Bold = False
            Return ctrl
        End Function

        ''' <summary>
        ''' Rounded-corners extender for ButtonLabor, placed directly after the button in Content2.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlButtonLabor_RoundedCornersExtender() As RoundedCornersExtender
            Dim ctrl As New RoundedCornersExtender()
            ButtonLabor_RoundedCornersExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonLabor_RoundedCornersExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "ButtonLabor"
            Return ctrl
        End Function

        ''' <summary>
        ''' Drop-shadow extender for ButtonLabor. The literal after it adds a line break and a
        ''' small-font break before ButtonParts.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlButtonLabor_DropShadowExtender() As DropShadowExtender
            Dim ctrl As New DropShadowExtender()
            ButtonLabor_DropShadowExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonLabor_DropShadowExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "ButtonLabor"
            Return ctrl
        End Function

        ''' <summary>
        ''' Second action button. It matches ButtonLabor except for its text and the missing
        ''' Font.Bold assignment.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlButtonParts() As Button
            Dim ctrl As New Button()
            ButtonParts = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonParts"
            ctrl.BackColor = Color.FromArgb(213, 240, 244)
            ctrl.Font.Names = New String() {"Arial"}
            ctrl.Font.Size = FontUnit.XLarge
            ctrl.Height = New Unit(45.0, UnitType.Pixel)
            ctrl.Text = "Parts"
            ctrl.Width = New Unit(300.0, UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' Rounded-corners extender for ButtonParts.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlButtonParts_RoundedCornersExtender() As RoundedCornersExtender
            Dim ctrl As New RoundedCornersExtender()
            ButtonParts_RoundedCornersExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonParts_RoundedCornersExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "ButtonParts"
            Return ctrl
        End Function

        ''' <summary>
        ''' Drop-shadow extender for ButtonParts.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlButtonParts_DropShadowExtender() As DropShadowExtender
            Dim ctrl As New DropShadowExtender()
            ButtonParts_DropShadowExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonParts_DropShadowExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "ButtonParts"
            Return ctrl
        End Function

        ''' <summary>
        ''' Third action button. In Content2 its drop-shadow extender is placed before its
        ''' rounded-corners extender, the reverse of the other buttons. Both still name ButtonNotes.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlButtonNotes() As Button
            Dim ctrl As New Button()
            ButtonNotes = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonNotes"
            ctrl.BackColor = Color.FromArgb(213, 240, 244)
            ctrl.Font.Names = New String() {"Arial"}
            ctrl.Font.Size = FontUnit.XLarge
            ctrl.Height = New Unit(45.0, UnitType.Pixel)
            ctrl.Text = "Notes"
            ctrl.Width = New Unit(300.0, UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' Drop-shadow extender for ButtonNotes, added to the tree first of the pair.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlButtonNotes_DropShadowExtender() As DropShadowExtender
            Dim ctrl As New DropShadowExtender()
            ButtonNotes_DropShadowExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonNotes_DropShadowExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "ButtonNotes"
            Return ctrl
        End Function

        ''' <summary>
        ''' Rounded-corners extender for ButtonNotes, added after the shadow extender.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlButtonNotes_RoundedCornersExtender() As RoundedCornersExtender
            Dim ctrl As New RoundedCornersExtender()
            ButtonNotes_RoundedCornersExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonNotes_RoundedCornersExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "ButtonNotes"
            Return ctrl
        End Function

        ''' <summary>
        ''' Fourth and last action button. After it comes SqlDataSource1, then the Back and Log out
        ''' buttons.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlButtonSummary() As Button
            Dim ctrl As New Button()
            ButtonSummary = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonSummary"
            ctrl.BackColor = Color.FromArgb(213, 240, 244)
            ctrl.Font.Names = New String() {"Arial"}
            ctrl.Font.Size = FontUnit.XLarge
            ctrl.Height = New Unit(45.0, UnitType.Pixel)
            ctrl.Text = "Summary"
            ctrl.Width = New Unit(300.0, UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' Rounded-corners extender for ButtonSummary.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlButtonSummary_RoundedCornersExtender() As RoundedCornersExtender
            Dim ctrl As New RoundedCornersExtender()
            ButtonSummary_RoundedCornersExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonSummary_RoundedCornersExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "ButtonSummary"
            Return ctrl
        End Function

        ''' <summary>
        ''' Drop-shadow extender for ButtonSummary.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlButtonSummary_DropShadowExtender() As DropShadowExtender
            Dim ctrl As New DropShadowExtender()
            ButtonSummary_DropShadowExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonSummary_DropShadowExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "ButtonSummary"
            Return ctrl
        End Function

        ''' <summary>
        ''' Data source for GridView1. No ConnectionString is set in this builder, so one must be in
        ''' place before the grid binds. As written, the query has no WHERE clause and returns every
        ''' row of WO_TASK.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlSqlDataSource1() As SqlDataSource
            Dim ctrl As New SqlDataSource()
            SqlDataSource1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "SqlDataSource1"
            ' The column names must match the BoundField DataField values: Task_Seq_No, Name,
            ' Model, Serial_No and Description. A BoundField whose field is missing from the
            ' result throws when the grid binds.
            ctrl.SelectCommand = "SELECT [Task_Seq_No], [Name], [Model], [Serial_No], [Description], [PROBLEM] FROM [WO_TASK]"
            Return ctrl
        End Function

        ''' <summary>
        ''' Back button, 140 by 40 pixels. No PostBackUrl is set, so a click posts back to
        ''' WODetails.aspx itself.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnBack() As Button
            Dim ctrl As New Button()
            btnBack = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnBack"
            ctrl.Height = New Unit(40.0, UnitType.Pixel)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 0px")
            ctrl.Text = "Back to WO List"
            ctrl.Width = New Unit(140.0, UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' Rounded-corners extender for btnBack.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnBack_RoundedCornersExtender() As RoundedCornersExtender
            Dim ctrl As New RoundedCornersExtender()
            btnBack_RoundedCornersExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnBack_RoundedCornersExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "btnBack"
            Return ctrl
        End Function

        ''' <summary>
        ''' Drop-shadow extender for btnBack. Three non-breaking spaces follow it, ahead of
        ''' btnLogout.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnBack_DropShadowExtender() As DropShadowExtender
            Dim ctrl As New DropShadowExtender()
            btnBack_DropShadowExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnBack_DropShadowExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "btnBack"
            Return ctrl
        End Function

        ''' <summary>
        ''' Log out button, the same size as btnBack. It too posts back to this page, since no
        ''' PostBackUrl is set.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnLogout() As Button
            Dim ctrl As New Button()
            btnLogout = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnLogout"
            ctrl.Height = New Unit(40.0, UnitType.Pixel)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 0px")
            ctrl.Text = "Log out"
            ctrl.Width = New Unit(140.0, UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' Rounded-corners extender for btnLogout.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnLogout_RoundedCornersExtender() As RoundedCornersExtender
            Dim ctrl As New RoundedCornersExtender()
            btnLogout_RoundedCornersExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnLogout_RoundedCornersExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "btnLogout"
            Return ctrl
        End Function

        ''' <summary>
        ''' Drop-shadow extender for btnLogout. The literal after it ends the visible content before
        ''' the popup panel.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnLogout_DropShadowExtender() As DropShadowExtender
            Dim ctrl As New DropShadowExtender()
            btnLogout_DropShadowExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnLogout_DropShadowExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "btnLogout"
            Return ctrl
        End Function

        ''' <summary>
        ''' Work-order value in the popup title bar, after the "WO #" caption, at Large size. It
        ''' sits inside Panel1, so it is shown and hidden with the popup.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblEqpWo() As Label
            Dim ctrl As New Label()
            lblEqpWo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblEqpWo"
            ctrl.Text = "Label"
            ctrl.Font.Size = FontUnit.Large
            Return ctrl
        End Function

        ''' <summary>
        ''' Customer value in the popup title bar, after the "Customer" caption, at Large size.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblEqpSiteName() As Label
            Dim ctrl As New Label()
            lblEqpSiteName = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblEqpSiteName"
            ctrl.Text = "Label"
            ctrl.Font.Size = FontUnit.Large
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the popup's title bar. The captions "WO #" and "Customer" are literal spans with
        ''' class style7, the same class used by the image-button row in the detail table.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlPanel3() As Panel
            Dim ctrl As New Panel()
            Panel3 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Panel3"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "cursor: move;background-color:#DDDDDD;border:solid 1px Gray;color:Black")
            ctrl.Height = New Unit(37.0, UnitType.Pixel)
            ' Panel3 is 466 pixels wide with a 1-pixel border on each side: 466 + 1 + 1 = 468,
            ' which is the width of Panel1 that contains it.
            ctrl.Width = New Unit(466.0, UnitType.Pixel)
            Dim parser As IParserAccessor = ctrl
            ' Panel3 is the popup's title bar. "cursor: move" marks it as the drag handle, and
            ' lblEqpWo and lblEqpSiteName show the work order and customer inside it.
            parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & "                <div>  " & vbCrLf & "                    <p style=""height: 34px; margin-top: 8px""><span class=""style7"">WO #</span>&nbsp; &nbsp;"))
            parser.AddParsedSubObject(Me.__BuildControllblEqpWo())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        &nbsp;&nbsp;&nbsp; <span class=""style7"">Customer</span>&nbsp; &nbsp;"))
            parser.AddParsedSubObject(Me.__BuildControllblEqpSiteName())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </p>  " & vbCrLf & "                </div>  " & vbCrLf & "            "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Task-name box in the popup, the first input placed between resource slices.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtEqpTaskName() As TextBox
            Dim ctrl As New TextBox()
            txtEqpTaskName = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtEqpTaskName"
            ' Browser autocomplete is turned off for this box and for the model box only, not for
            ' serial, description or service code.
            ctrl.AutoCompleteType = AutoCompleteType.Disabled
            ' MaxLength is rendered as the maxlength attribute and limits typing in the browser
            ' only. The server does not cut posted text to 40 characters; the same holds for the
            ' 25, 30, 30 and 10 limits on the boxes below.
            ctrl.MaxLength = 40
            ' Task name, serial and description are 235 pixels wide; model and service code are
            ' 130.
            ctrl.Width = New Unit(235.0, UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' Model box, limited in the browser to 25 characters, with autocomplete off like the
        ''' task-name box.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtEqpModel() As TextBox
            Dim ctrl As New TextBox()
            txtEqpModel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtEqpModel"
            ctrl.AutoCompleteType = AutoCompleteType.Disabled
            ctrl.MaxLength = 25
            ctrl.Width = New Unit(130.0, UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' Serial box, 30 characters wide in the browser, with browser autocomplete left at its
        ''' default.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtEqpSerial() As TextBox
            Dim ctrl As New TextBox()
            txtEqpSerial = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtEqpSerial"
            ctrl.MaxLength = 30
            ctrl.Width = New Unit(235.0, UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' Description box. Apart from its ID it is set up exactly like txtEqpSerial.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtEqpDescription() As TextBox
            Dim ctrl As New TextBox()
            txtEqpDescription = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtEqpDescription"
            ctrl.MaxLength = 30
            ctrl.Width = New Unit(235.0, UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' Service-code box, limited to 10 characters. It is the last text box in the popup's field
        ''' table.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtEqpSvcCode() As TextBox
            Dim ctrl As New TextBox()
            txtEqpSvcCode = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtEqpSvcCode"
            ctrl.MaxLength = 10
            ctrl.Width = New Unit(130.0, UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden sequence box. Its 16 by 16 size has no effect while Visible is False, because it
        ''' is not rendered.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtEqpHiddenTaskSeq() As TextBox
            Dim ctrl As New TextBox()
            txtEqpHiddenTaskSeq = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtEqpHiddenTaskSeq"
            ctrl.Height = New Unit(16.0, UnitType.Pixel)
            ' With Visible set to False on the server, this box is not rendered at all, so the
            ' browser neither shows nor posts it. Text set from code survives postbacks only
            ' through view state.
            ctrl.Visible = False
            ctrl.Width = New Unit(16.0, UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' PM check box. Its inline style sets font-size medium as well as left alignment.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlchkPM() As CheckBox
            Dim ctrl As New CheckBox()
            chkPM = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "chkPM"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: left; font-size: medium")
            ctrl.Text = "PM"
            ' Hidden on the server, like chkRepair. Neither check box is rendered or posted until
            ' code sets Visible to True.
            ctrl.Visible = False
            Return ctrl
        End Function

        ''' <summary>
        ''' Repair check box. Its inline style sets only left alignment, so once both boxes are
        ''' shown, only PM gets the medium font size.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlchkRepair() As CheckBox
            Dim ctrl As New CheckBox()
            chkRepair = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "chkRepair"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: left")
            ctrl.Text = "Repair"
            ctrl.Visible = False
            Return ctrl
        End Function

        ''' <summary>
        ''' Save button in the popup. Its click is an ordinary postback, so the page reloads and the
        ''' popup is hidden again unless code shows it once more.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlButtonSaveEqp() As Button
            Dim ctrl As New Button()
            ButtonSaveEqp = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonSaveEqp"
            ctrl.BackColor = Color.FromArgb(213, 240, 244)
            ctrl.Font.Names = New String() {"Arial"}
            ctrl.Font.Size = FontUnit.Large
            ctrl.Height = New Unit(35.0, UnitType.Pixel)
            ctrl.Text = "Save"
            ctrl.Width = New Unit(107.0, UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' Rounded-corners extender for ButtonSaveEqp.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlButtonSaveEqp_RoundedCornersExtender() As RoundedCornersExtender
            Dim ctrl As New RoundedCornersExtender()
            ButtonSaveEqp_RoundedCornersExtender = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonSaveEqp_RoundedCornersExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "ButtonSaveEqp"
            Return ctrl
        End Function

        ''' <summary>
        ''' Drop-shadow extender for ButtonSaveEqp.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlButtonSaveEqp_DropShadowExtender() As DropShadowExtender
            Dim ctrl As New DropShadowExtender()
            ButtonSaveEqp_DropShadowExtender = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonSaveEqp_DropShadowExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "ButtonSaveEqp"
            Return ctrl
        End Function

        ''' <summary>
        ''' Cancel button, the same 107 by 35 size and Arial Large font as Save.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCancelButton() As Button
            Dim ctrl As New Button()
            CancelButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ' The ID must stay "CancelButton", because ModalPopupExtender1 refers to this button
            ' by that string.
            ctrl.ID = "CancelButton"
            ctrl.Height = New Unit(35.0, UnitType.Pixel)
            ctrl.Text = "Cancel"
            ctrl.Width = New Unit(107.0, UnitType.Pixel)
            ctrl.Font.Names = New String() {"Arial"}
            ctrl.Font.Size = FontUnit.Large
            Return ctrl
        End Function

        ''' <summary>
        ''' Rounded-corners extender for CancelButton.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCancelButton_RoundedCornersExtender() As RoundedCornersExtender
            Dim ctrl As New RoundedCornersExtender()
            CancelButton_RoundedCornersExtender = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CancelButton_RoundedCornersExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "CancelButton"
            Return ctrl
        End Function

        ''' <summary>
        ''' Drop-shadow extender for CancelButton. It is the last control in the button paragraph.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCancelButton_DropShadowExtender() As DropShadowExtender
            Dim ctrl As New DropShadowExtender()
            CancelButton_DropShadowExtender = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CancelButton_DropShadowExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "CancelButton"
            Return ctrl
        End Function

        ''' <summary>
        ''' Item query on IM_ITEM returning item number, description, category and first price.
        ''' Panel1 is not a naming container, so this ID is looked up in the same scope as the other
        ''' controls in the main content.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlSqlDataSource2() As SqlDataSource
            Dim ctrl As New SqlDataSource()
            SqlDataSource2 = ctrl
            ctrl.ID = "SqlDataSource2"
            ctrl.SelectCommand = "SELECT [ITEM_NO], [DESCR], [CATEG_COD], [PRC_1] FROM [IM_ITEM]"
            Return ctrl
        End Function

        ''' <summary>
        ''' Popup panel, 468 pixels wide. Its inline display:inherit keeps it in the rendered page,
        ''' and the modalPopup class supplies its look.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlPanel1() As Panel
            Dim ctrl As New Panel()
            Panel1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Panel1"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display:inherit;")
            ctrl.CssClass = "modalPopup"
            ctrl.Width = New Unit(468.0, UnitType.Pixel)
            Dim parser As IParserAccessor = ctrl
            ' Leading whitespace only, so Panel3 is effectively the panel's first visible child.
            parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & "            " & vbCrLf & "            "))
            ' Panel3 is added first, so the title bar sits at the top of the popup, above the
            ' field table that starts in the next slice.
            parser.AddParsedSubObject(Me.__BuildControlPanel3())
            ' The five resource slices in this panel are back to back. 8151 + 608 = 8759, 8759 +
            ' 313 = 9072, 9072 + 316 = 9388, 9388 + 303 = 9691, and the last ends at 9691 + 342 =
            ' 10033. Each text box is placed between two slices, so the slice boundaries decide
            ' where each box lands inside the popup's table markup.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8151, 608, True))
            parser.AddParsedSubObject(Me.__BuildControltxtEqpTaskName())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8759, 313, True))
            parser.AddParsedSubObject(Me.__BuildControltxtEqpModel())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9072, 316, True))
            parser.AddParsedSubObject(Me.__BuildControltxtEqpSerial())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9388, 303, True))
            parser.AddParsedSubObject(Me.__BuildControltxtEqpDescription())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9691, 342, True))
            parser.AddParsedSubObject(Me.__BuildControltxtEqpSvcCode())
            ' The service-code box closes the last field row. The next row holds the hidden
            ' sequence box and the two check boxes.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                              &nbsp;</td>" & vbCrLf & "                      </tr>" & vbCrLf & "                      <tr>" & vbCrLf & "                          <td class=""style56"">" & vbCrLf & "                              "))
            parser.AddParsedSubObject(Me.__BuildControltxtEqpHiddenTaskSeq())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                          </td>" & vbCrLf & "                          <td class=""style55"">" & vbCrLf & "                              &nbsp;" & vbCrLf & "                              "))
            parser.AddParsedSubObject(Me.__BuildControlchkPM())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                              &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & vbCrLf & "                              "))
            parser.AddParsedSubObject(Me.__BuildControlchkRepair())
            ' Ends the row holding the check boxes, closes the table with </table>, and opens the
            ' centered paragraph that holds Save and Cancel.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                          </td>" & vbCrLf & "                      </tr>" & vbCrLf & "                  </table>" & vbCrLf & "                <p style=""text-align: center; height: 39px;"">  " & vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControlButtonSaveEqp())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControlButtonSaveEqp_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControlButtonSaveEqp_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; &nbsp; &nbsp;&nbsp;&nbsp;&nbsp;&nbsp; &nbsp;" & vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControlCancelButton())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControlCancelButton_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControlCancelButton_DropShadowExtender())
            ' Closes the button paragraph and a div. These closing tags must pair with tags opened
            ' earlier in this panel, so changing one slice or literal alone can unbalance the
            ' markup.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    &nbsp;&nbsp;&nbsp;" & vbCrLf & "                </p>" & vbCrLf & "             </div>" & vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControlSqlDataSource2())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Template method for "ContentPlaceHolder1". It builds the main content in the order it
        ''' renders: heading, detail table with image buttons and custom rows, task grid, popup
        ''' hook, action buttons, Back and Log out, then the popup panel.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlContent2(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControllblDetailsHdr())
            ' The table markup is split across literals. Tags opened here close in later literals,
            ' with the labels slotted in between. The order of these AddParsedSubObject calls is
            ' the order of the HTML, so moving one call misplaces a label or breaks the table.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />" & vbCrLf & "    <table cellpadding=""4"" cellspacing=""3"" class=""style1"">" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style58"">" & vbCrLf & "                Cust #</td>" & vbCrLf & "            <td class=""style67"">" & vbCrLf & "                "))
            ' The customer-number label fills the cell opened by the literal just above it.
            parser.AddParsedSubObject(Me.__BuildControllblCustNo())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style8"">" & vbCrLf & "                Addr ID</td>" & vbCrLf & "            <td class=""style5"">" & vbCrLf & "                "))
            ' The Addr ID cell holds lblAddrID, lblPri0 and lblPri in that order.
            parser.AddParsedSubObject(Me.__BuildControllblAddrID())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                &nbsp;" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblPri0())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;"))
            parser.AddParsedSubObject(Me.__BuildControllblPri())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style58"">" & vbCrLf & "                Status</td>" & vbCrLf & "            <td class=""style67"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblStatus())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style8"">" & vbCrLf & "                Name</td>" & vbCrLf & "            <td class=""style5"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblName())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style58"">" & vbCrLf & "                Open Date</td>" & vbCrLf & "            <td class=""style67"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblOpenDate())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style8"">" & vbCrLf & "                Address</td>" & vbCrLf & "            <td class=""style5"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblAddr1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style58"">" & vbCrLf & "                Contact</td>" & vbCrLf & "            <td class=""style67"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblContact())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style4"">" & vbCrLf & "                &nbsp;&nbsp;" & vbCrLf & "            </td>" & vbCrLf & "            <td class=""style5"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblAddr2())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style58"">" & vbCrLf & "                Phone</td>" & vbCrLf & "            <td class=""style67"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblPhone())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </td>" & vbCrLf & "            <td class=""style8"">" & vbCrLf & "                City/ST/Zip</td>" & vbCrLf & "            <td class=""style5"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblCityStZip())
            ' Opens a single cell spanning all four columns, which holds the three image buttons
            ' and their extenders.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style7"" colspan=""4"">" & vbCrLf & "                &nbsp;"))
            parser.AddParsedSubObject(Me.__BuildControlImageButtonPhone())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlImageButtonPhone_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlImageButtonPhone_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;&nbsp; &nbsp;&nbsp;&nbsp; &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlImageButtonPrintWO())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlImageButtonPrintWO_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlImageButtonPrintWO_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; &nbsp; &nbsp;&nbsp;" & vbCrLf & "                &nbsp;"))
            parser.AddParsedSubObject(Me.__BuildControlImageButtonMap())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlImageButtonMap_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlImageButtonMap_DropShadowExtender())
            ' Closes the image-button row and opens the caption cell of the dispatch-note row.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                &nbsp;</td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style58"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblDispNoteLbl())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style57"" colspan=""3"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControllblDispNoteVal())
            ' Closes the dispatch-note row and leaves the table open, so the four custom rows can
            ' follow inside it.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </td>" & vbCrLf & "            </tr>" & vbCrLf & "        "))
            ' The four custom-field rows come after the dispatch note row, inside the same table
            ' and before the literal that closes it.
            parser.AddParsedSubObject(Me.__BuildControltrUdef1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            parser.AddParsedSubObject(Me.__BuildControltrUdef2())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            parser.AddParsedSubObject(Me.__BuildControltrUdef3())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            parser.AddParsedSubObject(Me.__BuildControltrUdef4())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </table>" & vbCrLf & "    <br />" & vbCrLf & "    "))
            ' The grid follows the closed detail table and a line break, outside any table of its
            ' own.
            parser.AddParsedSubObject(Me.__BuildControlGridView1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "        "))
            ' The hidden field renders as a hidden input. It gives the popup extender an element
            ' to attach to without adding anything visible.
            parser.AddParsedSubObject(Me.__BuildControlhfForEqpPopup())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            ' The extender sits right after its target hidden field. Its popup panel is added only
            ' at the very end of this content.
            parser.AddParsedSubObject(Me.__BuildControlModalPopupExtender1())
            ' A span with class style9 and two line breaks separate the grid area from the action
            ' buttons.
            parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & vbCrLf & "    &nbsp;<span class=""style9"">&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; </span>" & vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlButtonLabor())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlButtonLabor_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControlButtonLabor_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <br />" & vbCrLf & "    <br style=""font-size: xx-small"" />" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlButtonParts())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlButtonParts_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControlButtonParts_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <br />" & vbCrLf & "    <br style=""font-size: xx-small"" />" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlButtonNotes())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControlButtonNotes_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControlButtonNotes_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />" & vbCrLf & "    <br style=""font-size: xx-small"" />" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlButtonSummary())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControlButtonSummary_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControlButtonSummary_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />" & vbCrLf & "    "))
            ' A SqlDataSource renders no markup, so its place among the buttons has no visual
            ' effect. Only its ID matters, as the target of GridView1.DataSourceID.
            parser.AddParsedSubObject(Me.__BuildControlSqlDataSource1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & "    &nbsp;"))
            parser.AddParsedSubObject(Me.__BuildControlbtnBack())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControlbtnBack_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControlbtnBack_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "&nbsp;&nbsp;&nbsp;" & vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControlbtnLogout())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControlbtnLogout_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControlbtnLogout_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "&nbsp;" & vbCrLf & "    <br />" & vbCrLf & "    &nbsp;" & vbCrLf & "    " & vbCrLf & "&nbsp;<br />" & vbCrLf & "    &nbsp;<br />" & vbCrLf & "        " & vbCrLf & "        " & vbCrLf & "        "))
            ' The popup panel is added last, after the Back and Log out buttons. It stays hidden
            ' until ModalPopupExtender1 shows it.
            parser.AddParsedSubObject(Me.__BuildControlPanel1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbCrLf & "    " & vbCrLf))
        End Sub

        ''' <summary>
        ''' Called once for each page instance from FrameworkInitialize. It sets page properties and
        ''' registers templates instead of creating content controls directly; the content is built
        ''' later, inside the master's placeholders.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal page As wodetails_aspx)
            ' The master page is set before any content template is attached. The two templates
            ' below must name placeholders that exist in MasterPage.master: "head" and
            ' "ContentPlaceHolder1".
            page.MasterPageFile = "~/MasterPage.master"
            ' Sets the page title before any template runs.
            page.Title = "ServicePoint WO Detail"
            ' Culture is initialized before any control is created. A culture chosen in an
            ' InitializeCulture override therefore applies to every later conversion, including
            ' the CommandArgument text in __DataBinding__control24.
            Me.InitializeCulture()
            ' Only registers the template; __BuildControlContent1 runs when the master page
            ' instantiates its "head" placeholder.
            Me.AddContentTemplate("head", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlContent1)))
            ' Registers the main content the same way; __BuildControlContent2 runs when the
            ' "ContentPlaceHolder1" placeholder is filled.
            Me.AddContentTemplate("ContentPlaceHolder1", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlContent2)))
            Dim parser As IParserAccessor = page
            ' On a page with a master page, only whitespace may sit outside the content templates.
            ' Any other text added here would be rejected.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' Base initialization runs first. The control tree is then built into the page, and
            ' the file dependencies are attached last.
            MyBase.FrameworkInitialize()
            ' The string resource pointer has to be set before the tree is built. Every
            ' CreateResourceBasedLiteralControl call made during __BuildControlTree reads its
            ' offset and length from this resource.
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' This constant identifies the page's control hierarchy for view-state validation.
            ' Changing it can make view state posted from pages that were already rendered fail to
            ' load.
            Return 1029861623
        End Function

        ''' <summary>
        ''' Hands the request to the base page, which runs the full page lifecycle on this instance,
        ''' including FrameworkInitialize and with it the tree build.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
