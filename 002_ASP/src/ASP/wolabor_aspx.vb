Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace ASP
''' <summary>
''' Page class that builds the labor screen's whole control tree in code. FrameworkInitialize calls
''' __BuildControlTree, which registers two content templates for the master page. When a template
''' is instantiated, it calls the __BuildControl* factories in markup order. Each factory stores its
''' new control in the matching field inherited from WOLabor before configuring it, so code in
''' WOLabor can reach every named control once the tree exists.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class wolabor_aspx
    Inherits Global.WOLabor

    ''' <summary>
    ''' Set by the first instance's constructor after both Shared values below are filled. While it
    ''' is False, the constructor reads the string resource and wraps the dependency list. Every
    ''' later instance skips that work and reuses the stored values.
    ''' </summary>
    Private Shared __initialized As Boolean

    ''' <summary>
    ''' Handle to the page's string resource, read once and passed to SetStringResourcePointer in
    ''' FrameworkInitialize. Every WriteUTF8ResourceString and CreateResourceBasedLiteralControl
    ''' call reads a slice of it by offset and length. The pointer must therefore be set before any
    ''' builder that uses those calls runs.
    ''' </summary>
    Private Shared __stringResource As Object

    ''' <summary>
    ''' Wrapped form of the four paths listed in the constructor. It is handed to
    ''' AddWrappedFileDependencies on every instance, so each page object registers the same set of
    ''' file dependencies without rebuilding the list.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        ' The base constructor runs first, so everything set below works on a page object whose
        ' own construction is already complete.
        MyBase.New()
        ' Assigned before the Shared check, so every instance reports "~/WOLabor.aspx" as its
        ' app-relative path, not just the first one.
        Me.AppRelativeVirtualPath = "~/WOLabor.aspx"
        ' Only the first construction in the application domain enters this block. The flag is
        ' written last, after both Shared fields hold their values.
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' The four entries pair the page and master page markup files with their code files.
            ' Any further file this page comes to depend on would have to be added to this array
            ' for it to be tracked.
            Dim dependencies As String() = New String() {"~/WOLabor.aspx", "~/MasterPage.master", "~/MasterPage.master.vb", "~/WOLabor.aspx.vb"}
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' Runs on every construction, outside the one-time block. ScriptTimeout is measured in
        ' seconds and applies to the current request, so each request that builds this page gets
        ' the same very large limit.
        Me.Server.ScriptTimeout = 30000000
    End Sub

    ''' <summary>
    ''' Returning False stops the framework from hooking lifecycle methods by name, such as
    ''' Page_Load. Only handlers attached explicitly, through AddHandler as in this class or through
    ''' Handles clauses, take part in page events.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Builder for the "head" content region. Instead of adding child controls, it installs
    ''' __RenderContent1 as the container's render method, so that region's markup is produced
    ''' directly while the page renders.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlContent1(ByVal container As Control)
        container.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderContent1))
    End Sub

    ''' <summary>
    ''' Writes the head script by interleaving fixed literals, resource slices and ClientID values.
    ''' The three resource slices are contiguous: offset 0 length 260, offset 260 length 290, and
    ''' offset 550 length 2855. Since 0+260=260, 260+290=550 and 550+2855=3405, the head block uses
    ''' bytes 0 to 3404, and Panel6's first slice starts exactly at 3405.
    ''' </summary>
    Private Sub __RenderContent1(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
        ' Opens the GetSelectedItem function. Its first statement looks up an element whose id is
        ' written by the next line.
        writer.Write(vbCrLf & vbCrLf & "    <script type=""text/javascript"">" & vbCrLf & vbCrLf & "       function GetSelectedItem() {" & vbCrLf & "           var RB1 = document.getElementById(""")
        ' The rendered ClientID is used rather than the server ID "RadioButtonList1". Controls
        ' placed in master page content get a prefixed id in the browser, and ClientID is read
        ' here at render time, when that prefix is known.
        writer.Write(RadioButtonList1.ClientID)
        ' Resource slice at offset 0, 260 bytes long. Its offset and length must stay in step with
        ' the resource text, because the following slices start exactly where this one ends.
        Me.WriteUTF8ResourceString(writer, 0, 260, True)
        ' The script writes into HiddenFieldOpt's element, so the server side reads the radio
        ' selection from HiddenFieldOpt.Value after the postback rather than from the list itself.
        writer.Write(HiddenFieldOpt.ClientID)
        ' As the literal shows, the stored value is i turned into a string (i + ''). It is
        ' followed by __doPostBack('', ''), whose empty target and argument raise no control's
        ' postback event, so the server has to inspect HiddenFieldOpt to react. The function
        ' returns false. The literal then opens SetMobileSize, whose first assignment targets
        ' txtDeviceType.
        writer.Write("').value = i + '';" & vbCrLf & "                   __doPostBack('', '');" & vbCrLf & "               }" & vbCrLf & "           }" & vbCrLf & "           return false;" & vbCrLf & "       }" & vbCrLf & vbCrLf & "       function SetMobileSize() {" & vbCrLf & "           //tablet, by default" & vbCrLf & "           document.getElementById('")
        ' txtDeviceType's client id appears three times in the script. Each occurrence is written
        ' from ClientID, so renaming or moving the text box keeps the script consistent.
        writer.Write(txtDeviceType.ClientID)
        ' Second slice, offset 260 and length 290, covering the script between the first and
        ' second txtDeviceType references.
        Me.WriteUTF8ResourceString(writer, 260, 290, True)
        writer.Write(txtDeviceType.ClientID)
        ' The literal sets the field to 'phone', then opens a branch on window.innerWidth < 440. A
        ' 400-pixel-wide window takes that branch, while a 768-pixel one does not.
        writer.Write("').value = 'phone';" & vbCrLf & "           }" & vbCrLf & "           if (window.innerWidth < 440) {" & vbCrLf & "               document.getElementById('")
        writer.Write(txtDeviceType.ClientID)
        ' Final and longest slice, offset 550 and length 2855, ending at byte 3404. It completes
        ' the head script after the third txtDeviceType reference.
        Me.WriteUTF8ResourceString(writer, 550, 2855, True)
    End Sub

    ''' <summary>
    ''' Every control builder in this class follows the same order: create the control, store it in
    ''' its WOLabor field, set TemplateControl, apply the page's stylesheet skin, then set
    ''' properties. Because the explicit Font, Text and ForeColor values come after
    ''' ApplyStyleSheetSkin, they override whatever a stylesheet theme skin supplies.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblDetailsHdr() As Label
        Dim ctrl As New Label()
        lblDetailsHdr = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblDetailsHdr"
        ctrl.Font.Names = New String() {"Verdana"}
        ctrl.Font.Size = FontUnit.XLarge
        ctrl.Text = "Work Order Labor"
        ctrl.Font.Bold = True
        ' FromArgb with three arguments gives an opaque colour (alpha 255) with red 0, green 0 and
        ' blue 153.
        ctrl.ForeColor = System.Drawing.Color.FromArgb(0, 0, 153)
        Return ctrl
    End Function

    ''' <summary>
    ''' "Label" is only placeholder text. It is what the browser shows unless code assigns Text
    ''' before rendering; the same holds for the other detail labels up to lblProblem.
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
    ''' Rendered in the details table's first row, in the cell after the "Task name" caption written
    ''' by Content2.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblTaskName() As Label
        Dim ctrl As New Label()
        lblTaskName = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblTaskName"
        ctrl.Text = "Label"
        Return ctrl
    End Function

    ''' <summary>
    ''' lblModel and lblSerial share one table cell, separated by a literal " / " that Content2 adds
    ''' between them.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblModel() As Label
        Dim ctrl As New Label()
        lblModel = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblModel"
        ctrl.Text = "Label"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblSerial() As Label
        Dim ctrl As New Label()
        lblSerial = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblSerial"
        ctrl.Text = "Label"
        Return ctrl
    End Function

    ''' <summary>
    ''' Placed in the cell after the "Eqp desc" caption in the second row of the details table.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblEqpDesc() As Label
        Dim ctrl As New Label()
        lblEqpDesc = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblEqpDesc"
        ctrl.Text = "Label"
        Return ctrl
    End Function

    ''' <summary>
    ''' First cell of the third row, after the "Invoice code" caption. lblProblem follows in the
    ''' same row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblInvcCode() As Label
        Dim ctrl As New Label()
        lblInvcCode = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblInvcCode"
        ctrl.Text = "Label"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblProblem() As Label
        Dim ctrl As New Label()
        lblProblem = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblProblem"
        ctrl.Text = "Label"
        Return ctrl
    End Function

    ''' <summary>
    ''' Visible False means this label renders nothing to the browser. It still stays in the control
    ''' tree and keeps a Text assigned after tracking starts in view state across postbacks. The
    ''' code-behind can therefore use it, and the five hidden labels after it, to carry values from
    ''' one request to the next.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblCustNo() As Label
        Dim ctrl As New Label()
        lblCustNo = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblCustNo"
        ctrl.Visible = False
        Return ctrl
    End Function

    ''' <summary>
    ''' Another hidden carrier label, added by Content2 directly after lblCustNo.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblWOContact1Email() As Label
        Dim ctrl As New Label()
        lblWOContact1Email = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblWOContact1Email"
        ctrl.Visible = False
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblWOEntryUser() As Label
        Dim ctrl As New Label()
        lblWOEntryUser = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblWOEntryUser"
        ctrl.Visible = False
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblWOLastMaintUser() As Label
        Dim ctrl As New Label()
        lblWOLastMaintUser = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblWOLastMaintUser"
        ctrl.Visible = False
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden like lblCustNo. Its value travels only in view state and never appears in the page.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblTaxAmt() As Label
        Dim ctrl As New Label()
        lblTaxAmt = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblTaxAmt"
        ctrl.Visible = False
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblBalDue() As Label
        Dim ctrl As New Label()
        lblBalDue = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblBalDue"
        ctrl.Visible = False
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblPmntsRcvd() As Label
        Dim ctrl As New Label()
        lblPmntsRcvd = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblPmntsRcvd"
        ctrl.Visible = False
        Return ctrl
    End Function

    ''' <summary>
    ''' RowStyle for GridView1's data rows: background (238,238,238) with black text.
    ''' AlternatingRowStyle, set further down, uses the same background, so even and odd rows look
    ''' alike.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control2(ByVal itemStyle As TableItemStyle)
        itemStyle.BackColor = System.Drawing.Color.FromArgb(238, 238, 238)
        itemStyle.ForeColor = System.Drawing.Color.Black
    End Sub

    ''' <summary>
    ''' Header-row button in the grid's first column. Its ID "cmdAddNew" repeats the page-level
    ''' button's ID without a clash, because GridViewRow is its own naming container. Both buttons
    ''' send Click to AddMeToThisTask.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control6() As Button
        Dim ctrl As New Button()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "cmdAddNew"
        ' Besides the direct Click handler, the command bubbles up, so GridView1 also raises
        ' RowCommand with CommandName "cmdAddNew" when this button is clicked.
        ctrl.CommandName = "cmdAddNew"
        ctrl.Text = "Add new"
        AddHandler ctrl.Click, AddressOf AddMeToThisTask
        Return ctrl
    End Function

    ''' <summary>
    ''' Header template body for the first column. GridView runs it each time it creates its header
    ''' row, so each instantiation gets a fresh button between the two whitespace literals.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control5(ByVal container As Control)
        Dim parser As IParserAccessor = container
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControl__control6())
        parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & "            "))
    End Sub

    ''' <summary>
    ''' "Select" is a command GridView handles itself. Clicking sets SelectedIndex to this link's
    ''' row and raises SelectedIndexChanging and SelectedIndexChanged; SelectedRowStyle then colours
    ''' that row. The same ID repeats in every row, allowed because each row is a naming container.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control8() As LinkButton
        Dim ctrl As New LinkButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LKBConfirme"
        ctrl.CommandName = "Select"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("Select"))
        Return ctrl
    End Function

    ''' <summary>
    ''' Item template body for the first column: one Select link per data row, padded by whitespace
    ''' literals.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control7(ByVal container As Control)
        Dim parser As IParserAccessor = container
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControl__control8())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "            "))
    End Sub

    ''' <summary>
    ''' Writes the Large font size into the first column's ControlStyle, the style object the field
    ''' keeps for the controls it holds.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control9(ByVal controlStyle As Style)
        controlStyle.Font.Size = FontUnit.Large
    End Sub

    ''' <summary>
    ''' First grid column: the header cell holds the add button and each data cell a Select link.
    ''' Passing Nothing as the extraction method means the item template supplies no two-way bound
    ''' values back to the data source.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As TemplateField
        Dim field As New TemplateField()
        field.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control5))
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control7), Nothing)
        __BuildControl__control9(field.ControlStyle)
        Return field
    End Function

    ''' <summary>
    ''' Bound columns read fields by name from the rows SqlDataSource1 returns. DataField must name
    ''' a column in its SelectCommand, here Lbr_Seq_No, or the BoundField cannot find the field when
    ''' the row binds.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control10() As BoundField
        Dim field As New BoundField()
        field.DataField = "Lbr_Seq_No"
        field.HeaderText = "Seq"
        field.SortExpression = "Lbr_Seq_No"
        Return field
    End Function

    ''' <summary>
    ''' Tech_ID is shown exactly as stored, with no format string.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control11() As BoundField
        Dim field As New BoundField()
        field.DataField = "Tech_ID"
        field.HeaderText = "Tech ID"
        field.SortExpression = "Tech_ID"
        Return field
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control12() As BoundField
        Dim field As New BoundField()
        field.DataField = "Work_Description"
        field.HeaderText = "Description"
        field.SortExpression = "Work_Description"
        Return field
    End Function

    ''' <summary>
    ''' "{0:N}" uses the current culture's number format, with two decimals by default. In an en-US
    ''' culture, 2.5 hours shows as "2.50" and 1234 as "1,234.00".
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control13() As BoundField
        Dim field As New BoundField()
        field.DataField = "Hours_To_Bill"
        field.HeaderText = "Hours"
        field.SortExpression = "Hours_To_Bill"
        field.DataFormatString = "{0:N}"
        Return field
    End Function

    ''' <summary>
    ''' "{0:d}" uses the current culture's short date pattern, so the time-of-day part of
    ''' Date_For_Sched is not shown in this column.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control14() As BoundField
        Dim field As New BoundField()
        field.DataField = "Date_For_Sched"
        field.DataFormatString = "{0:d}"
        field.HeaderText = "Sched date"
        field.SortExpression = "Date_For_Sched"
        Return field
    End Function

    ''' <summary>
    ''' Per-row delete button with a thin solid red border. OnClientClick returns the confirm
    ''' result: choosing Cancel returns false and the postback never starts, while OK lets the click
    ''' post back.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control17() As Button
        Dim ctrl As New Button()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.BorderColor = System.Drawing.Color.Red
        ctrl.BorderStyle = BorderStyle.Solid
        ctrl.BorderWidth = New Unit(1, UnitType.Pixel)
        ctrl.ID = "deleteButton"
        ' "DeleteThisLabor" is not one of GridView's built-in command names (unlike "Delete"), so
        ' the grid performs no automatic delete through its data source. The command reaches code
        ' only through RowCommand, together with the CommandArgument set during binding.
        ctrl.CommandName = "DeleteThisLabor"
        ctrl.Text = "Delete"
        ctrl.OnClientClick = "return confirm('Are you sure you want to delete this labor?');"
        ' The handler is attached per button instance. CommandArgument can only be filled once the
        ' button sits inside a row that is being bound.
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control17
        Return ctrl
    End Function

    ''' <summary>
    ''' Runs when the button's row binds. BindingContainer is that row, cast to IDataItemContainer,
    ''' and its DataItemIndex becomes the CommandArgument. With paging off, DataItemIndex equals the
    ''' row's position: the third row gets "2", which also indexes GridView1.DataKeys to reach that
    ''' row's Lbr_Seq_No.
    ''' </summary>
    Public Sub __DataBinding__control17(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As Button = DirectCast(sender, Button)
        ' DirectCast throws InvalidCastException if the button's binding container does not
        ' implement IDataItemContainer. This template therefore has to stay inside a data row.
        Dim container As IDataItemContainer = DirectCast(target.BindingContainer, IDataItemContainer)
        ' The index is converted with the current culture. For a non-negative integer this gives
        ' plain digits, so "12" can be parsed back with Integer.Parse.
        target.CommandArgument = Convert.ToString(container.DataItemIndex, Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control16(ByVal container As Control)
        Dim parser As IParserAccessor = container
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControl__control17())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
    End Sub

    ''' <summary>
    ''' Last column: it holds only the delete template and sets no header text, so its header cell
    ''' is empty.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control15() As TemplateField
        Dim field As New TemplateField()
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control16), Nothing)
        Return field
    End Function

    ''' <summary>
    ''' The order of these Add calls is the display order: Select/Add, Seq, Tech ID, Description,
    ''' Hours, Sched date, Delete. Reordering them moves the columns on screen and changes each
    ''' column's index in GridView1.Columns.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control3(ByVal columns As DataControlFieldCollection)
        columns.Add(__BuildControl__control4())
        columns.Add(__BuildControl__control10())
        columns.Add(__BuildControl__control11())
        columns.Add(__BuildControl__control12())
        columns.Add(__BuildControl__control13())
        columns.Add(__BuildControl__control14())
        columns.Add(__BuildControl__control15())
    End Sub

    ''' <summary>
    ''' FooterStyle background (204,204,204). A footer row only appears if ShowFooter is turned on.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control18(ByVal itemStyle As TableItemStyle)
        itemStyle.BackColor = System.Drawing.Color.FromArgb(204, 204, 204)
        itemStyle.ForeColor = System.Drawing.Color.Black
    End Sub

    ''' <summary>
    ''' PagerStyle: centred, with darker grey background (153,153,153). It shows only if the grid
    ''' pages.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control19(ByVal itemStyle As TableItemStyle)
        itemStyle.BackColor = System.Drawing.Color.FromArgb(153, 153, 153)
        itemStyle.ForeColor = System.Drawing.Color.Black
        itemStyle.HorizontalAlign = HorizontalAlign.Center
    End Sub

    ''' <summary>
    ''' SelectedRowStyle: the row picked by a Select link turns blue (0,153,204) with bold white
    ''' text, overriding RowStyle for that row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control20(ByVal itemStyle As TableItemStyle)
        itemStyle.BackColor = System.Drawing.Color.FromArgb(0, 153, 204)
        itemStyle.Font.Bold = True
        itemStyle.ForeColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' HeaderStyle: dark blue (0,0,132) with bold white text for the header row that holds the add
    ''' button.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control21(ByVal itemStyle As TableItemStyle)
        itemStyle.BackColor = System.Drawing.Color.FromArgb(0, 0, 132)
        itemStyle.Font.Bold = True
        itemStyle.ForeColor = System.Drawing.Color.White
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control22(ByVal itemStyle As TableItemStyle)
        itemStyle.BackColor = System.Drawing.Color.FromArgb(238, 238, 238)
    End Sub

    ''' <summary>
    ''' Main labor grid. AutoGenerateColumns False limits it to the seven columns built in
    ''' __BuildControl__control3. DataSourceID ties it to SqlDataSource1, so the grid binds itself
    ''' before rendering when it has not been bound yet, without an explicit DataBind call.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlGridView1() As GridView
        Dim ctrl As New GridView()
        GridView1 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "GridView1"
        ctrl.AutoGenerateColumns = False
        ctrl.BackColor = System.Drawing.Color.White
        ctrl.BorderColor = System.Drawing.Color.FromArgb(153, 153, 153)
        ctrl.BorderStyle = BorderStyle.None
        ctrl.BorderWidth = New Unit(1, UnitType.Pixel)
        ctrl.CellPadding = 6
        ctrl.DataSourceID = "SqlDataSource1"
        ' Attributes set through IAttributeAccessor are written as-is into the rendered table tag.
        ' Auto left and right margins centre the grid horizontally.
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin: 0 auto 0 auto; text-align: center")
        ' DataKeyNames makes the grid keep each row's Lbr_Seq_No in GridView1.DataKeys across
        ' postbacks. A handler can then find a row's key without querying again.
        ctrl.DataKeyNames = New String() {"Lbr_Seq_No"}
        ' Shown in place of the table when SqlDataSource1 returns zero rows. The grid then renders
        ' the empty-data row instead of the header row, so the header's add button is absent.
        ctrl.EmptyDataText = "No labor assigned to this task"
        ctrl.Font.Names = New String() {"Verdana"}
        ctrl.Font.Size = FontUnit.Small
        ' The style helpers each write to a different style object of the grid, so their relative
        ' order does not matter. Columns are added in the middle of them.
        __BuildControl__control2(ctrl.RowStyle)
        __BuildControl__control3(ctrl.Columns)
        __BuildControl__control18(ctrl.FooterStyle)
        __BuildControl__control19(ctrl.PagerStyle)
        __BuildControl__control20(ctrl.SelectedRowStyle)
        __BuildControl__control21(ctrl.HeaderStyle)
        __BuildControl__control22(ctrl.AlternatingRowStyle)
        Return ctrl
    End Function

    ''' <summary>
    ''' Data source for GridView1. Its SelectCommand has no WHERE clause, so as written it returns
    ''' every row of WO_LABOR for whatever connection the control ends up using.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlSqlDataSource1() As SqlDataSource
        Dim ctrl As New SqlDataSource()
        SqlDataSource1 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "SqlDataSource1"
        ' Seven columns are selected but only five are bound to grid columns. SCHED_TIME and
        ' Hourly_Price are still present in each row's data item during binding.
        ctrl.SelectCommand = "SELECT [Lbr_Seq_No], [Tech_ID], [Work_Description], [SCHED_TIME], [Hourly_Price], [Hours_To_Bill], [Date_For_Sched] FROM [WO_LABOR]"
        Return ctrl
    End Function

    ''' <summary>
    ''' Page-level add button. It starts with Visible False, so it renders only after code sets
    ''' Visible True on a later stage or request. It shares AddMeToThisTask with the grid header's
    ''' button of the same ID.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlcmdAddNew() As Button
        Dim ctrl As New Button()
        cmdAddNew = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "cmdAddNew"
        ctrl.Height = New Unit(36, UnitType.Pixel)
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 0px")
        ctrl.Text = "Add new labor"
        ctrl.Width = New Unit(131, UnitType.Pixel)
        ctrl.Visible = False
        AddHandler ctrl.Click, AddressOf AddMeToThisTask
        Return ctrl
    End Function

    ''' <summary>
    ''' Extenders locate their target through TargetControlID within the same naming container.
    ''' Renaming "cmdAddNew" therefore means updating both this extender and the drop-shadow one.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlcmdAddNew_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
        Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
        cmdAddNew_RoundedCornersExtender = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "cmdAddNew_RoundedCornersExtender"
        ctrl.Enabled = True
        ctrl.TargetControlID = "cmdAddNew"
        Return ctrl
    End Function

    ''' <summary>
    ''' Second decoration for cmdAddNew. Like the rounded-corner extender, it follows the button in
    ''' the tree and adds client-side behaviour only.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlcmdAddNew_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
        Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
        cmdAddNew_DropShadowExtender = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "cmdAddNew_DropShadowExtender"
        ctrl.Enabled = True
        ctrl.TargetControlID = "cmdAddNew"
        Return ctrl
    End Function

    ''' <summary>
    ''' Clock-in button. UseSubmitBehavior False renders it as a plain button that posts back
    ''' through __doPostBack from its onclick, not as a form submit. CausesValidation False skips
    ''' all validators on that postback.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonStartNow() As Button
        Dim ctrl As New Button()
        ButtonStartNow = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonStartNow"
        ctrl.Text = "Clock in"
        ctrl.CausesValidation = False
        ctrl.Height = New Unit(30, UnitType.Pixel)
        ctrl.UseSubmitBehavior = False
        ctrl.Width = New Unit(115, UnitType.Pixel)
        ' Inline style written directly into the tag. Unlike the other buttons in its column, only
        ' this one centres its text this way.
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: center")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonStartNow_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
        Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
        ButtonStartNow_RoundedCornersExtender = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonStartNow_RoundedCornersExtender"
        ctrl.Enabled = True
        ctrl.TargetControlID = "ButtonStartNow"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonStartNow_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
        Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
        ButtonStartNow_DropShadowExtender = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonStartNow_DropShadowExtender"
        ctrl.Enabled = True
        ctrl.TargetControlID = "ButtonStartNow"
        Return ctrl
    End Function

    ''' <summary>
    ''' AutoPostBack True makes the browser post the form as soon as the value changes and the box
    ''' loses focus, raising TextChanged on the server. Picking a date in the calendar changes the
    ''' value in the same way.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtStartDate() As TextBox
        Dim ctrl As New TextBox()
        txtStartDate = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtStartDate"
        ctrl.Width = New Unit(82, UnitType.Pixel)
        ' Disabled browser autocomplete keeps old suggestions from covering the calendar popup and
        ' from filling the box with earlier entries.
        ctrl.AutoCompleteType = AutoCompleteType.Disabled
        ctrl.AutoPostBack = True
        Return ctrl
    End Function

    ''' <summary>
    ''' Calendar popup bound to txtStartDate. PopupButtonID equals the target, so clicking the text
    ''' box itself opens the calendar.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCalendarExtender1() As AjaxControlToolkit.CalendarExtender
        Dim ctrl As New AjaxControlToolkit.CalendarExtender()
        CalendarExtender1 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CalendarExtender1"
        ctrl.PopupButtonID = "txtStartDate"
        ctrl.TargetControlID = "txtStartDate"
        Return ctrl
    End Function

    ''' <summary>
    ''' Start time entered apart from the start date, with the same auto-postback on change. The two
    ''' boxes sit side by side in one cell, separated by two non-breaking spaces.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtStartTime() As TextBox
        Dim ctrl As New TextBox()
        txtStartTime = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtStartTime"
        ctrl.Width = New Unit(78, UnitType.Pixel)
        ctrl.AutoCompleteType = AutoCompleteType.Disabled
        ctrl.AutoPostBack = True
        Return ctrl
    End Function

    ''' <summary>
    ''' Clock-out counterpart of ButtonStartNow, with the same non-submit postback and no
    ''' validation. It carries no inline text-align style.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonStopNow() As Button
        Dim ctrl As New Button()
        ButtonStopNow = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonStopNow"
        ctrl.Text = "Clock out"
        ctrl.CausesValidation = False
        ctrl.Height = New Unit(30, UnitType.Pixel)
        ctrl.UseSubmitBehavior = False
        ctrl.Width = New Unit(115, UnitType.Pixel)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonStopNow_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
        Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
        ButtonStopNow_RoundedCornersExtender = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonStopNow_RoundedCornersExtender"
        ctrl.Enabled = True
        ctrl.TargetControlID = "ButtonStopNow"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonStopNow_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
        Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
        ButtonStopNow_DropShadowExtender = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonStopNow_DropShadowExtender"
        ctrl.Enabled = True
        ctrl.TargetControlID = "ButtonStopNow"
        Return ctrl
    End Function

    ''' <summary>
    ''' Stop date box. It mirrors txtStartDate's width, autocomplete setting and postback on change,
    ''' and has its own calendar extender.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtStopDate() As TextBox
        Dim ctrl As New TextBox()
        txtStopDate = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtStopDate"
        ctrl.Width = New Unit(82, UnitType.Pixel)
        ctrl.AutoCompleteType = AutoCompleteType.Disabled
        ctrl.AutoPostBack = True
        Return ctrl
    End Function

    ''' <summary>
    ''' Calendar for txtStopDate. Its ID follows the target-name pattern, unlike CalendarExtender1,
    ''' but it works the same way.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtStopDate_CalendarExtender() As AjaxControlToolkit.CalendarExtender
        Dim ctrl As New AjaxControlToolkit.CalendarExtender()
        txtStopDate_CalendarExtender = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtStopDate_CalendarExtender"
        ctrl.PopupButtonID = "txtStopDate"
        ctrl.TargetControlID = "txtStopDate"
        Return ctrl
    End Function

    ''' <summary>
    ''' Stop time box, mirroring txtStartTime.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtStopTime() As TextBox
        Dim ctrl As New TextBox()
        txtStopTime = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtStopTime"
        ctrl.Width = New Unit(78, UnitType.Pixel)
        ctrl.AutoCompleteType = AutoCompleteType.Disabled
        ctrl.AutoPostBack = True
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden field used only as ModalPopupExtender2's TargetControlID. A hidden field cannot be
    ''' clicked, so the lookup popup never opens from a user click on its target; it has to be shown
    ''' from code such as ModalPopupExtender2.Show() or from client script.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhfForPredefNoteLookup() As HiddenField
        Dim ctrl As New HiddenField()
        hfForPredefNoteLookup = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "hfForPredefNoteLookup"
        Return ctrl
    End Function

    ''' <summary>
    ''' Predefined-note lookup popup over Panel4, dragged by Panel5. OkControlID and CancelControlID
    ''' both name CancelLocButton. OkLocButton is not named here, so its click posts back like an
    ''' ordinary button.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlModalPopupExtender2() As AjaxControlToolkit.ModalPopupExtender
        Dim ctrl As New AjaxControlToolkit.ModalPopupExtender()
        ModalPopupExtender2 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ModalPopupExtender2"
        ctrl.TargetControlID = "hfForPredefNoteLookup"
        ctrl.PopupControlID = "Panel4"
        ' CSS class applied to the overlay drawn behind the popup while it is shown.
        ctrl.BackgroundCssClass = "modalBackground"
        ctrl.OkControlID = "CancelLocButton"
        ' Name of a client function run when the OK control is clicked. It is written as a script
        ' call, so it must be defined in the page's client script.
        ctrl.OnOkScript = "onItemLookupOk()"
        ctrl.CancelControlID = "CancelLocButton"
        ctrl.DropShadow = True
        ctrl.PopupDragHandleControlID = "Panel5"
        Return ctrl
    End Function

    ''' <summary>
    ''' Hours to bill. With no AutoPostBack, edits reach the server only with the next postback from
    ''' some other control.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtHrsToBill() As TextBox
        Dim ctrl As New TextBox()
        txtHrsToBill = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtHrsToBill"
        ctrl.Width = New Unit(82, UnitType.Pixel)
        Return ctrl
    End Function

    ''' <summary>
    ''' Device-type box, placed inside a display:none div by Content2, so it is hidden yet still
    ''' posted with the form. SetMobileSize fills it on the client before ImageButtonPredefNote
    ''' posts back. With EnableViewState False, its Text on each postback comes from the posted form
    ''' value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtDeviceType() As TextBox
        Dim ctrl As New TextBox()
        txtDeviceType = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtDeviceType"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("ValidateRequest", "Disabled")
        ctrl.Height = New Unit(22, UnitType.Pixel)
        ctrl.Width = New Unit(116, UnitType.Pixel)
        ctrl.EnableTheming = True
        ctrl.EnableViewState = False
        Return ctrl
    End Function

    ''' <summary>
    ''' Add-note button. It uses the same non-submit, no-validation postback setup as the clock
    ''' buttons.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonLaborNote() As Button
        Dim ctrl As New Button()
        ButtonLaborNote = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonLaborNote"
        ctrl.Text = "Add note"
        ctrl.CausesValidation = False
        ctrl.Height = New Unit(30, UnitType.Pixel)
        ctrl.UseSubmitBehavior = False
        ctrl.Width = New Unit(115, UnitType.Pixel)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonLaborNote_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
        Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
        ButtonLaborNote_RoundedCornersExtender = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonLaborNote_RoundedCornersExtender"
        ctrl.Enabled = True
        ctrl.TargetControlID = "ButtonLaborNote"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonLaborNote_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
        Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
        ButtonLaborNote_DropShadowExtender = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonLaborNote_DropShadowExtender"
        ctrl.Enabled = True
        ctrl.TargetControlID = "ButtonLaborNote"
        Return ctrl
    End Function

    ''' <summary>
    ''' Hourly rate box, 82 pixels wide like the other numeric entry boxes.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtHrlyRate() As TextBox
        Dim ctrl As New TextBox()
        txtHrlyRate = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtHrlyRate"
        ctrl.Width = New Unit(82, UnitType.Pixel)
        Return ctrl
    End Function

    ''' <summary>
    ''' Hourly cost box, hidden with Visible False. It renders no input at all, so nothing is posted
    ''' for it, but a Text set in code persists through view state.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtHrlyCost() As TextBox
        Dim ctrl As New TextBox()
        txtHrlyCost = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtHrlyCost"
        ctrl.Width = New Unit(82, UnitType.Pixel)
        ctrl.Visible = False
        Return ctrl
    End Function

    ''' <summary>
    ''' Dummy target for ModalPopupExtender1, following the same pattern as hfForPredefNoteLookup.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhfForNotePopup() As HiddenField
        Dim ctrl As New HiddenField()
        hfForNotePopup = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "hfForNotePopup"
        Return ctrl
    End Function

    ''' <summary>
    ''' Note-entry popup over Panel1, dragged by Panel3. CancelButton is both the OK and the Cancel
    ''' control, so ButtonSaveNote and ImageButtonPredefNote are not intercepted by the extender and
    ''' post back normally.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlModalPopupExtender1() As AjaxControlToolkit.ModalPopupExtender
        Dim ctrl As New AjaxControlToolkit.ModalPopupExtender()
        ModalPopupExtender1 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ModalPopupExtender1"
        ctrl.TargetControlID = "hfForNotePopup"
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
    ''' Work description, the widest single-line box on the form at 205 pixels.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtWorkDesc() As TextBox
        Dim ctrl As New TextBox()
        txtWorkDesc = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtWorkDesc"
        ctrl.Width = New Unit(205, UnitType.Pixel)
        Return ctrl
    End Function

    ''' <summary>
    ''' Save button for the labor entry. It keeps the default submit behaviour and validation,
    ''' unlike the clock and note buttons, and uses the shared light blue (213,240,244) background.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonSaveLabor() As Button
        Dim ctrl As New Button()
        ButtonSaveLabor = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonSaveLabor"
        ctrl.BackColor = System.Drawing.Color.FromArgb(213, 240, 244)
        ctrl.Font.Names = New String() {"Arial"}
        ctrl.Font.Size = FontUnit.Large
        ctrl.Height = New Unit(33, UnitType.Pixel)
        ctrl.Text = "Save"
        ctrl.Width = New Unit(115, UnitType.Pixel)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonSaveLabor_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
        Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
        ButtonSaveLabor_RoundedCornersExtender = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonSaveLabor_RoundedCornersExtender"
        ctrl.Enabled = True
        ctrl.TargetControlID = "ButtonSaveLabor"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonSaveLabor_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
        Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
        ButtonSaveLabor_DropShadowExtender = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonSaveLabor_DropShadowExtender"
        ctrl.Enabled = True
        ctrl.TargetControlID = "ButtonSaveLabor"
        Return ctrl
    End Function

    ''' <summary>
    ''' This ListItem sets only Text, so its Value falls back to Text: "Reg" followed by four
    ''' spaces, a line break and eight spaces, not just "Reg". Code comparing SelectedValue or Text
    ''' needs to trim. The item "OT" below has the same padding.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control24() As ListItem
        Dim item As New ListItem()
        item.Text = "Reg    " & vbCrLf & "        "
        Return item
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control25() As ListItem
        Dim item As New ListItem()
        item.Text = "OT    " & vbCrLf & "        "
        Return item
    End Function

    ''' <summary>
    ''' "Spec" and "NC" carry no padding, so their Value equals their Text exactly.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control26() As ListItem
        Dim item As New ListItem()
        item.Text = "Spec"
        Return item
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control27() As ListItem
        Dim item As New ListItem()
        item.Text = "NC"
        Return item
    End Function

    ''' <summary>
    ''' The order of these Add calls fixes each item's position: Reg 0, OT 1, Spec 2, NC 3.
    ''' SelectedIndex on the server follows the same numbering.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control23(ByVal items As ListItemCollection)
        items.Add(__BuildControl__control24())
        items.Add(__BuildControl__control25())
        items.Add(__BuildControl__control26())
        items.Add(__BuildControl__control27())
    End Sub

    ''' <summary>
    ''' The onchange attribute lands on the list's outer element and calls GetSelectedItem from the
    ''' head script, which returns false. AutoPostBack is not set, so a change posts back only
    ''' through that script's __doPostBack call.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRadioButtonList1() As RadioButtonList
        Dim ctrl As New RadioButtonList()
        RadioButtonList1 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RadioButtonList1"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("onchange", "return GetSelectedItem();")
        ctrl.Font.Size = FontUnit.Large
        ctrl.RepeatDirection = RepeatDirection.Horizontal
        ctrl.Width = New Unit(235, UnitType.Pixel)
        ' The second IAttributeAccessor call sets the style attribute. Auto margins centre the
        ' list within its cell.
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin: 0 auto 0 auto; text-align: center")
        __BuildControl__control23(ctrl.Items)
        Return ctrl
    End Function

    ''' <summary>
    ''' Receives the value written by GetSelectedItem. A HiddenField posts its value with the form
    ''' and raises ValueChanged on the server when the value differs from the previous one.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlHiddenFieldOpt() As HiddenField
        Dim ctrl As New HiddenField()
        HiddenFieldOpt = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "HiddenFieldOpt"
        Return ctrl
    End Function

    ''' <summary>
    ''' Dummy target for ModalPopupExtender3, following the same pattern as the other hidden popup
    ''' targets.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhfForCompleteQuestion() As HiddenField
        Dim ctrl As New HiddenField()
        hfForCompleteQuestion = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "hfForCompleteQuestion"
        Return ctrl
    End Function

    ''' <summary>
    ''' Completion-question popup over Panel6. Panel6 is also the drag handle, so the whole popup
    ''' can be dragged. ButtonComplete and ButtonNotComplete are not named as OK or Cancel controls,
    ''' so both post back normally.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlModalPopupExtender3() As AjaxControlToolkit.ModalPopupExtender
        Dim ctrl As New AjaxControlToolkit.ModalPopupExtender()
        ModalPopupExtender3 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ModalPopupExtender3"
        ctrl.TargetControlID = "hfForCompleteQuestion"
        ctrl.PopupControlID = "Panel6"
        ctrl.BackgroundCssClass = "modalBackground"
        ctrl.OkControlID = "CancelButton"
        ctrl.OnOkScript = "onItemLookupOk()"
        ctrl.CancelControlID = "CancelButton"
        ctrl.DropShadow = True
        ctrl.PopupDragHandleControlID = "Panel6"
        Return ctrl
    End Function

    ''' <summary>
    ''' ButtonDetails, ButtonParts, ButtonNotes and ButtonSummary share one look: 300 by 45 pixels,
    ''' XLarge Arial, background (213,240,244). Only ButtonDetails sets Font.Bold False, overriding
    ''' any bold a skin might apply.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonDetails() As Button
        Dim ctrl As New Button()
        ButtonDetails = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonDetails"
        ctrl.BackColor = System.Drawing.Color.FromArgb(213, 240, 244)
        ctrl.Font.Names = New String() {"Arial"}
        ctrl.Font.Size = FontUnit.XLarge
        ctrl.Height = New Unit(45, UnitType.Pixel)
        ctrl.Text = "WO Detail"
        ctrl.Width = New Unit(300, UnitType.Pixel)
        ctrl.Font.Bold = False
        Return ctrl
    End Function

    ''' <summary>
    ''' Rounded corners for ButtonDetails. Each of the four navigation buttons gets the same
    ''' extender pair, targeted by ID.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonDetails_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
        Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
        ButtonDetails_RoundedCornersExtender = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonDetails_RoundedCornersExtender"
        ctrl.Enabled = True
        ctrl.TargetControlID = "ButtonDetails"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonDetails_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
        Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
        ButtonDetails_DropShadowExtender = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonDetails_DropShadowExtender"
        ctrl.Enabled = True
        ctrl.TargetControlID = "ButtonDetails"
        Return ctrl
    End Function

    ''' <summary>
    ''' Parts navigation button, identical in size and style to ButtonDetails apart from its text
    ''' and the absent Bold setting.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonParts() As Button
        Dim ctrl As New Button()
        ButtonParts = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonParts"
        ctrl.BackColor = System.Drawing.Color.FromArgb(213, 240, 244)
        ctrl.Font.Names = New String() {"Arial"}
        ctrl.Font.Size = FontUnit.XLarge
        ctrl.Height = New Unit(45, UnitType.Pixel)
        ctrl.Text = "Parts"
        ctrl.Width = New Unit(300, UnitType.Pixel)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonParts_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
        Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
        ButtonParts_RoundedCornersExtender = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonParts_RoundedCornersExtender"
        ctrl.Enabled = True
        ctrl.TargetControlID = "ButtonParts"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonParts_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
        Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
        ButtonParts_DropShadowExtender = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonParts_DropShadowExtender"
        ctrl.Enabled = True
        ctrl.TargetControlID = "ButtonParts"
        Return ctrl
    End Function

    ''' <summary>
    ''' Notes navigation button, same look as ButtonParts.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonNotes() As Button
        Dim ctrl As New Button()
        ButtonNotes = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonNotes"
        ctrl.BackColor = System.Drawing.Color.FromArgb(213, 240, 244)
        ctrl.Font.Names = New String() {"Arial"}
        ctrl.Font.Size = FontUnit.XLarge
        ctrl.Height = New Unit(45, UnitType.Pixel)
        ctrl.Text = "Notes"
        ctrl.Width = New Unit(300, UnitType.Pixel)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonNotes_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
        Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
        ButtonNotes_RoundedCornersExtender = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonNotes_RoundedCornersExtender"
        ctrl.Enabled = True
        ctrl.TargetControlID = "ButtonNotes"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonNotes_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
        Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
        ButtonNotes_DropShadowExtender = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonNotes_DropShadowExtender"
        ctrl.Enabled = True
        ctrl.TargetControlID = "ButtonNotes"
        Return ctrl
    End Function

    ''' <summary>
    ''' Summary navigation button, the last of the four stacked navigation buttons.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonSummary() As Button
        Dim ctrl As New Button()
        ButtonSummary = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonSummary"
        ctrl.BackColor = System.Drawing.Color.FromArgb(213, 240, 244)
        ctrl.Font.Names = New String() {"Arial"}
        ctrl.Font.Size = FontUnit.XLarge
        ctrl.Height = New Unit(45, UnitType.Pixel)
        ctrl.Text = "Summary"
        ctrl.Width = New Unit(300, UnitType.Pixel)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonSummary_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
        Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
        ButtonSummary_RoundedCornersExtender = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonSummary_RoundedCornersExtender"
        ctrl.Enabled = True
        ctrl.TargetControlID = "ButtonSummary"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonSummary_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
        Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
        ButtonSummary_DropShadowExtender = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonSummary_DropShadowExtender"
        ctrl.Enabled = True
        ctrl.TargetControlID = "ButtonSummary"
        Return ctrl
    End Function

    ''' <summary>
    ''' Back button, 140 by 40 pixels. It sits beside btnLogout after three line breaks below the
    ''' navigation buttons.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlbtnBack() As Button
        Dim ctrl As New Button()
        btnBack = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "btnBack"
        ctrl.Height = New Unit(40, UnitType.Pixel)
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 0px")
        ctrl.Text = "Back to WO List"
        ctrl.Width = New Unit(140, UnitType.Pixel)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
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

    <System.Diagnostics.DebuggerNonUserCode()>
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
    ''' Log-out button, slightly wider than btnBack at 145 pixels, with its own extender pair.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlbtnLogout() As Button
        Dim ctrl As New Button()
        btnLogout = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "btnLogout"
        ctrl.Height = New Unit(40, UnitType.Pixel)
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 0px")
        ctrl.Text = "Log out"
        ctrl.Width = New Unit(145, UnitType.Pixel)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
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

    <System.Diagnostics.DebuggerNonUserCode()>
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
    ''' Read-only note id. With ReadOnly True, the browser prevents typing and the TextBox does not
    ''' take a posted value into Text. The displayed id is always the one the server last assigned,
    ''' carried in view state.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtNoteID() As TextBox
        Dim ctrl As New TextBox()
        txtNoteID = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtNoteID"
        ctrl.Font.Size = FontUnit.Large
        ctrl.ReadOnly = True
        ctrl.Width = New Unit(206, UnitType.Pixel)
        Return ctrl
    End Function

    ''' <summary>
    ''' Checkbox inside the note popup header. Its inline style also sets the font size, unlike
    ''' chkInvc.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlchkWO() As CheckBox
        Dim ctrl As New CheckBox()
        chkWO = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "chkWO"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: left; font-size: medium")
        ctrl.Text = "Print on WO form"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlchkInvc() As CheckBox
        Dim ctrl As New CheckBox()
        chkInvc = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "chkInvc"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: left")
        ctrl.Text = "Print on invoice"
        Return ctrl
    End Function

    ''' <summary>
    ''' Header strip of the note popup, holding the note id and the two print checkboxes. The
    ''' cursor: move style marks it as the drag handle that ModalPopupExtender1 names through
    ''' PopupDragHandleControlID.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPanel3() As Panel
        Dim ctrl As New Panel()
        Panel3 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Panel3"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "cursor: move;background-color:#DDDDDD;border:solid 1px Gray;color:Black")
        ctrl.Height = New Unit(103, UnitType.Pixel)
        ctrl.Width = New Unit(466, UnitType.Pixel)
        Dim parser As IParserAccessor = ctrl
        ' Static markup around the header controls: a div with two fixed-height paragraphs, one
        ' for the note id and one for the checkboxes.
        parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & "                <div>  " & vbCrLf & "                    <p style=""height: 34px; margin-top: 8px"">Note ID&nbsp; &nbsp;" & vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControltxtNoteID())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        &nbsp;&nbsp;&nbsp;</p>  " & vbCrLf & "                    <p style=""height: 34px; margin-top: 8px"">" & vbCrLf & "                        &nbsp;"))
        parser.AddParsedSubObject(__BuildControlchkWO())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlchkInvc())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </p>" & vbCrLf & "                </div>  " & vbCrLf & "            "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Multi-line note body, 440 by 226 pixels, which renders as a textarea.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtNoteText() As TextBox
        Dim ctrl As New TextBox()
        txtNoteText = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtNoteText"
        ctrl.Font.Bold = False
        ctrl.Font.Names = New String() {"Microsoft Sans Serif"}
        ctrl.Font.Size = FontUnit.Large
        ctrl.Height = New Unit(226, UnitType.Pixel)
        ctrl.TextMode = TextBoxMode.MultiLine
        ctrl.Width = New Unit(440, UnitType.Pixel)
        Return ctrl
    End Function

    ''' <summary>
    ''' Save button for the note popup. It is not the extender's OK control, so it posts back and
    ''' leaves the save work to server code.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonSaveNote() As Button
        Dim ctrl As New Button()
        ButtonSaveNote = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonSaveNote"
        ctrl.BackColor = System.Drawing.Color.FromArgb(213, 240, 244)
        ctrl.Font.Names = New String() {"Arial"}
        ctrl.Font.Size = FontUnit.Large
        ctrl.Height = New Unit(39, UnitType.Pixel)
        ctrl.Text = "Save"
        ctrl.Width = New Unit(107, UnitType.Pixel)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonSaveNote_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
        Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
        ButtonSaveNote_RoundedCornersExtender = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonSaveNote_RoundedCornersExtender"
        ctrl.Enabled = True
        ctrl.TargetControlID = "ButtonSaveNote"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonSaveNote_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
        Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
        ButtonSaveNote_DropShadowExtender = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonSaveNote_DropShadowExtender"
        ctrl.Enabled = True
        ctrl.TargetControlID = "ButtonSaveNote"
        Return ctrl
    End Function

    ''' <summary>
    ''' Predefined-note picker. OnClientClick runs SetMobileSize first, so txtDeviceType already
    ''' holds its value when the image button posts back; "return true" then lets the postback go
    ''' ahead. The ImageUrl is app-relative and resolved against the application root.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlImageButtonPredefNote() As ImageButton
        Dim ctrl As New ImageButton()
        ImageButtonPredefNote = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ImageButtonPredefNote"
        ctrl.AlternateText = "Predef Note"
        ctrl.BackColor = System.Drawing.Color.FromArgb(213, 240, 244)
        ctrl.Height = New Unit(40, UnitType.Pixel)
        ctrl.ImageUrl = "~/Images/Document.ico"
        ctrl.OnClientClick = "SetMobileSize(); return true;"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 0px; text-align: right;")
        ctrl.ToolTip = "Apply predefined note"
        ctrl.Width = New Unit(41, UnitType.Pixel)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlImageButtonPredefNote_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
        Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
        ImageButtonPredefNote_RoundedCornersExtender = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ImageButtonPredefNote_RoundedCornersExtender"
        ctrl.Enabled = True
        ctrl.TargetControlID = "ImageButtonPredefNote"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlImageButtonPredefNote_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
        Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
        ImageButtonPredefNote_DropShadowExtender = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ImageButtonPredefNote_DropShadowExtender"
        ctrl.Enabled = True
        ctrl.TargetControlID = "ImageButtonPredefNote"
        Return ctrl
    End Function

    ''' <summary>
    ''' Cancel button in the note popup. ModalPopupExtender1 and ModalPopupExtender3 both name this
    ''' ID as their OK and Cancel control.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCancelButton() As Button
        Dim ctrl As New Button()
        CancelButton = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CancelButton"
        ctrl.Height = New Unit(39, UnitType.Pixel)
        ctrl.Text = "Cancel"
        ctrl.Width = New Unit(107, UnitType.Pixel)
        ctrl.Font.Names = New String() {"Arial"}
        ctrl.Font.Size = FontUnit.Large
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCancelButton_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
        Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
        CancelButton_RoundedCornersExtender = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CancelButton_RoundedCornersExtender"
        ctrl.Enabled = True
        ctrl.TargetControlID = "CancelButton"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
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
    ''' Data source placed inside Panel1. A SqlDataSource renders no markup, so its position affects
    ''' only the control tree. Its query returns every IM_ITEM row's number, description, category
    ''' and first price.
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
    ''' Note popup container. It holds, in order: Panel3 header, note text, Save, predefined-note
    ''' button and Cancel (each button followed by its two extenders), then SqlDataSource2. The
    ''' modalPopup class and display:inherit style apply while ModalPopupExtender1 shows it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPanel1() As Panel
        Dim ctrl As New Panel()
        Panel1 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Panel1"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "display:inherit;")
        ctrl.CssClass = "modalPopup"
        ctrl.Width = New Unit(468, UnitType.Pixel)
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & "            " & vbCrLf & "            "))
        parser.AddParsedSubObject(__BuildControlPanel3())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "              <div>" & vbCrLf & "                  <br />" & vbCrLf & "                  "))
        parser.AddParsedSubObject(__BuildControltxtNoteText())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <br/>" & vbCrLf & "                <p style=""text-align: center; height: 39px;"">  " & vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlButtonSaveNote())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlButtonSaveNote_RoundedCornersExtender())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlButtonSaveNote_DropShadowExtender())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    &nbsp;&nbsp; &nbsp;&nbsp;&nbsp;&nbsp; &nbsp;&nbsp;&nbsp;&nbsp;"))
        parser.AddParsedSubObject(__BuildControlImageButtonPredefNote())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlImageButtonPredefNote_RoundedCornersExtender())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlImageButtonPredefNote_DropShadowExtender())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    &nbsp;&nbsp;&nbsp;&nbsp; &nbsp; &nbsp; &nbsp;" & vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlCancelButton())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlCancelButton_RoundedCornersExtender())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlCancelButton_DropShadowExtender())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </p>" & vbCrLf & "             </div>" & vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlSqlDataSource2())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Filter box for the predefined-note search by note id, 70 pixels wide.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtPNoteLookupNoteID() As TextBox
        Dim ctrl As New TextBox()
        txtPNoteLookupNoteID = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtPNoteLookupNoteID"
        ctrl.Width = New Unit(70, UnitType.Pixel)
        Return ctrl
    End Function

    ''' <summary>
    ''' Filter box for searching by description.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtPNoteLookupDescr() As TextBox
        Dim ctrl As New TextBox()
        txtPNoteLookupDescr = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtPNoteLookupDescr"
        ctrl.Height = New Unit(24, UnitType.Pixel)
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 0px")
        ctrl.Width = New Unit(145, UnitType.Pixel)
        Return ctrl
    End Function

    ''' <summary>
    ''' Search button for the predefined-note lookup. It keeps default submit behaviour and
    ''' validation.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlBtnPNoteSearch() As Button
        Dim ctrl As New Button()
        BtnPNoteSearch = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnPNoteSearch"
        ctrl.Height = New Unit(27, UnitType.Pixel)
        ctrl.Text = "Search"
        Return ctrl
    End Function

    ''' <summary>
    ''' Search bar and drag handle of the lookup popup. DefaultButton names the button that Enter
    ''' triggers while focus is inside this panel.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPanel5() As Panel
        Dim ctrl As New Panel()
        Panel5 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Panel5"
        ctrl.DefaultButton = "btnPnoteSearch"
        ctrl.Height = New Unit(44, UnitType.Pixel)
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "cursor: move;background-color:#DDDDDD;border:solid 1px Gray;color:Black")
        ctrl.Width = New Unit(483, UnitType.Pixel)
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div style=""width: 489px"">" & vbCrLf & "                    <p style=""height: 34px; margin-top: 8px; width: 472px;"">" & vbCrLf & "                            Note ID&nbsp;" & vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControltxtPNoteLookupNoteID())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            &nbsp;&nbsp;&nbsp;&nbsp;&nbsp; Desc&nbsp;&nbsp;" & vbCrLf & "                             "))
        parser.AddParsedSubObject(__BuildControltxtPNoteLookupDescr())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                             &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & vbCrLf & "                             "))
        parser.AddParsedSubObject(__BuildControlBtnPNoteSearch())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </p>" & vbCrLf & "                </div>" & vbCrLf & "                "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control28(ByVal itemStyle As TableItemStyle)
        itemStyle.BackColor = System.Drawing.Color.FromArgb(227, 234, 235)
    End Sub

    ''' <summary>
    ''' Select link for each predefined note. Selecting sets GridView3.SelectedIndex, and
    ''' GridView3.DataKeys for that row then gives its Note_ID.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control32() As LinkButton
        Dim ctrl As New LinkButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LKBConfirme1"
        ctrl.CommandName = "Select"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("Select"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control31(ByVal container As Control)
        Dim parser As IParserAccessor = container
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                 "))
        parser.AddParsedSubObject(__BuildControl__control32())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
    End Sub

    ''' <summary>
    ''' First column of GridView3. It has no header template or header text, so its header cell is
    ''' empty and it offers no sort link.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control30() As TemplateField
        Dim field As New TemplateField()
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control31), Nothing)
        Return field
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control34(ByVal itemStyle As TableItemStyle)
        itemStyle.HorizontalAlign = HorizontalAlign.Center
    End Sub

    ''' <summary>
    ''' Note_ID column. HorizontalAlign is set directly and then again by the helper to the same
    ''' Center value, so removing either line alone changes nothing.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control33() As BoundField
        Dim field As New BoundField()
        field.DataField = "Note_ID"
        field.HeaderText = "Note_ID"
        field.SortExpression = "Note_ID"
        field.ReadOnly = True
        field.ItemStyle.HorizontalAlign = HorizontalAlign.Center
        __BuildControl__control34(field.ItemStyle)
        Return field
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control36(ByVal itemStyle As TableItemStyle)
        itemStyle.HorizontalAlign = HorizontalAlign.Left
    End Sub

    ''' <summary>
    ''' Description column, left-aligned through the same double assignment pattern as the Note_ID
    ''' column.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control35() As BoundField
        Dim field As New BoundField()
        field.DataField = "Description"
        field.HeaderText = "Description"
        field.SortExpression = "Description"
        field.ItemStyle.HorizontalAlign = HorizontalAlign.Left
        __BuildControl__control36(field.ItemStyle)
        Return field
    End Function

    ''' <summary>
    ''' Column order for GridView3: Select, Note_ID, Description.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control29(ByVal columns As DataControlFieldCollection)
        columns.Add(__BuildControl__control30())
        columns.Add(__BuildControl__control33())
        columns.Add(__BuildControl__control35())
    End Sub

    ''' <summary>
    ''' FooterStyle: dark green (28,94,85) with bold white text, the same as HeaderStyle below.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control37(ByVal itemStyle As TableItemStyle)
        itemStyle.BackColor = System.Drawing.Color.FromArgb(28, 94, 85)
        itemStyle.Font.Bold = True
        itemStyle.ForeColor = System.Drawing.Color.White
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control38(ByVal itemStyle As TableItemStyle)
        itemStyle.BackColor = System.Drawing.Color.FromArgb(102, 102, 102)
        itemStyle.ForeColor = System.Drawing.Color.White
        itemStyle.HorizontalAlign = HorizontalAlign.Center
    End Sub

    ''' <summary>
    ''' SelectedRowStyle: the picked note's row turns (197,187,175) with bold dark text, so a Select
    ''' click is visible before OK is pressed.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control39(ByVal itemStyle As TableItemStyle)
        itemStyle.BackColor = System.Drawing.Color.FromArgb(197, 187, 175)
        itemStyle.Font.Bold = True
        itemStyle.ForeColor = System.Drawing.Color.FromArgb(51, 51, 51)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control40(ByVal itemStyle As TableItemStyle)
        itemStyle.BackColor = System.Drawing.Color.FromArgb(28, 94, 85)
        itemStyle.Font.Bold = True
        itemStyle.ForeColor = System.Drawing.Color.White
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control41(ByVal itemStyle As TableItemStyle)
        itemStyle.BackColor = System.Drawing.Color.FromArgb(124, 111, 87)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control42(ByVal itemStyle As TableItemStyle)
        itemStyle.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Predefined-note grid. With AllowPaging, AllowSorting and DataSourceID together, the grid
    ''' pages and sorts through SqlDataSource3 on its own. At the default page size of 10, 25 notes
    ''' give 3 pages (10, 10 and 5 rows). Sorting uses each bound column's SortExpression, so the
    ''' Select column cannot be sorted.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlGridView3() As GridView
        Dim ctrl As New GridView()
        GridView3 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "GridView3"
        ctrl.AllowPaging = True
        ctrl.AllowSorting = True
        ctrl.AutoGenerateColumns = False
        ctrl.CellPadding = 4
        ctrl.DataSourceID = "SqlDataSource3"
        ctrl.EmptyDataText = "No predefined notes to look up"
        ctrl.ForeColor = System.Drawing.Color.FromArgb(51, 51, 51)
        ctrl.GridLines = GridLines.None
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin: 0 auto 0 auto; text-align: center")
        ctrl.Font.Names = New String() {"Verdana"}
        ctrl.Font.Size = FontUnit.Medium
        ' DataKeyNames keeps each displayed row's Note_ID, so code reading the selected key gets
        ' the right note even on a later page.
        ctrl.DataKeyNames = New String() {"Note_ID"}
        ctrl.HorizontalAlign = HorizontalAlign.Center
        __BuildControl__control28(ctrl.RowStyle)
        __BuildControl__control29(ctrl.Columns)
        __BuildControl__control37(ctrl.FooterStyle)
        __BuildControl__control38(ctrl.PagerStyle)
        __BuildControl__control39(ctrl.SelectedRowStyle)
        __BuildControl__control40(ctrl.HeaderStyle)
        __BuildControl__control41(ctrl.EditRowStyle)
        __BuildControl__control42(ctrl.AlternatingRowStyle)
        Return ctrl
    End Function

    ''' <summary>
    ''' OK button of the lookup popup. It is not named by ModalPopupExtender2, so it posts back as
    ''' an ordinary button, with validation skipped.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlOkLocButton() As Button
        Dim ctrl As New Button()
        OkLocButton = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "OkLocButton"
        ctrl.CausesValidation = False
        ctrl.Height = New Unit(35, UnitType.Pixel)
        ctrl.Text = "OK"
        ctrl.Width = New Unit(77, UnitType.Pixel)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlOkLocButton_RoundedCornersExtender0() As AjaxControlToolkit.RoundedCornersExtender
        Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
        OkLocButton_RoundedCornersExtender0 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "OkLocButton_RoundedCornersExtender0"
        ctrl.Enabled = True
        ctrl.TargetControlID = "OkLocButton"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlOkLocButton_DropShadowExtender0() As AjaxControlToolkit.DropShadowExtender
        Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
        OkLocButton_DropShadowExtender0 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "OkLocButton_DropShadowExtender0"
        ctrl.Enabled = True
        ctrl.TargetControlID = "OkLocButton"
        Return ctrl
    End Function

    ''' <summary>
    ''' Cancel button of the lookup popup. ModalPopupExtender2 names it as both OK and Cancel
    ''' control, so clicking it is handled on the client by the extender.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCancelLocButton() As Button
        Dim ctrl As New Button()
        CancelLocButton = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CancelLocButton"
        ctrl.Height = New Unit(35, UnitType.Pixel)
        ctrl.Text = "Cancel"
        ctrl.Width = New Unit(77, UnitType.Pixel)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCancelLocButton_RoundedCornersExtender0() As AjaxControlToolkit.RoundedCornersExtender
        Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
        CancelLocButton_RoundedCornersExtender0 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CancelLocButton_RoundedCornersExtender0"
        ctrl.Enabled = True
        ctrl.TargetControlID = "CancelLocButton"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCancelLocButton_DropShadowExtender0() As AjaxControlToolkit.DropShadowExtender
        Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
        CancelLocButton_DropShadowExtender0 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CancelLocButton_DropShadowExtender0"
        ctrl.Enabled = True
        ctrl.TargetControlID = "CancelLocButton"
        Return ctrl
    End Function

    ''' <summary>
    ''' Data source for GridView3, found by its ID because Panel4 and Panel5 are not naming
    ''' containers. ProviderName is set explicitly, and its query returns every PREDEF_NOTES row's
    ''' id and description.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlSqlDataSource3() As SqlDataSource
        Dim ctrl As New SqlDataSource()
        SqlDataSource3 = ctrl
        ctrl.ID = "SqlDataSource3"
        ctrl.SelectCommand = "SELECT [Note_ID], [Description] FROM [PREDEF_NOTES]"
        ctrl.ProviderName = "System.Data.SqlClient"
        Return ctrl
    End Function

    ''' <summary>
    ''' Lookup popup container. It holds Panel5's search bar, GridView3, OK and Cancel with their
    ''' extenders, then SqlDataSource3. Its height is fixed at 431 pixels and its content is
    ''' centred.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPanel4() As Panel
        Dim ctrl As New Panel()
        Panel4 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Panel4"
        ctrl.CssClass = "modalPopup"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "display:inherit;")
        ctrl.Width = New Unit(492, UnitType.Pixel)
        ctrl.Height = New Unit(431, UnitType.Pixel)
        ctrl.HorizontalAlign = HorizontalAlign.Center
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        parser.AddParsedSubObject(__BuildControlPanel5())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div style=""width: 448px; text-align:center"">" & vbCrLf & "                <br />" & vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlGridView3())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <p style=""text-align: center; height: 39px;"">" & vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlOkLocButton())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        parser.AddParsedSubObject(__BuildControlOkLocButton_RoundedCornersExtender0())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlOkLocButton_DropShadowExtender0())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; &nbsp;" & vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlCancelLocButton())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlCancelLocButton_RoundedCornersExtender0())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlCancelLocButton_DropShadowExtender0())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlSqlDataSource3())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </p>" & vbCrLf & "            </div>" & vbCrLf & "        "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Text box inside the completion popup, in validation group "sig". With EnableViewState False,
    ''' its Text comes from the posted form on each postback.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlTextBox2() As TextBox
        Dim ctrl As New TextBox()
        TextBox2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "TextBox2"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("ValidateRequest", "Disabled")
        ctrl.Height = New Unit(22, UnitType.Pixel)
        ctrl.Width = New Unit(116, UnitType.Pixel)
        ctrl.EnableTheming = True
        ctrl.EnableViewState = False
        ctrl.ValidationGroup = "sig"
        Return ctrl
    End Function

    ''' <summary>
    ''' Second text box in the completion popup, configured like TextBox2.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlTextBox3() As TextBox
        Dim ctrl As New TextBox()
        TextBox3 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "TextBox3"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("ValidateRequest", "Disabled")
        ctrl.Height = New Unit(22, UnitType.Pixel)
        ctrl.Width = New Unit(116, UnitType.Pixel)
        ctrl.EnableTheming = True
        ctrl.EnableViewState = False
        ctrl.ValidationGroup = "sig"
        Return ctrl
    End Function

    ''' <summary>
    ''' "Yes" button of the completion popup. OnClientClick returns ValidateEmail()'s result: false
    ''' cancels the postback, true lets the submit continue.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonComplete() As Button
        Dim ctrl As New Button()
        ButtonComplete = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonComplete"
        ctrl.BackColor = System.Drawing.Color.FromArgb(213, 240, 244)
        ctrl.Font.Names = New String() {"Arial"}
        ctrl.Font.Size = FontUnit.Large
        ctrl.Height = New Unit(44, UnitType.Pixel)
        ctrl.Width = New Unit(100, UnitType.Pixel)
        ctrl.Text = "Yes"
        ctrl.OnClientClick = "return ValidateEmail();"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonComplete_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
        Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
        ButtonComplete_RoundedCornersExtender = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonComplete_RoundedCornersExtender"
        ctrl.Enabled = True
        ctrl.TargetControlID = "ButtonComplete"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonComplete_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
        Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
        ButtonComplete_DropShadowExtender = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonComplete_DropShadowExtender"
        ctrl.Enabled = True
        ctrl.TargetControlID = "ButtonComplete"
        Return ctrl
    End Function

    ''' <summary>
    ''' "No" button of the completion popup. ClearSigTextFld runs first, then "return true" lets the
    ''' postback proceed. CausesValidation False means no validator blocks it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonNotComplete() As Button
        Dim ctrl As New Button()
        ButtonNotComplete = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonNotComplete"
        ctrl.BackColor = System.Drawing.Color.FromArgb(213, 240, 244)
        ctrl.CausesValidation = False
        ctrl.Font.Names = New String() {"Arial"}
        ctrl.Font.Size = FontUnit.Large
        ctrl.Height = New Unit(44, UnitType.Pixel)
        ctrl.OnClientClick = "ClearSigTextFld(); return true;"
        ctrl.Text = "No"
        ctrl.Width = New Unit(100, UnitType.Pixel)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonNotComplete_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
        Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
        ButtonNotComplete_RoundedCornersExtender = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonNotComplete_RoundedCornersExtender"
        ctrl.Enabled = True
        ctrl.TargetControlID = "ButtonNotComplete"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlButtonNotComplete_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
        Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
        ButtonNotComplete_DropShadowExtender = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ButtonNotComplete_DropShadowExtender"
        ctrl.Enabled = True
        ctrl.TargetControlID = "ButtonNotComplete"
        Return ctrl
    End Function

    ''' <summary>
    ''' Completion popup container. It is built from two resource slices and the controls between
    ''' them: offset 3405 length 888 (bytes 3405 to 4292), then offset 4293 length 287 (up to 4579).
    ''' 3405+888=4293, so the two slices are back to back and continue right after the head script's
    ''' last slice.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPanel6() As Panel
        Dim ctrl As New Panel()
        Panel6 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Panel6"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "display:inherit;")
        ctrl.CssClass = "modalPopup"
        ctrl.Width = New Unit(318, UnitType.Pixel)
        ctrl.HorizontalAlign = HorizontalAlign.Center
        ' Written as a plain attribute named VerticalAlign on the rendered element.
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("VerticalAlign", "Center")
        ctrl.Height = New Unit(109, UnitType.Pixel)
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3405, 888, True))
        parser.AddParsedSubObject(__BuildControlTextBox2())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf & "        "))
        parser.AddParsedSubObject(__BuildControlTextBox3())
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4293, 287, True))
        parser.AddParsedSubObject(__BuildControlButtonComplete())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    " & vbCrLf & "             " & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlButtonComplete_RoundedCornersExtender())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlButtonComplete_DropShadowExtender())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    " & vbCrLf & "             " & vbCrLf & "                &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; &nbsp;"))
        parser.AddParsedSubObject(__BuildControlButtonNotComplete())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "             " & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlButtonNotComplete_RoundedCornersExtender())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlButtonNotComplete_DropShadowExtender())
        ' Closing literal that ends a td, tr, table and two divs. These close elements opened in
        ' earlier emitted markup, so tags added or removed on either side must stay balanced.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "             " & vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        </table>" & vbCrLf & "    </div>" & vbCrLf & "    " & vbCrLf & "</div>" & vbCrLf & "     " & vbCrLf & "    "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds everything inside ContentPlaceHolder1 in markup order. The order of the
    ''' AddParsedSubObject calls is both the render order and each control's index in the
    ''' container's Controls. Two more resource slices supply larger static blocks: offset 4580
    ''' length 256 and offset 4836 length 280.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlContent2(ByVal container As Control)
        Dim parser As IParserAccessor = container
        parser.AddParsedSubObject(New LiteralControl("   " & vbCrLf & "    "))
        parser.AddParsedSubObject(__BuildControllblDetailsHdr())
        ' Slice from 4580 to 4835. It starts exactly where Panel6's second slice ends
        ' (4293+287=4580), and the slice at 4836 follows it (4580+256=4836).
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4580, 256, True))
        parser.AddParsedSubObject(__BuildControllblName())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style30"">" & vbCrLf & "                Task name</td>" & vbCrLf & "            <td class=""style31"">" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControllblTaskName())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style42"">" & vbCrLf & "                Model / Serial</td>" & vbCrLf & "            <td class=""style24"">" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControllblModel())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;/" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControllblSerial())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style25"">" & vbCrLf & "                Eqp desc</td>" & vbCrLf & "            <td class=""style26"">" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControllblEqpDesc())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style43"">" & vbCrLf & "                Invoice code</td>" & vbCrLf & "            <td class=""style34"">" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControllblInvcCode())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style44"">" & vbCrLf & "                Problem</td>" & vbCrLf & "            <td class=""style5"">" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControllblProblem())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        </table>" & vbCrLf & "                "))
        ' The hidden labels come after the details table closes. They render nothing but sit in
        ' the tree, where code can read and write them.
        parser.AddParsedSubObject(__BuildControllblCustNo())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            " & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControllblWOContact1Email())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            " & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControllblWOEntryUser())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            " & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControllblWOLastMaintUser())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            " & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControllblTaxAmt())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            " & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControllblBalDue())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            " & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControllblPmntsRcvd())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            " & vbCrLf & "    <br style=""font-size: x-small"" />" & vbCrLf & "    "))
        ' The grid is added before SqlDataSource1. DataSourceID is resolved by ID when the grid
        ' binds, not when it is added, so this order works.
        parser.AddParsedSubObject(__BuildControlGridView1())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        parser.AddParsedSubObject(__BuildControlSqlDataSource1())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        parser.AddParsedSubObject(__BuildControlcmdAddNew())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlcmdAddNew_RoundedCornersExtender())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        parser.AddParsedSubObject(__BuildControlcmdAddNew_DropShadowExtender())
        ' Opens the bordered entry table. Its rows pair an action button column (style39) with a
        ' caption and an input cell.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <br />" & vbCrLf & "    <br style=""font-size: x-small"" />" & vbCrLf & "    <table cellpadding=""4"" cellspacing=""3"" class=""style1"" " & vbCrLf & "        style=""border-style: solid; border-color: #C0C0C0"">" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style39"">" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlButtonStartNow())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlButtonStartNow_RoundedCornersExtender())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlButtonStartNow_DropShadowExtender())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style18"">" & vbCrLf & "                Start date/time</td>" & vbCrLf & "            <td class=""style38"">" & vbCrLf & "                &nbsp;" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControltxtStartDate())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlCalendarExtender1())
        parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & "                &nbsp;&nbsp;"))
        parser.AddParsedSubObject(__BuildControltxtStartTime())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style39"">" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlButtonStopNow())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlButtonStopNow_RoundedCornersExtender())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlButtonStopNow_DropShadowExtender())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style18"">" & vbCrLf & "                Stop date/time</td>" & vbCrLf & "            <td class=""style38"">" & vbCrLf & "                &nbsp;" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControltxtStopDate())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControltxtStopDate_CalendarExtender())
        parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & "                &nbsp;&nbsp;"))
        parser.AddParsedSubObject(__BuildControltxtStopTime())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style39"">" & vbCrLf & "                 "))
        ' The note-lookup hidden field and its popup extender share the left cell of the third
        ' row. They render no visible content there.
        parser.AddParsedSubObject(__BuildControlhfForPredefNoteLookup())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "    "))
        parser.AddParsedSubObject(__BuildControlModalPopupExtender2())
        parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & vbCrLf & "            </td>" & vbCrLf & "            <td class=""style18"">" & vbCrLf & "                Hrs to bill</td>" & vbCrLf & "            <td class=""style17"">" & vbCrLf & "                &nbsp;" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControltxtHrsToBill())
        ' Opens a display:none div that hides txtDeviceType from view while keeping it in the
        ' form, so its value is still posted.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;" & vbCrLf & "<div style=""display: none"">" & vbCrLf & "    " & vbCrLf & "    "))
        parser.AddParsedSubObject(__BuildControltxtDeviceType())
        ' Slice from 4836 to 5115 (4836+280), the last of the contiguous resource slices.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4836, 280, True))
        parser.AddParsedSubObject(__BuildControlButtonLaborNote())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlButtonLaborNote_RoundedCornersExtender())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlButtonLaborNote_DropShadowExtender())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style18"">" & vbCrLf & "                Hourly rate</td>" & vbCrLf & "            <td class=""style17"">" & vbCrLf & "                &nbsp;" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControltxtHrlyRate())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControltxtHrlyCost())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style39"">" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlhfForNotePopup())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        parser.AddParsedSubObject(__BuildControlModalPopupExtender1())
        parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & vbCrLf & "            </td>" & vbCrLf & "            <td class=""style18"">" & vbCrLf & "                Work desc</td>" & vbCrLf & "            <td class=""style46"">" & vbCrLf & "                &nbsp;" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControltxtWorkDesc())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style39"">" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlButtonSaveLabor())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlButtonSaveLabor_RoundedCornersExtender())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlButtonSaveLabor_DropShadowExtender())
        ' The radio list cell spans two columns and is right-aligned, next to the Save button.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </td>" & vbCrLf & "            <td class=""style12"" align=""right"" colspan=""2"">" & vbCrLf & "    "))
        parser.AddParsedSubObject(__BuildControlRadioButtonList1())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf & "    " & vbCrLf & "    "))
        parser.AddParsedSubObject(__BuildControlHiddenFieldOpt())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf & "    " & vbCrLf & "            &nbsp;" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlhfForCompleteQuestion())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        parser.AddParsedSubObject(__BuildControlModalPopupExtender3())
        parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & vbCrLf & "    " & vbCrLf & "            </td>" & vbCrLf & "            </tr>" & vbCrLf & "        </table>" & vbCrLf & "                <br />" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlButtonDetails())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlButtonDetails_RoundedCornersExtender())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        parser.AddParsedSubObject(__BuildControlButtonDetails_DropShadowExtender())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <br />" & vbCrLf & "    <br style=""font-size: xx-small"" />" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlButtonParts())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlButtonParts_RoundedCornersExtender())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        parser.AddParsedSubObject(__BuildControlButtonParts_DropShadowExtender())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <br />" & vbCrLf & "    <br style=""font-size: xx-small"" />" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlButtonNotes())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        parser.AddParsedSubObject(__BuildControlButtonNotes_RoundedCornersExtender())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        parser.AddParsedSubObject(__BuildControlButtonNotes_DropShadowExtender())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />" & vbCrLf & "    <br style=""font-size: xx-small"" />" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlButtonSummary())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        parser.AddParsedSubObject(__BuildControlButtonSummary_RoundedCornersExtender())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        parser.AddParsedSubObject(__BuildControlButtonSummary_DropShadowExtender())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & "    &nbsp; "))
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
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "&nbsp;" & vbCrLf & "    <br />" & vbCrLf & "                &nbsp;<br />" & vbCrLf & "&nbsp;<br />" & vbCrLf & "    &nbsp;<br />" & vbCrLf & "        " & vbCrLf & "        " & vbCrLf & "        "))
        ' The three popup panels come last, after the navigation buttons. Their extenders, added
        ' earlier, find them through PopupControlID when they render.
        parser.AddParsedSubObject(__BuildControlPanel1())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbCrLf & "<br />" & vbCrLf & "                " & vbCrLf & "        "))
        parser.AddParsedSubObject(__BuildControlPanel4())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                " & vbCrLf & "    <br />" & vbCrLf & "    " & vbCrLf))
        parser.AddParsedSubObject(__BuildControlPanel6())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & " " & vbCrLf & "    "))
    End Sub

    ''' <summary>
    ''' Sets the master page and title, then registers the two content templates. The keys "head"
    ''' and "ContentPlaceHolder1" must match ContentPlaceHolder IDs in MasterPage.master, or the
    ''' master page cannot place the content.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal pageCtrl As wolabor_aspx)
        pageCtrl.MasterPageFile = "~/MasterPage.master"
        pageCtrl.Title = "ServicePoint WO Labor"
        ' InitializeCulture runs here, before any content template is instantiated. A culture set
        ' in an override is therefore in force when controls are created and when the grids format
        ' their columns.
        Me.InitializeCulture()
        Me.AddContentTemplate("head", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent1)))
        Me.AddContentTemplate("ContentPlaceHolder1", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent2)))
        Dim parser As IParserAccessor = pageCtrl
        ' Whitespace from between the page's content sections. It adds no visible output.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf))
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
    End Sub

    ''' <summary>
    ''' Order matters here. Base initialisation runs first. The Shared resource pointer is set next,
    ''' because the control tree's resource slices read from it. The tree is built after that, and
    ''' the file dependencies are added last.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
    End Sub

    ''' <summary>
    ''' Returns a fixed number for this page type. It is the same for every instance and every
    ''' request.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return 19176418
    End Function

    ''' <summary>
    ''' Entry point for each request. It hands the context to the base Page implementation, which
    ''' runs the page lifecycle of init, load, postback events and render for this page.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
