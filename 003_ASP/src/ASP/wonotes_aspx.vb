Option Strict On
Option Explicit On

Imports System.Drawing
Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports AjaxControlToolkit

Namespace ASP
    ''' <summary>
    ''' Builds the entire control tree of the work-order notes page in code, then leaves rendering
    ''' and events to the ASP.NET page pipeline. The constructor fills three shared fields once.
    ''' FrameworkInitialize then, in this order, points the page at the shared string resource, runs
    ''' __BuildControlTree and registers file dependencies. __BuildControlTree attaches two content
    ''' templates to the master page. One writes head script from resource slices around
    ''' txtDeviceType's client ID. The other builds the work-order labels, the notes grid, the note
    ''' editor, the navigation buttons and a modal lookup of predefined notes. Each __BuildControl
    ''' function stores its control in a field, configures it and returns it to the parent that adds
    ''' it.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class wonotes_aspx
        Inherits Global.WONotes

        ''' <summary>
        ''' Shared by every instance of this page in the application domain. The first constructor
        ''' run sets it to True after loading the resource and the dependency list, so later
        ''' instances skip that work.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Handle to the page's string resource, read once and reused by every instance.
        ''' FrameworkInitialize hands it to SetStringResourcePointer so that markup can be written
        ''' as offset and length slices of it.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped list of the four files this page depends on. It is built once and passed to
        ''' AddWrappedFileDependencies on every request.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' A page object is created per request, so this runs on every request. Only the first run
        ''' in the application domain reads the resource and builds the dependency list; later runs
        ''' just set the path and the timeout.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            ' Gives ~-prefixed paths on this page a base, such as ~/Images/Document.ico and
            ' ~/MasterPage.master, so they resolve relative to the application root whatever the
            ' request URL looks like.
            Me.AppRelativeVirtualPath = "~/WONotes.aspx"
            ' Everything inside this block is stored in shared fields, so a second instance reuses
            ' the results instead of reading the resource and rebuilding the list again.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' The upper bound 3 gives four slots, indices 0 to 3, one per dependency file
                ' listed below.
                Dim dependencies(3) As String
                dependencies(0) = "~/WONotes.aspx"
                dependencies(1) = "~/MasterPage.master"
                dependencies(2) = "~/MasterPage.master.vb"
                dependencies(3) = "~/WONotes.aspx.vb"
                ' After wrapping, a change to any of these four files (the markup, the master page
                ' or either code file) invalidates this page type.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is in seconds, so 30000000 is about 347 days (30000000 / 86400 ≈
            ' 347.2). It is assigned on every construction, not only inside the first-run block,
            ' and ASP.NET applies it only when debug compilation is off.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False turns off the automatic wiring of Page_Load-style methods by their
        ''' names. Page events therefore reach handlers only through explicit Handles clauses or
        ''' AddHandler, which is how the Click and DataBinding handlers below are attached.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Gives the head content placeholder a render delegate and no child controls. Its markup
        ''' is written by __RenderContent1 at render time, so nothing in the head can keep view
        ''' state or raise postback events.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlContent1(ByVal ctrl As Control)
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderContent1))
        End Sub

        ''' <summary>
        ''' Writes the head markup as back-to-back slices of the string resource, with
        ''' txtDeviceType's ClientID spliced in three times. The first slice ends at 1086+1137 =
        ''' 2223, where the second starts; 2223+272 = 2495 starts the third. A change in the length
        ''' of any slice moves every later offset, including those the body literals use.
        ''' </summary>
        Private Sub __RenderContent1(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
            Me.WriteUTF8ResourceString(writer, 1086, 1137, True)
            ' ClientID is read at render time, after the master page's naming containers have
            ' prefixed it, so the script's getElementById call receives the element's real id.
            writer.Write(txtDeviceType.ClientID)
            Me.WriteUTF8ResourceString(writer, 2223, 272, True)
            writer.Write(txtDeviceType.ClientID)
            ' Inline script fragment. It sets the text box's value to 'phone'. If the window is
            ' narrower than 440 pixels it begins another lookup of the same element, and the ID
            ' written next completes that call. A 400-pixel window passes the test; a 440-pixel
            ' window does not.
            writer.Write("').value = 'phone';" & vbCrLf & "        }" & vbCrLf & "        if (window.innerWidth < 440) {" & vbCrLf & "            document.getElementById('")
            writer.Write(txtDeviceType.ClientID)
            ' The last head slice runs from 2495 for 1830 characters and ends at 4325. The final
            ' argument marks the slice as ASCII-only.
            Me.WriteUTF8ResourceString(writer, 2495, 1830, True)
        End Sub

        ''' <summary>
        ''' Shows Panel4 as a modal dialog over a modalBackground overlay. Its target is a hidden
        ''' field, which has nothing a user can click, so the popup opens only when code shows it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlModalPopupExtender2() As ModalPopupExtender
            ' The field is assigned before configuration, so code that holds ModalPopupExtender2
            ' reaches the same object that ends up in the tree. Every builder below that stores
            ' its control follows the same first step.
            Dim ctrl As New ModalPopupExtender()
            ModalPopupExtender2 = ctrl
            ctrl.TemplateControl = Me
            ' The stylesheet skin is applied before any explicit property, so each property set
            ' afterwards overrides the theme value. The same order holds in every builder that
            ' calls ApplyStyleSheetSkin.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ModalPopupExtender2"
            ctrl.TargetControlID = "hfForPredefNoteLookup"
            ctrl.PopupControlID = "Panel4"
            ctrl.BackgroundCssClass = "modalBackground"
            ctrl.OkControlID = "CancelLocButton"
            ctrl.OnOkScript = "onItemLookupOk()"
            ctrl.CancelControlID = "CancelLocButton"
            ctrl.DropShadow = True
            ' The popup is dragged by Panel5, the search bar at the top of Panel4. Panel5's
            ' cursor: move style matches this role.
            ctrl.PopupDragHandleControlID = "Panel5"
            Return ctrl
        End Function

        ''' <summary>
        ''' Page heading. Font and colour are set after the skin, so they take priority over it.
        ''' ForeColor (0,0,153) renders as #000099, and FontUnit.XLarge becomes font-size x-large.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControllblDetailsHdr() As Label
            Dim ctrl As New Label()
            lblDetailsHdr = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblDetailsHdr"
            ctrl.Font.Names = New String() {"Verdana"}
            ctrl.Font.Size = FontUnit.XLarge
            ctrl.Text = "ServicePoint WO Notes"
            ctrl.Font.Bold = True
            ctrl.ForeColor = Color.FromArgb(0, 0, 153)
            Return ctrl
        End Function

        ''' <summary>
        ''' Customer cell of the header table. It renders the literal text "Label" unless its Text
        ''' is assigned later in the request. The other header labels below follow the same pattern.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControllblName() As Label
            Dim ctrl As New Label()
            lblName = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblName"
            ctrl.Text = "Label"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblTaskName() As Label
            Dim ctrl As New Label()
            lblTaskName = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblTaskName"
            ctrl.Text = "Label"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblModel() As Label
            Dim ctrl As New Label()
            lblModel = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblModel"
            ctrl.Text = "Label"
            Return ctrl
        End Function

        ''' <summary>
        ''' Placed right after lblModel with a " / " literal between them, so model and serial share
        ''' one table cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControllblSerial() As Label
            Dim ctrl As New Label()
            lblSerial = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblSerial"
            ctrl.Text = "Label"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblEqpDesc() As Label
            Dim ctrl As New Label()
            lblEqpDesc = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblEqpDesc"
            ctrl.Text = "Label"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblInvcCode() As Label
            Dim ctrl As New Label()
            lblInvcCode = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblInvcCode"
            ctrl.Text = "Label"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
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
        ''' Base row style. AlternatingRowStyle below uses the same gray (238,238,238) and is merged
        ''' over this one. Alternate rows therefore keep this black text and show no visible stripe.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlGridView1RowStyle(ByVal style As TableItemStyle)
            style.BackColor = Color.FromArgb(238, 238, 238)
            style.ForeColor = Color.Black
        End Sub

        ''' <summary>
        ''' Add new button inside the notes grid's header. It shares the ID cmdAddNew with the
        ''' page-level button, which is allowed because the header row is a separate naming
        ''' container. This instance is not stored in the cmdAddNew field. Both buttons raise
        ''' AddNewNote.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlHeaderAddNewButton() As Button
            Dim ctrl As New Button()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "cmdAddNew"
            ctrl.CommandName = "cmdAddNew"
            ctrl.Text = "Add new"
            AddHandler ctrl.Click, AddressOf Me.AddNewNote
            Return ctrl
        End Function

        ''' <summary>
        ''' Header template body: whitespace, the Add new button, whitespace. The grid instantiates
        ''' it once for its header row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlAddNewHeaderTemplate(ByVal ctrl As Control)
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControlHeaderAddNewButton())
            parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & "            "))
        End Sub

        ''' <summary>
        ''' GridView handles the CommandName Select itself. A click sets SelectedIndex to that row,
        ''' raises the selection events and applies SelectedRowStyle on the next render.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlLKBConfirme() As LinkButton
            Dim ctrl As New LinkButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LKBConfirme"
            ctrl.CommandName = "Select"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Select"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlSelectItemTemplate(ByVal ctrl As Control)
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControlLKBConfirme())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "            "))
        End Sub

        ''' <summary>
        ''' First column. The header holds the Add new button and each data row holds a Select link.
        ''' Passing Nothing as the extract method means the item template has no two-way bound
        ''' values to collect.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlAddNewTemplateField() As TemplateField
            Dim field As New TemplateField()
            ' The header uses a plain template builder and the item a bindable one. GridView
            ' instantiates the header once and the item template once per data row.
            field.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlAddNewHeaderTemplate))
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlSelectItemTemplate), Nothing)
            Return field
        End Function

        ''' <summary>
        ''' DataField must match a column name returned by SqlDataSource1's SELECT. Here NOTE_ID is
        ''' spelled the same in both places.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlNoteIdField() As BoundField
            Dim field As New BoundField()
            field.DataField = "NOTE_ID"
            field.HeaderText = "Note ID"
            field.SortExpression = "NOTE_ID"
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDescriptionField() As BoundField
            Dim field As New BoundField()
            field.DataField = "Description"
            field.HeaderText = "Description"
            field.SortExpression = "Description"
            Return field
        End Function

        ''' <summary>
        ''' Delete button for each row. Its CommandName is a custom value rather than Delete, so
        ''' GridView does not run its built-in delete against the data source; the command reaches
        ''' the page only as a RowCommand. The client confirm returns false when the user cancels,
        ''' which stops the postback before it starts.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlDeleteButton() As Button
            Dim ctrl As New Button()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.BorderColor = Color.Red
            ctrl.BorderStyle = BorderStyle.Solid
            ctrl.BorderWidth = New Unit(1.0R, UnitType.Pixel)
            ctrl.ID = "deleteButton"
            ctrl.CommandName = "DeleteThisNote"
            ctrl.Text = "Delete"
            ctrl.OnClientClick = "return confirm('Are you sure you want to delete this note?');"
            ' CommandArgument depends on the row's data item, which exists only once the row
            ' binds. It is therefore filled in during DataBinding rather than when the button is
            ' built.
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBindingDeleteButton
            Return ctrl
        End Function

        ''' <summary>
        ''' Tags the button with its row's DataItemIndex, the zero-based position of the row in the
        ''' bound data; the third note gets "2". BindingContainer is the GridViewRow. The DirectCast
        ''' throws if the button is ever placed in a container that does not implement
        ''' IDataItemContainer.
        ''' </summary>
        Public Sub __DataBindingDeleteButton(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As Button = DirectCast(sender, Button)
            Dim container As IDataItemContainer = DirectCast(target.BindingContainer, IDataItemContainer)
            ' An integer formats as plain digits under any culture, so a handler can parse the
            ' argument back into the row index.
            target.CommandArgument = Convert.ToString(container.DataItemIndex, CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlDeleteItemTemplate(ByVal ctrl As Control)
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControlDeleteButton())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlDeleteTemplateField() As TemplateField
            Dim field As New TemplateField()
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlDeleteItemTemplate), Nothing)
            Return field
        End Function

        ''' <summary>
        ''' The order added here is the display order: select/add, Note ID, Description, delete.
        ''' Code that reads cells by position must follow it; for example, Description is Cells(2).
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlGridView1Columns(ByVal columns As DataControlFieldCollection)
            columns.Add(__BuildControlAddNewTemplateField())
            columns.Add(__BuildControlNoteIdField())
            columns.Add(__BuildControlDescriptionField())
            columns.Add(__BuildControlDeleteTemplateField())
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlGridView1FooterStyle(ByVal style As TableItemStyle)
            style.BackColor = Color.FromArgb(204, 204, 204)
            style.ForeColor = Color.Black
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlGridView1PagerStyle(ByVal style As TableItemStyle)
            style.BackColor = Color.FromArgb(153, 153, 153)
            style.ForeColor = Color.Black
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlGridView1SelectedRowStyle(ByVal style As TableItemStyle)
            style.BackColor = Color.FromArgb(0, 153, 204)
            style.Font.Bold = True
            style.ForeColor = Color.White
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlGridView1HeaderStyle(ByVal style As TableItemStyle)
            style.BackColor = Color.FromArgb(0, 0, 132)
            style.Font.Bold = True
            style.ForeColor = Color.White
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlGridView1AlternatingRowStyle(ByVal style As TableItemStyle)
            style.BackColor = Color.FromArgb(238, 238, 238)
        End Sub

        ''' <summary>
        ''' Notes grid. Columns are declared explicitly because AutoGenerateColumns is False. Rows
        ''' come from SqlDataSource1, found by ID when the grid binds.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlGridView1() As GridView
            Dim ctrl As New GridView()
            GridView1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "GridView1"
            ctrl.AutoGenerateColumns = False
            ctrl.BackColor = Color.White
            ctrl.BorderColor = Color.FromArgb(153, 153, 153)
            ctrl.BorderStyle = BorderStyle.None
            ctrl.BorderWidth = New Unit(1.0R, UnitType.Pixel)
            ctrl.CellPadding = 6
            ctrl.DataSourceID = "SqlDataSource1"
            ' Set as a raw style attribute. The auto left and right margins centre the table in
            ' its container.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin: 0 auto 0 auto; text-align: center")
            ctrl.GridLines = GridLines.Both
            ' With zero rows the grid renders only this text in a single cell. The header and
            ' footer rows, including the header's Add new button, are not rendered in that case.
            ctrl.EmptyDataText = "No notes assigned to this work order"
            ctrl.Font.Names = New String() {"Verdana"}
            ctrl.Font.Size = FontUnit.Small
            ' The style helpers write into the grid's existing style objects rather than replacing
            ' them, so their relative order does not change the result.
            __BuildControlGridView1RowStyle(ctrl.RowStyle)
            ' Columns must be in place before binding, because GridView builds each row's cells
            ' from this collection as it binds.
            __BuildControlGridView1Columns(ctrl.Columns)
            __BuildControlGridView1FooterStyle(ctrl.FooterStyle)
            __BuildControlGridView1PagerStyle(ctrl.PagerStyle)
            __BuildControlGridView1SelectedRowStyle(ctrl.SelectedRowStyle)
            __BuildControlGridView1HeaderStyle(ctrl.HeaderStyle)
            __BuildControlGridView1AlternatingRowStyle(ctrl.AlternatingRowStyle)
            Return ctrl
        End Function

        ''' <summary>
        ''' Data source for the notes grid. It reads NOTE_ID and Description for every row of
        ''' WO_NOTES, with no WHERE clause and no parameters.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlSqlDataSource1() As SqlDataSource
            Dim ctrl As New SqlDataSource()
            SqlDataSource1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "SqlDataSource1"
            ctrl.SelectCommand = "SELECT [NOTE_ID], [Description] FROM [WO_NOTES]"
            Return ctrl
        End Function

        ''' <summary>
        ''' Page-level Add new button. Visible is False, so it produces no markup. It keeps the same
        ''' Click wiring to AddNewNote as the header button.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlcmdAddNew() As Button
            Dim ctrl As New Button()
            cmdAddNew = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "cmdAddNew"
            ctrl.Height = New Unit(26.0R, UnitType.Pixel)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 0px")
            ctrl.Text = "Add new"
            ctrl.Width = New Unit(107.0R, UnitType.Pixel)
            ctrl.Visible = False
            AddHandler ctrl.Click, AddressOf Me.AddNewNote
            Return ctrl
        End Function

        ''' <summary>
        ''' Shows the note ID. A ReadOnly TextBox ignores posted values, so its Text changes only
        ''' when server code sets it, never from what the browser sends.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtNoteID() As TextBox
            Dim ctrl As New TextBox()
            txtNoteID = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtNoteID"
            ctrl.Width = New Unit(211.0R, UnitType.Pixel)
            ctrl.Font.Size = FontUnit.Large
            ctrl.Height = New Unit(26.0R, UnitType.Pixel)
            ctrl.ReadOnly = True
            Return ctrl
        End Function

        ''' <summary>
        ''' Placed inside a display:none div, so it cannot be seen but is still posted with the
        ''' form. View state is off, so on postback its Text is only what the browser sent, which
        ''' the head script fills in.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtDeviceType() As TextBox
            Dim ctrl As New TextBox()
            txtDeviceType = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtDeviceType"
            CType(ctrl, IAttributeAccessor).SetAttribute("ValidateRequest", "Disabled")
            ctrl.Height = New Unit(22.0R, UnitType.Pixel)
            ctrl.Width = New Unit(116.0R, UnitType.Pixel)
            ctrl.EnableTheming = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlchkWO() As CheckBox
            Dim ctrl As New CheckBox()
            chkWO = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "chkWO"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: left; font-size: medium")
            ctrl.Text = "Print on WO form"
            Return ctrl
        End Function

        ''' <summary>
        ''' Used only as the modal popup's target. Nothing in this class gives it a value, and it
        ''' renders as an input of type hidden.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhfForPredefNoteLookup() As HiddenField
            Dim ctrl As New HiddenField()
            hfForPredefNoteLookup = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "hfForPredefNoteLookup"
            Return ctrl
        End Function

        ''' <summary>
        ''' Save button. No Click handler is attached in this class; with auto-wiring off, handling
        ''' must come from a Handles clause or an AddHandler elsewhere.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonSaveNote() As Button
            Dim ctrl As New Button()
            ButtonSaveNote = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonSaveNote"
            ctrl.BackColor = Color.FromArgb(213, 240, 244)
            ctrl.Font.Names = New String() {"Arial"}
            ctrl.Font.Size = FontUnit.Large
            ctrl.Height = New Unit(39.0R, UnitType.Pixel)
            ctrl.Text = "Save"
            ctrl.Width = New Unit(158.0R, UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' Extenders find their target by TargetControlID in the same naming container. If
        ''' ButtonSaveNote is renamed without updating this ID, the extender can no longer find its
        ''' button. The rounded-corner extender below targets the same button independently.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonSaveNote_DropShadowExtender() As DropShadowExtender
            Dim ctrl As New DropShadowExtender()
            ButtonSaveNote_DropShadowExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonSaveNote_DropShadowExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "ButtonSaveNote"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonSaveNote_RoundedCornersExtender() As RoundedCornersExtender
            Dim ctrl As New RoundedCornersExtender()
            ButtonSaveNote_RoundedCornersExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonSaveNote_RoundedCornersExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "ButtonSaveNote"
            Return ctrl
        End Function

        ''' <summary>
        ''' Opens the predefined-note lookup. OnClientClick runs SetMobileSize in the browser first.
        ''' Returning true lets the postback go ahead; returning false would cancel it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlImageButtonPredefNote() As ImageButton
            Dim ctrl As New ImageButton()
            ImageButtonPredefNote = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ImageButtonPredefNote"
            ctrl.BackColor = Color.FromArgb(213, 240, 244)
            ctrl.Height = New Unit(40.0R, UnitType.Pixel)
            ' The ~ path resolves through TemplateControl and AppRelativeVirtualPath, so the icon
            ' URL is correct from any request path.
            ctrl.ImageUrl = "~/Images/Document.ico"
            ctrl.Width = New Unit(41.0R, UnitType.Pixel)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 0px; text-align: right;")
            ctrl.AlternateText = "Predef Note"
            ctrl.ToolTip = "Apply predefined note"
            ctrl.OnClientClick = "SetMobileSize(); return true;"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlImageButtonPredefNote_RoundedCornersExtender() As RoundedCornersExtender
            Dim ctrl As New RoundedCornersExtender()
            ImageButtonPredefNote_RoundedCornersExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ImageButtonPredefNote_RoundedCornersExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "ImageButtonPredefNote"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlImageButtonPredefNote_DropShadowExtender() As DropShadowExtender
            Dim ctrl As New DropShadowExtender()
            ImageButtonPredefNote_DropShadowExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ImageButtonPredefNote_DropShadowExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "ImageButtonPredefNote"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlchkInvc() As CheckBox
            Dim ctrl As New CheckBox()
            chkInvc = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "chkInvc"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: left")
            ctrl.Text = "Print on invoice"
            Return ctrl
        End Function

        ''' <summary>
        ''' Note body editor. MultiLine renders a textarea; its width is 80% of its container and
        ''' its height is fixed at 150 pixels.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtNoteText() As TextBox
            Dim ctrl As New TextBox()
            txtNoteText = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtNoteText"
            ctrl.Font.Size = FontUnit.Large
            ctrl.Height = New Unit(150.0R, UnitType.Pixel)
            ctrl.TextMode = TextBoxMode.MultiLine
            ctrl.Width = New Unit(80.0R, UnitType.Percentage)
            ctrl.Font.Bold = False
            ctrl.Font.Names = New String() {"Microsoft Sans Serif"}
            Return ctrl
        End Function

        ''' <summary>
        ''' The four navigation buttons (WO Detail, Labor, Parts, Summary) share one look: 300 by 45
        ''' pixels, Arial XLarge, light blue background (213,240,244). None of them gets a handler
        ''' in this class.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonDetails() As Button
            Dim ctrl As New Button()
            ButtonDetails = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonDetails"
            ctrl.BackColor = Color.FromArgb(213, 240, 244)
            ctrl.Font.Names = New String() {"Arial"}
            ctrl.Font.Size = FontUnit.XLarge
            ctrl.Height = New Unit(45.0R, UnitType.Pixel)
            ctrl.Text = "WO Detail"
            ctrl.Width = New Unit(300.0R, UnitType.Pixel)
            ctrl.Font.Bold = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonDetails_RoundedCornersExtender() As RoundedCornersExtender
            Dim ctrl As New RoundedCornersExtender()
            ButtonDetails_RoundedCornersExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonDetails_RoundedCornersExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "ButtonDetails"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonDetails_DropShadowExtender() As DropShadowExtender
            Dim ctrl As New DropShadowExtender()
            ButtonDetails_DropShadowExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonDetails_DropShadowExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "ButtonDetails"
            Return ctrl
        End Function

        ''' <summary>
        ''' Labor differs from WO Detail only in ID and text. Its two extenders below follow the
        ''' same find-by-ID rule.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonLabor() As Button
            Dim ctrl As New Button()
            ButtonLabor = ctrl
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

        <DebuggerNonUserCode()>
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

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonParts() As Button
            Dim ctrl As New Button()
            ButtonParts = ctrl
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

        <DebuggerNonUserCode()>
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

        <DebuggerNonUserCode()>
        Private Function __BuildControlButtonSummary() As Button
            Dim ctrl As New Button()
            ButtonSummary = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ButtonSummary"
            ctrl.BackColor = Color.FromArgb(213, 240, 244)
            ctrl.Font.Names = New String() {"Arial"}
            ctrl.Font.Size = FontUnit.XLarge
            ctrl.Height = New Unit(45.0R, UnitType.Pixel)
            ctrl.Text = "Summary"
            ctrl.Width = New Unit(300.0R, UnitType.Pixel)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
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

        <DebuggerNonUserCode()>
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
        ''' Back and Log out buttons. Like the navigation buttons, they get click handling only
        ''' outside this class, each with its own pair of extenders.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnBack() As Button
            Dim ctrl As New Button()
            btnBack = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnBack"
            ctrl.Height = New Unit(40.0R, UnitType.Pixel)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 0px")
            ctrl.Text = "Back to WO List"
            ctrl.Width = New Unit(140.0R, UnitType.Pixel)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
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

        <DebuggerNonUserCode()>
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

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnLogout() As Button
            Dim ctrl As New Button()
            btnLogout = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnLogout"
            ctrl.Height = New Unit(40.0R, UnitType.Pixel)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 0px")
            ctrl.Text = "Log out"
            ctrl.Width = New Unit(145.0R, UnitType.Pixel)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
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

        <DebuggerNonUserCode()>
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
        ''' Search inputs of the popup's drag bar. This builder and the lookup builders below do not
        ''' set TemplateControl, so each control takes the value from its parent once it is added to
        ''' the tree.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtPNoteLookupNoteID() As TextBox
            Dim ctrl As New TextBox()
            txtPNoteLookupNoteID = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtPNoteLookupNoteID"
            ctrl.Width = New Unit(70.0R, UnitType.Pixel)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtPNoteLookupDescr() As TextBox
            Dim ctrl As New TextBox()
            txtPNoteLookupDescr = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtPNoteLookupDescr"
            ctrl.Height = New Unit(24.0R, UnitType.Pixel)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 0px")
            ctrl.Width = New Unit(145.0R, UnitType.Pixel)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlBtnPNoteSearch() As Button
            Dim ctrl As New Button()
            BtnPNoteSearch = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnPNoteSearch"
            ctrl.Height = New Unit(27.0R, UnitType.Pixel)
            ctrl.Text = "Search"
            Return ctrl
        End Function

        ''' <summary>
        ''' Drag handle and search bar of the popup. DefaultButton names the button that Enter
        ''' inside the panel should trigger; it is looked up by ID when the panel renders.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlPanel5() As Panel
            Dim ctrl As New Panel()
            Panel5 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Panel5"
            ctrl.DefaultButton = "btnPnoteSearch"
            ctrl.Height = New Unit(44.0R, UnitType.Pixel)
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "cursor: move;background-color:#DDDDDD;border:solid 1px Gray;color:Black")
            ctrl.Width = New Unit(483.0R, UnitType.Pixel)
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

        <DebuggerNonUserCode()>
        Private Sub __BuildControlGridView3RowStyle(ByVal style As TableItemStyle)
            style.BackColor = Color.FromArgb(227, 234, 235)
        End Sub

        ''' <summary>
        ''' Select link of the lookup grid. Clicking it sets GridView3.SelectedIndex. Because
        ''' DataKeyNames is Note_ID, SelectedDataKey then yields the chosen row's Note_ID.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlLKBConfirme1() As LinkButton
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
        Private Sub __BuildControlLookupSelectItemTemplate(ByVal ctrl As Control)
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                 "))
            parser.AddParsedSubObject(__BuildControlLKBConfirme1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlLookupSelectField() As TemplateField
            Dim field As New TemplateField()
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlLookupSelectItemTemplate), Nothing)
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlLookupNoteIdItemStyle(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        ''' <summary>
        ''' Read-only, centred Note_ID column of the lookup. DataField must match the Note_ID column
        ''' of SqlDataSource3's SELECT.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlLookupNoteIdField() As BoundField
            Dim field As New BoundField()
            field.DataField = "Note_ID"
            field.HeaderText = "Note_ID"
            field.SortExpression = "Note_ID"
            field.ReadOnly = True
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Center
            __BuildControlLookupNoteIdItemStyle(field.ItemStyle)
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlLookupDescriptionItemStyle(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Left
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlLookupDescriptionField() As BoundField
            Dim field As New BoundField()
            field.DataField = "Description"
            field.HeaderText = "Description"
            field.SortExpression = "Description"
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            __BuildControlLookupDescriptionItemStyle(field.ItemStyle)
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlGridView3Columns(ByVal columns As DataControlFieldCollection)
            columns.Add(__BuildControlLookupSelectField())
            columns.Add(__BuildControlLookupNoteIdField())
            columns.Add(__BuildControlLookupDescriptionField())
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlGridView3FooterStyle(ByVal style As TableItemStyle)
            style.BackColor = Color.FromArgb(28, 94, 85)
            style.Font.Bold = True
            style.ForeColor = Color.White
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlGridView3PagerStyle(ByVal style As TableItemStyle)
            style.BackColor = Color.FromArgb(102, 102, 102)
            style.ForeColor = Color.White
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlGridView3SelectedRowStyle(ByVal style As TableItemStyle)
            style.BackColor = Color.FromArgb(197, 187, 175)
            style.Font.Bold = True
            style.ForeColor = Color.FromArgb(51, 51, 51)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlGridView3HeaderStyle(ByVal style As TableItemStyle)
            style.BackColor = Color.FromArgb(28, 94, 85)
            style.Font.Bold = True
            style.ForeColor = Color.White
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlGridView3EditRowStyle(ByVal style As TableItemStyle)
            style.BackColor = Color.FromArgb(124, 111, 87)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlGridView3AlternatingRowStyle(ByVal style As TableItemStyle)
            style.BackColor = Color.White
        End Sub

        ''' <summary>
        ''' Lookup grid of predefined notes. Paging and sorting run through SqlDataSource3: with the
        ''' default page size of 10, 25 notes give 3 pages, and a header click sorts by that
        ''' column's SortExpression. DataKeyNames keeps each row's Note_ID on the server for
        ''' DataKeys and SelectedDataKey.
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
            ctrl.DataSourceID = "SqlDataSource3"
            ctrl.EmptyDataText = "No predefined notes to look up"
            ctrl.ForeColor = Color.FromArgb(51, 51, 51)
            ctrl.GridLines = GridLines.None
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin: 0 auto 0 auto; text-align: center")
            ctrl.Font.Names = New String() {"Verdana"}
            ctrl.Font.Size = FontUnit.Medium
            ctrl.DataKeyNames = New String() {"Note_ID"}
            ctrl.HorizontalAlign = HorizontalAlign.Center
            __BuildControlGridView3RowStyle(ctrl.RowStyle)
            __BuildControlGridView3Columns(ctrl.Columns)
            __BuildControlGridView3FooterStyle(ctrl.FooterStyle)
            __BuildControlGridView3PagerStyle(ctrl.PagerStyle)
            __BuildControlGridView3SelectedRowStyle(ctrl.SelectedRowStyle)
            __BuildControlGridView3HeaderStyle(ctrl.HeaderStyle)
            __BuildControlGridView3EditRowStyle(ctrl.EditRowStyle)
            __BuildControlGridView3AlternatingRowStyle(ctrl.AlternatingRowStyle)
            Return ctrl
        End Function

        ''' <summary>
        ''' OK button of the lookup. It is not the popup's OkControlID, so a click posts back
        ''' normally. CausesValidation False skips any validators on that postback.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlOkLocButton() As Button
            Dim ctrl As New Button()
            OkLocButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "OkLocButton"
            ctrl.CausesValidation = False
            ctrl.Height = New Unit(35.0R, UnitType.Pixel)
            ctrl.Text = "OK"
            ctrl.Width = New Unit(77.0R, UnitType.Pixel)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlOkLocButton_RoundedCornersExtender0() As RoundedCornersExtender
            Dim ctrl As New RoundedCornersExtender()
            OkLocButton_RoundedCornersExtender0 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "OkLocButton_RoundedCornersExtender0"
            ctrl.Enabled = True
            ctrl.TargetControlID = "OkLocButton"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlOkLocButton_DropShadowExtender0() As DropShadowExtender
            Dim ctrl As New DropShadowExtender()
            OkLocButton_DropShadowExtender0 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "OkLocButton_DropShadowExtender0"
            ctrl.Enabled = True
            ctrl.TargetControlID = "OkLocButton"
            Return ctrl
        End Function

        ''' <summary>
        ''' Cancel button. As the popup's CancelControlID, it closes the dialog on the client when
        ''' clicked, without a postback.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCancelLocButton() As Button
            Dim ctrl As New Button()
            CancelLocButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CancelLocButton"
            ctrl.Height = New Unit(35.0R, UnitType.Pixel)
            ctrl.Text = "Cancel"
            ctrl.Width = New Unit(77.0R, UnitType.Pixel)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCancelLocButton_RoundedCornersExtender0() As RoundedCornersExtender
            Dim ctrl As New RoundedCornersExtender()
            CancelLocButton_RoundedCornersExtender0 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CancelLocButton_RoundedCornersExtender0"
            ctrl.Enabled = True
            ctrl.TargetControlID = "CancelLocButton"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCancelLocButton_DropShadowExtender0() As DropShadowExtender
            Dim ctrl As New DropShadowExtender()
            CancelLocButton_DropShadowExtender0 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CancelLocButton_DropShadowExtender0"
            ctrl.Enabled = True
            ctrl.TargetControlID = "CancelLocButton"
            Return ctrl
        End Function

        ''' <summary>
        ''' Data source for the lookup grid. It reads Note_ID and Description for every row of
        ''' PREDEF_NOTES. ProviderName selects the SQL Server client provider.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlSqlDataSource3() As SqlDataSource
            Dim ctrl As New SqlDataSource()
            SqlDataSource3 = ctrl
            ctrl.ID = "SqlDataSource3"
            ctrl.SelectCommand = "SELECT [Note_ID], [Description] FROM [PREDEF_NOTES]"
            ctrl.ProviderName = "System.Data.SqlClient"
            Return ctrl
        End Function

        ''' <summary>
        ''' Body of the modal dialog: the search bar, the lookup grid with its data source, and the
        ''' OK and Cancel buttons. The ModalPopupExtender hides it on the client and shows it over
        ''' the modalBackground overlay when opened. display:inherit is the inline style it starts
        ''' with.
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
            ctrl.Width = New Unit(492.0R, UnitType.Pixel)
            ctrl.Height = New Unit(431.0R, UnitType.Pixel)
            ctrl.HorizontalAlign = HorizontalAlign.Center
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            parser.AddParsedSubObject(__BuildControlPanel5())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div style=""width: 448px; text-align:center"">" & vbCrLf & "                <br />" & vbCrLf & "                    "))
            parser.AddParsedSubObject(__BuildControlGridView3())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <p style=""text-align: center; height: 39px;"">" & vbCrLf & "                    "))
            ' The OK and Cancel buttons sit in a centred paragraph, each followed by its two
            ' extenders. SqlDataSource3 is in the same paragraph but renders no markup of its own.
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
        ''' Main content. Pieces are added in render order, and HTML tags opened in one literal or
        ''' resource slice close in a later one; for example, the header table opens before lblName
        ''' and closes after lblProblem. Moving or removing a piece can break the nesting.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlContent2(ByVal ctrl As Control)
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "    "))
            ' The popup extender comes first, ahead of Panel4 and the hidden field it names.
            ' Extenders resolve their target IDs at render time, so they need not follow their
            ' targets in the tree.
            parser.AddParsedSubObject(__BuildControlModalPopupExtender2())
            parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & vbCrLf & "    "))
            parser.AddParsedSubObject(__BuildControllblDetailsHdr())
            ' Header table. Caption and value cells alternate, giving three rows of two
            ' caption/value pairs each.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />" & vbCrLf & "    <table cellpadding=""4"" cellspacing=""3"" class=""style1"" " & vbCrLf & "        style=""border-style: none;"">" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style20"">" & vbCrLf & "                Customer</td>" & vbCrLf & "            <td class=""style3"">" & vbCrLf & "                &nbsp;"))
            parser.AddParsedSubObject(__BuildControllblName())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style21"">" & vbCrLf & "                Task name</td>" & vbCrLf & "            <td class=""style5"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControllblTaskName())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style20"">" & vbCrLf & "                Model / Serial</td>" & vbCrLf & "            <td class=""style3"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControllblModel())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;/" & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControllblSerial())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style21"">" & vbCrLf & "                Eqp desc</td>" & vbCrLf & "            <td class=""style5"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControllblEqpDesc())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style20"">" & vbCrLf & "                Invoice code</td>" & vbCrLf & "            <td class=""style3"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControllblInvcCode())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style21"">" & vbCrLf & "                Problem</td>" & vbCrLf & "            <td class=""style5"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControllblProblem())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        </table>" & vbCrLf & "    <br style=""font-size: x-small"" />" & vbCrLf & "    "))
            ' The notes grid comes before its data source in the tree. DataSourceID is resolved by
            ' ID when binding happens, so this order works.
            parser.AddParsedSubObject(__BuildControlGridView1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(__BuildControlSqlDataSource1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(__BuildControlcmdAddNew())
            ' Resource slice from 4325 for 305 characters, directly after the head's last slice
            ' (2495+1830 = 4325). The next slice starts at 4325+305 = 4630.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4325, 305, True))
            parser.AddParsedSubObject(__BuildControltxtNoteID())
            ' Opens the display:none div that holds txtDeviceType. The box is hidden from view but
            ' stays in the posted form.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                &nbsp;&nbsp;&nbsp; &nbsp;" & vbCrLf & "           <div style=""display: none"">" & vbCrLf & "    " & vbCrLf & "    "))
            parser.AddParsedSubObject(__BuildControltxtDeviceType())
            ' Resource slice from 4630 for 259 characters, ending at 4889. It leads up to the
            ' WO-form checkbox.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4630, 259, True))
            parser.AddParsedSubObject(__BuildControlchkWO())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style5"">" & vbCrLf & "                &nbsp;</td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style12"">" & vbCrLf & "                 "))
            parser.AddParsedSubObject(__BuildControlhfForPredefNoteLookup())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "           </td>" & vbCrLf & "            <td class=""style25"">" & vbCrLf & "                "))
            ' Save button followed by its two extenders. The extenders add no visible element;
            ' they only attach client behaviour to the button they name.
            parser.AddParsedSubObject(__BuildControlButtonSaveNote())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControlButtonSaveNote_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControlButtonSaveNote_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style25"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControlImageButtonPredefNote())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControlImageButtonPredefNote_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControlImageButtonPredefNote_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style14"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControlchkInvc())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style15"">" & vbCrLf & "            &nbsp;&nbsp;&nbsp; </td>" & vbCrLf & "        </tr>" & vbCrLf & "        </table>" & vbCrLf & "    <br />" & vbCrLf & "    "))
            ' The note editor is placed after the options table closes, so it spans the content
            ' width rather than a table cell.
            parser.AddParsedSubObject(__BuildControltxtNoteText())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br style=""font-size: xx-small"" />" & vbCrLf & "<br />" & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControlButtonDetails())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControlButtonDetails_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(__BuildControlButtonDetails_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <br />" & vbCrLf & "    <br style=""font-size: xx-small"" />" & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControlButtonLabor())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControlButtonLabor_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(__BuildControlButtonLabor_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <br />" & vbCrLf & "    <br style=""font-size: xx-small"" />" & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControlButtonParts())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControlButtonParts_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(__BuildControlButtonParts_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <br />" & vbCrLf & "    <br style=""font-size: xx-small"" />" & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControlButtonSummary())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(__BuildControlButtonSummary_RoundedCornersExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(__BuildControlButtonSummary_DropShadowExtender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & "    " & vbCrLf & "    &nbsp; &nbsp;&nbsp; "))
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
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "&nbsp;&nbsp;&nbsp;&nbsp;" & vbCrLf & "    <br />" & vbCrLf & "&nbsp;<br />" & vbCrLf & "    &nbsp;<br />" & vbCrLf & "                " & vbCrLf & "        "))
            ' Panel4 is added last, so the popup markup comes at the end of the content. The
            ' extender built at the top still finds it by ID.
            parser.AddParsedSubObject(__BuildControlPanel4())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        " & vbCrLf & vbCrLf & "    "))
        End Sub

        ''' <summary>
        ''' Connects the page to its master page and content. MasterPageFile is set here, during
        ''' FrameworkInitialize, which is early enough for the page to apply it. The templates are
        ''' instantiated into the master page's placeholders when the master page builds its tree.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal ctrl As wonotes_aspx)
            ctrl.MasterPageFile = "~/MasterPage.master"
            ctrl.Title = "ServicePoint WO Notes"
            ' InitializeCulture runs before any content template is attached, so culture settings
            ' are in place before controls are created.
            InitializeCulture()
            ' The keys head and ContentPlaceHolder1 must match ContentPlaceHolder IDs in the
            ' master page; a template whose key matches no placeholder has nowhere to go.
            AddContentTemplate("head", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent1)))
            AddContentTemplate("ContentPlaceHolder1", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent2)))
            Dim parser As IParserAccessor = ctrl
            ' Whitespace outside the Content regions. A content page's own controls are replaced
            ' by the master page, so these literals do not appear in the output.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
        End Sub

        ''' <summary>
        ''' Called by ASP.NET before the rest of the page lifecycle. The resource pointer must be
        ''' set before __BuildControlTree, because CreateResourceBasedLiteralControl and the head
        ''' render delegate read their slices through it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            ' Registered on every request, using the wrapped list the constructor built once.
            AddWrappedFileDependencies(__fileDependencies)
        End Sub

        ''' <summary>
        ''' Fixed for this page type. ASP.NET uses it to check that posted view state belongs to
        ''' this page, so changing it makes view state from pages already open in browsers fail that
        ''' check.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -631777664
        End Function

        ''' <summary>
        ''' Entry point for each request. It hands straight to Page.ProcessRequest, which runs the
        ''' whole lifecycle, FrameworkInitialize included.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
