Imports System.Drawing
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports AjaxControlToolkit

Namespace ASP
    ''' <summary>
    ''' Builds the work-order parts page entirely in code and inherits its behaviour from WOParts,
    ''' which must declare the control fields assigned here and the AddNewPart handler. Each Build
    ''' method creates one control, stores it in its matching field so page logic can reach it,
    ''' configures it, and returns it to a caller that adds it to a parent. BuildMainContent
    ''' assembles those controls between LiteralControl chunks of static HTML. The page holds a
    ''' header table, a parts grid, an entry form, navigation buttons and two modal lookup panels,
    ''' one for items and one for locations.
    ''' </summary>
    Public Class woparts_aspx
        Inherits WOParts

        ''' <summary>
        ''' Runs once per request, because ASP.NET creates a new page instance for each request; the
        ''' tree itself is built later, in FrameworkInitialize.
        ''' </summary>
        Public Sub New()
            ' The application-relative path is the base for resolving "~/" URLs, such as the
            ' master page file set in BuildControlTree.
            Me.AppRelativeVirtualPath = "~/WOParts.aspx"
            ' ScriptTimeout is measured in seconds, so this very large value effectively stops
            ' long requests for this page from being cut off by the timeout.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False turns off name-based wiring of methods such as Page_Load. Every event
        ''' handler on this page must therefore be attached explicitly, through AddHandler as below
        ''' or through Handles clauses in the base class.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Runs when the "head" content template is instantiated. It adds no child controls; it
        ''' replaces the container's rendering with RenderHeadContent, so the script can embed a
        ''' client ID that is only known at render time.
        ''' </summary>
        Private Sub BuildHeadContent(container As Control)
            container.SetRenderMethodDelegate(AddressOf RenderHeadContent)
        End Sub

        ''' <summary>
        ''' Writes the head script at render time. By then BuildMainContent has already run as the
        ''' ContentPlaceHolder1 template, so the txtDeviceType field is set. If that template never
        ''' ran, the field would be Nothing and reading ClientID would throw.
        ''' </summary>
        Private Sub RenderHeadContent(writer As HtmlTextWriter, parameterContainer As Control)
            ' SetMobileSize checks window.innerWidth three times, and each check writes 'phone'
            ' into the hidden device-type box when the viewport is narrower than 440 pixels. For a
            ' 390-pixel phone all three fire with the same effect. For a 1024-pixel desktop none
            ' fires and the box keeps its prior value.
            writer.Write(vbCrLf & " " & vbCrLf & "    <script type='text/javascript'>" & vbCrLf & "        function SetMobileSize() {" & vbCrLf & "            if (window.innerWidth < 440) {" & vbCrLf & "                document.getElementById('")
            ' ClientID carries the naming-container prefix from the master page's content
            ' placeholder. The literal "txtDeviceType" would therefore not match the element's id
            ' in the DOM, and getElementById would return null.
            writer.Write(txtDeviceType.ClientID)
            writer.Write("').value = 'phone';" & vbCrLf & "            }" & vbCrLf & "            if (window.innerWidth < 440) {" & vbCrLf & "                document.getElementById('")
            writer.Write(txtDeviceType.ClientID)
            writer.Write("').value = 'phone';" & vbCrLf & "        }" & vbCrLf & "        if (window.innerWidth < 440) {" & vbCrLf & "            document.getElementById('")
            writer.Write(txtDeviceType.ClientID)
            ' onItemLookupOk is defined here because both modal popups name it as their
            ' OnOkScript. Its body is empty, so the OK action of a popup runs no client code
            ' beyond closing it.
            writer.Write("').value = 'phone';" & vbCrLf & "            }" & vbCrLf & "        }" & vbCrLf & "        function onItemLookupOk() {" & vbCrLf & "        }" & vbCrLf & "  " & vbCrLf & "    </script>" & vbCrLf & vbCrLf)
        End Sub

        ''' <summary>
        ''' Configures the item-lookup popup. Every control reference is a string ID that the
        ''' extender resolves by ID lookup in its naming container. Renaming hfForItemLookup,
        ''' Panel1, Panel3 or CancelButton requires updating the strings here.
        ''' </summary>
        Private Function BuildModalPopupExtender1() As ModalPopupExtender
            Dim ext As New ModalPopupExtender()
            ModalPopupExtender1 = ext
            ext.TemplateControl = Me
            ext.ApplyStyleSheetSkin(Me)
            ext.ID = "ModalPopupExtender1"
            ' The target is a HiddenField, which renders no clickable element. The popup therefore
            ' does not open from a user click on its target; something must show it explicitly.
            ext.TargetControlID = "hfForItemLookup"
            ext.PopupControlID = "Panel1"
            ext.BackgroundCssClass = "modalBackground"
            ' The same button ID is given for both the OK and the Cancel role, so OkButton is not
            ' attached to the extender and posts back as an ordinary button.
            ext.OkControlID = "CancelButton"
            ' Runs the empty script function written by RenderHeadContent.
            ext.OnOkScript = "onItemLookupOk()"
            ext.CancelControlID = "CancelButton"
            ext.DropShadow = True
            ' Panel3 is the grey search strip at the top of Panel1. Making it the drag handle lets
            ' the user move the whole popup by dragging that strip.
            ext.PopupDragHandleControlID = "Panel3"
            Return ext
        End Function

        ''' <summary>
        ''' Mirrors BuildModalPopupExtender1 for the location lookup. It uses hfForLocLookup as its
        ''' non-clickable target, Panel4 as the popup, Panel5 as the drag handle, and
        ''' CancelLocButton in both the OK and Cancel roles. It shares the onItemLookupOk script
        ''' with the item popup.
        ''' </summary>
        Private Function BuildModalPopupExtender2() As ModalPopupExtender
            Dim ext As New ModalPopupExtender()
            ModalPopupExtender2 = ext
            ext.TemplateControl = Me
            ext.ApplyStyleSheetSkin(Me)
            ext.ID = "ModalPopupExtender2"
            ext.TargetControlID = "hfForLocLookup"
            ext.PopupControlID = "Panel4"
            ext.BackgroundCssClass = "modalBackground"
            ext.OkControlID = "CancelLocButton"
            ext.OnOkScript = "onItemLookupOk()"
            ext.CancelControlID = "CancelLocButton"
            ext.DropShadow = True
            ext.PopupDragHandleControlID = "Panel5"
            Return ext
        End Function

        ''' <summary>
        ''' Builds the page heading label. Its font and colour are fixed here rather than taken from
        ''' a CSS class.
        ''' </summary>
        Private Function BuildLblDetailsHdr() As Label
            Dim lbl As New Label()
            lblDetailsHdr = lbl
            lbl.TemplateControl = Me
            ' The stylesheet skin is applied before any local property is set, so every value
            ' assigned afterwards overrides what the theme's skin supplied for this control. The
            ' same order holds in each builder that calls ApplyStyleSheetSkin.
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "lblDetailsHdr"
            lbl.Font.Names = New String() {"Verdana"}
            lbl.Font.Size = FontUnit.XLarge
            lbl.Text = "Work Order Parts"
            lbl.Font.Bold = True
            lbl.ForeColor = Color.FromArgb(0, 0, 153)
            Return lbl
        End Function

        ''' <summary>
        ''' The header-table labels (name, task, model, serial, equipment description, invoice code,
        ''' problem) all start with the text "Label". That text is what the page shows unless other
        ''' code assigns real work-order values before render.
        ''' </summary>
        Private Function BuildLblName() As Label
            Dim lbl As New Label()
            lblName = lbl
            lbl.TemplateControl = Me
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "lblName"
            lbl.Text = "Label"
            Return lbl
        End Function

        Private Function BuildLblTaskName() As Label
            Dim lbl As New Label()
            lblTaskName = lbl
            lbl.TemplateControl = Me
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "lblTaskName"
            lbl.Text = "Label"
            Return lbl
        End Function

        Private Function BuildLblModel() As Label
            Dim lbl As New Label()
            lblModel = lbl
            lbl.TemplateControl = Me
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "lblModel"
            lbl.Text = "Label"
            Return lbl
        End Function

        Private Function BuildLblSerial() As Label
            Dim lbl As New Label()
            lblSerial = lbl
            lbl.TemplateControl = Me
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "lblSerial"
            lbl.Text = "Label"
            Return lbl
        End Function

        Private Function BuildLblEqpDesc() As Label
            Dim lbl As New Label()
            lblEqpDesc = lbl
            lbl.TemplateControl = Me
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "lblEqpDesc"
            lbl.Text = "Label"
            Return lbl
        End Function

        Private Function BuildLblInvcCode() As Label
            Dim lbl As New Label()
            lblInvcCode = lbl
            lbl.TemplateControl = Me
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "lblInvcCode"
            lbl.Text = "Label"
            Return lbl
        End Function

        Private Function BuildLblProblem() As Label
            Dim lbl As New Label()
            lblProblem = lbl
            lbl.TemplateControl = Me
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "lblProblem"
            lbl.Text = "Label"
            Return lbl
        End Function

        ''' <summary>
        ''' Both normal and alternating rows of the parts grid get the same light-grey background,
        ''' so the rows are not striped by colour. Only the header, footer, pager and selected row
        ''' stand out.
        ''' </summary>
        Private Sub ApplyPartsRowStyle(style As TableItemStyle)
            style.BackColor = Color.FromArgb(238, 238, 238)
            style.ForeColor = Color.Black
        End Sub

        ''' <summary>
        ''' Builds the button placed in the parts grid's header cell. Because it sits inside the
        ''' header row's naming container, it can reuse the ID "cmdAddNew" without clashing with the
        ''' page-level button of the same ID.
        ''' </summary>
        Private Function BuildAddNewHeaderButton() As Button
            Dim btn As New Button()
            btn.TemplateControl = Me
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "cmdAddNew"
            ' A Button with a CommandName also bubbles its Command event to the GridView. A click
            ' therefore raises the grid's RowCommand with "cmdAddNew" in addition to the Click
            ' handler attached below.
            btn.CommandName = "cmdAddNew"
            btn.Text = "Add new"
            btn.OnClientClick = "SetMobileSize();"
            ' With submit behaviour off, the button renders as type="button" and posts back
            ' through the postback script. OnClientClick runs before that script, so SetMobileSize
            ' fills the device-type box before the form is sent.
            btn.UseSubmitBehavior = False
            ' Wires the click to AddNewPart in the base class, the same handler used by the
            ' page-level cmdAddNew button.
            AddHandler btn.Click, AddressOf AddNewPart
            Return btn
        End Function

        ''' <summary>
        ''' Template callback for the header cell of the first column. It runs each time the grid
        ''' creates its header row, so a fresh button instance is built for every grid rebuild.
        ''' </summary>
        Private Sub BuildAddNewHeaderTemplate(container As Control)
            Dim btn As Button
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            btn = BuildAddNewHeaderButton()
            parser.AddParsedSubObject(btn)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                  " & vbCrLf & "            "))
        End Sub

        ''' <summary>
        ''' Builds the per-row link for the parts grid. Each row gets its own instance, and the
        ''' row's naming container keeps the repeated ID "LKBConfirme" unique on the client.
        ''' </summary>
        Private Function BuildPartsSelectLink() As LinkButton
            Dim link As New LinkButton()
            link.TemplateControl = Me
            link.ApplyStyleSheetSkin(Me)
            link.ID = "LKBConfirme"
            ' "Select" is a command name the GridView handles itself: it sets SelectedIndex to the
            ' clicked row and applies SelectedRowStyle. No handler in this class is needed for
            ' that.
            link.CommandName = "Select"
            Dim parser As IParserAccessor = link
            parser.AddParsedSubObject(New LiteralControl("Select"))
            Return link
        End Function

        ''' <summary>
        ''' Template callback run once per data row to place the Select link in the row's first
        ''' cell.
        ''' </summary>
        Private Sub BuildPartsSelectTemplate(container As Control)
            Dim link As LinkButton
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            link = BuildPartsSelectLink()
            parser.AddParsedSubObject(link)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        End Sub

        ''' <summary>
        ''' The first column combines the Add New button in its header with a Select link in each
        ''' data row.
        ''' </summary>
        Private Function BuildPartsSelectField() As TemplateField
            Dim field As New TemplateField()
            field.HeaderTemplate = New CompiledTemplateBuilder(AddressOf BuildAddNewHeaderTemplate)
            ' The second argument is Nothing, so the template supplies no two-way binding
            ' extraction and the column only displays.
            field.ItemTemplate = New CompiledBindableTemplateBuilder(AddressOf BuildPartsSelectTemplate, Nothing)
            Return field
        End Function

        ''' <summary>
        ''' Each BoundField's DataField must name a column returned by SqlDataSource1's query. If a
        ''' column is missing, binding fails when the row's value is read. The same applies to the
        ''' other parts columns.
        ''' </summary>
        Private Function BuildSeqField() As BoundField
            Dim field As New BoundField()
            field.DataField = "Pts_Seq_No"
            field.HeaderText = "Seq"
            field.SortExpression = "Pts_Seq_No"
            Return field
        End Function

        Private Function BuildItemNoField() As BoundField
            Dim field As New BoundField()
            field.DataField = "Item_No"
            field.HeaderText = "Item No"
            field.SortExpression = "Item_No"
            Return field
        End Function

        Private Function BuildDescriptionField() As BoundField
            Dim field As New BoundField()
            field.DataField = "Description"
            field.HeaderText = "Description"
            field.SortExpression = "Description"
            Return field
        End Function

        ''' <summary>
        ''' Shows Qty_Used as it comes from the data source, with no format string, so numeric
        ''' values appear in their raw form.
        ''' </summary>
        Private Function BuildQtyUsedField() As BoundField
            Dim field As New BoundField()
            field.DataField = "Qty_Used"
            field.HeaderText = "Qty"
            field.SortExpression = "Qty_Used"
            Return field
        End Function

        ''' <summary>
        ''' Unit_Price is shown unformatted, so for example a decimal 12.5 displays as the database
        ''' returns it rather than as currency.
        ''' </summary>
        Private Function BuildUnitPriceField() As BoundField
            Dim field As New BoundField()
            field.DataField = "Unit_Price"
            field.HeaderText = "Unit Price"
            field.SortExpression = "Unit_Price"
            Return field
        End Function

        ''' <summary>
        ''' Builds the per-row delete button. Its CommandName "DeleteThisPart" is not one the
        ''' GridView handles itself, so the grid only passes it to RowCommand for page code to act
        ''' on.
        ''' </summary>
        Private Function BuildDeleteButton() As Button
            Dim btn As New Button()
            btn.TemplateControl = Me
            btn.ApplyStyleSheetSkin(Me)
            btn.BorderColor = Color.Red
            btn.BorderStyle = BorderStyle.Solid
            btn.BorderWidth = Unit.Pixel(1)
            btn.ID = "deleteButton"
            btn.CommandName = "DeleteThisPart"
            btn.Text = "Delete"
            ' If the user dismisses the browser confirm dialog, the script returns false and the
            ' submit is cancelled, so no postback or RowCommand occurs.
            btn.OnClientClick = "return confirm('Are you sure you want to delete this part?');"
            ' The row index is attached at data-binding time rather than here, because the button
            ' is created before the row knows which data item it holds.
            AddHandler btn.DataBinding, AddressOf DeleteButton_DataBinding
            Return btn
        End Function

        ''' <summary>
        ''' Stores the bound row's position in CommandArgument, so a RowCommand handler for
        ''' "DeleteThisPart" can tell which part row was clicked.
        ''' </summary>
        Public Sub DeleteButton_DataBinding(sender As Object, e As EventArgs)
            Dim container As IDataItemContainer
            Dim btn As Button = CType(sender, Button)
            ' BindingContainer is the GridViewRow, which implements IDataItemContainer. If the
            ' button were placed outside a data-bound row, the cast or the following member access
            ' would throw.
            container = CType(btn.BindingContainer, IDataItemContainer)
            ' DataItemIndex is the item's position in the data source. For example, the third part
            ' row yields "2". Parts grid paging is not enabled here, so this equals the row's
            ' position in the grid.
            btn.CommandArgument = Convert.ToString(container.DataItemIndex, CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Template callback run once per data row to place the delete button in the last column.
        ''' </summary>
        Private Sub BuildDeleteTemplate(container As Control)
            Dim btn As Button
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            btn = BuildDeleteButton()
            parser.AddParsedSubObject(btn)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        End Sub

        ''' <summary>
        ''' The delete column has no header template, so its header cell stays empty.
        ''' </summary>
        Private Function BuildDeleteField() As TemplateField
            Dim field As New TemplateField()
            field.ItemTemplate = New CompiledBindableTemplateBuilder(AddressOf BuildDeleteTemplate, Nothing)
            Return field
        End Function

        ''' <summary>
        ''' The order of the Add calls is the left-to-right column order. Any cell index into a row
        ''' follows it: 0 select, 1 seq, 2 item no, 3 description, 4 qty, 5 unit price, 6 delete.
        ''' </summary>
        Private Sub BuildPartsColumns(columns As DataControlFieldCollection)
            Dim selectField As TemplateField = BuildPartsSelectField()
            columns.Add(selectField)
            Dim seqField As BoundField = BuildSeqField()
            columns.Add(seqField)
            Dim itemNoField As BoundField = BuildItemNoField()
            columns.Add(itemNoField)
            Dim descriptionField As BoundField = BuildDescriptionField()
            columns.Add(descriptionField)
            Dim qtyUsedField As BoundField = BuildQtyUsedField()
            columns.Add(qtyUsedField)
            Dim unitPriceField As BoundField = BuildUnitPriceField()
            columns.Add(unitPriceField)
            Dim deleteField As TemplateField = BuildDeleteField()
            columns.Add(deleteField)
        End Sub

        ''' <summary>
        ''' Footer styling for the parts grid. It is only visible if the grid's ShowFooter is turned
        ''' on.
        ''' </summary>
        Private Sub ApplyPartsFooterStyle(style As TableItemStyle)
            style.BackColor = Color.FromArgb(204, 204, 204)
            style.ForeColor = Color.Black
        End Sub

        ''' <summary>
        ''' Pager styling for the parts grid. It only shows if paging is enabled on that grid.
        ''' </summary>
        Private Sub ApplyPartsPagerStyle(style As TableItemStyle)
            style.BackColor = Color.FromArgb(153, 153, 153)
            style.ForeColor = Color.Black
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        ''' <summary>
        ''' Highlights the row picked by a Select link with a blue background and bold white text.
        ''' </summary>
        Private Sub ApplyPartsSelectedRowStyle(style As TableItemStyle)
            style.BackColor = Color.FromArgb(0, 153, 204)
            style.Font.Bold = True
            style.ForeColor = Color.White
        End Sub

        ''' <summary>
        ''' Gives the parts grid a dark-blue header with bold white text.
        ''' </summary>
        Private Sub ApplyPartsHeaderStyle(style As TableItemStyle)
            style.BackColor = Color.FromArgb(0, 0, 132)
            style.Font.Bold = True
            style.ForeColor = Color.White
        End Sub

        Private Sub ApplyPartsAlternatingRowStyle(style As TableItemStyle)
            style.BackColor = Color.FromArgb(238, 238, 238)
        End Sub

        ''' <summary>
        ''' Builds the parts grid. It takes its data from SqlDataSource1 and its columns from
        ''' BuildPartsColumns, and the style helpers colour its regions.
        ''' </summary>
        Private Function BuildGridView1() As GridView
            Dim grid As New GridView()
            GridView1 = grid
            grid.TemplateControl = Me
            grid.ApplyStyleSheetSkin(Me)
            grid.ID = "GridView1"
            ' Turning off auto-generation means only the columns added by BuildPartsColumns
            ' appear. Inv_Loc, though selected by the query, is therefore not shown.
            grid.AutoGenerateColumns = False
            grid.BackColor = Color.White
            grid.BorderColor = Color.FromArgb(153, 153, 153)
            grid.BorderStyle = BorderStyle.None
            grid.BorderWidth = Unit.Pixel(1)
            grid.CellPadding = 6
            ' The data source is referenced by ID and found at data-binding time, not now. That is
            ' why SqlDataSource1 can be added to the container after the grid in BuildMainContent.
            grid.DataSourceID = "SqlDataSource1"
            ' GridView has no margin property, so the centring CSS is written as a raw style
            ' attribute on the rendered table.
            DirectCast(grid, IAttributeAccessor).SetAttribute("style", "margin: 0 auto 0 auto; text-align: center")
            ' EmptyDataText replaces the whole grid, header included, when the query returns no
            ' rows. The header's Add New button is then not rendered either.
            grid.EmptyDataText = "No parts assigned to this task"
            grid.Font.Names = New String() {"Verdana"}
            grid.Font.Size = FontUnit.Small
            ApplyPartsRowStyle(grid.RowStyle)
            BuildPartsColumns(grid.Columns)
            ApplyPartsFooterStyle(grid.FooterStyle)
            ApplyPartsPagerStyle(grid.PagerStyle)
            ApplyPartsSelectedRowStyle(grid.SelectedRowStyle)
            ApplyPartsHeaderStyle(grid.HeaderStyle)
            ApplyPartsAlternatingRowStyle(grid.AlternatingRowStyle)
            Return grid
        End Function

        ''' <summary>
        ''' Data source for the parts grid. No connection string is set in this builder, so the
        ''' select can only run once one is supplied to this control.
        ''' </summary>
        Private Function BuildSqlDataSource1() As SqlDataSource
            Dim source As New SqlDataSource()
            SqlDataSource1 = source
            source.TemplateControl = Me
            source.ID = "SqlDataSource1"
            ' The bracketed names are the columns the parts grid binds to. Adding a BoundField for
            ' another column requires adding that column here too.
            source.SelectCommand = "SELECT [Pts_Seq_No], [Item_No], [Inv_Loc], [Description], [Qty_Used], [Unit_Price] FROM [WO_PARTS]"
            Return source
        End Function

        ''' <summary>
        ''' Page-level Add New button. It shares the AddNewPart handler and the SetMobileSize client
        ''' step with the grid-header button.
        ''' </summary>
        Private Function BuildCmdAddNew() As Button
            Dim btn As New Button()
            cmdAddNew = btn
            btn.TemplateControl = Me
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "cmdAddNew"
            btn.Height = Unit.Pixel(36)
            DirectCast(btn, IAttributeAccessor).SetAttribute("style", "margin-left: 0px")
            btn.Text = "Add new part"
            btn.Width = Unit.Pixel(131)
            ' Hidden controls are not rendered, so the rounded-corner and drop-shadow extenders
            ' that target this ID have no element to decorate until the button is made visible.
            btn.Visible = False
            btn.OnClientClick = "SetMobileSize();"
            btn.UseSubmitBehavior = False
            AddHandler btn.Click, AddressOf AddNewPart
            Return btn
        End Function

        ''' <summary>
        ''' Both decorative extenders for a button find their target by the button's ID string at
        ''' render time. They must stay in the same naming container as the button.
        ''' </summary>
        Private Function BuildCmdAddNewRoundedCornersExtender() As RoundedCornersExtender
            Dim ext As New RoundedCornersExtender()
            cmdAddNew_RoundedCornersExtender = ext
            ext.TemplateControl = Me
            ext.ApplyStyleSheetSkin(Me)
            ext.ID = "cmdAddNew_RoundedCornersExtender"
            ext.Enabled = True
            ext.TargetControlID = "cmdAddNew"
            Return ext
        End Function

        Private Function BuildCmdAddNewDropShadowExtender() As DropShadowExtender
            Dim ext As New DropShadowExtender()
            cmdAddNew_DropShadowExtender = ext
            ext.TemplateControl = Me
            ext.ApplyStyleSheetSkin(Me)
            ext.ID = "cmdAddNew_DropShadowExtender"
            ext.Enabled = True
            ext.TargetControlID = "cmdAddNew"
            Return ext
        End Function

        ''' <summary>
        ''' Exists only as the hidden target of the item-lookup popup. It holds no value that this
        ''' class reads or writes.
        ''' </summary>
        Private Function BuildHfForItemLookup() As HiddenField
            Dim hidden As New HiddenField()
            hfForItemLookup = hidden
            hidden.TemplateControl = Me
            hidden.ID = "hfForItemLookup"
            Return hidden
        End Function

        ''' <summary>
        ''' Validator for the item box. Its pass or fail result comes from whatever ServerValidate
        ''' handler page code attaches, since no test is defined here.
        ''' </summary>
        Private Function BuildCustomValidator1() As CustomValidator
            Dim validator As New CustomValidator()
            CustomValidator1 = validator
            validator.TemplateControl = Me
            validator.ApplyStyleSheetSkin(Me)
            validator.ID = "CustomValidator1"
            validator.ControlToValidate = "txtItem"
            validator.ErrorMessage = "Item # not found"
            validator.Font.Size = FontUnit.Large
            ' With ValidateEmptyText on, the check runs even when txtItem is empty. By default a
            ' CustomValidator skips empty input.
            validator.ValidateEmptyText = True
            Return validator
        End Function

        ''' <summary>
        ''' Item number entry box. A change posts the page back automatically, and that postback
        ''' runs validation.
        ''' </summary>
        Private Function BuildTxtItem() As TextBox
            Dim txt As New TextBox()
            txtItem = txt
            txt.TemplateControl = Me
            txt.ApplyStyleSheetSkin(Me)
            txt.ID = "txtItem"
            txt.Width = Unit.Pixel(138)
            txt.CausesValidation = True
            ' Replaces Enter's key code (13) with Tab's (9) in browsers that honour assignment to
            ' event.keyCode. Enter then acts like moving to the next field rather than submitting
            ' the form.
            DirectCast(txt, IAttributeAccessor).SetAttribute("onKeyDown", "if(event.keyCode==13) event.keyCode=9;")
            ' AutoPostBack posts as soon as the text changes and focus leaves the box. Together
            ' with CausesValidation, the postback runs CustomValidator1 before page code sees the
            ' new item number.
            txt.AutoPostBack = True
            Return txt
        End Function

        ''' <summary>
        ''' Small "..." button beside the item box. It keeps default submit behaviour, so it posts
        ''' the whole form.
        ''' </summary>
        Private Function BuildBtnLookupItem() As Button
            Dim btn As New Button()
            btnLookupItem = btn
            btn.TemplateControl = Me
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "btnLookupItem"
            btn.Font.Bold = True
            btn.Height = Unit.Pixel(23)
            btn.Text = "..."
            btn.Width = Unit.Pixel(29)
            ' SetMobileSize records the device type before the submit, and "return true" lets the
            ' submit continue.
            btn.OnClientClick = "SetMobileSize(); return true;"
            Return btn
        End Function

        ''' <summary>
        ''' Builds the device-type field that SetMobileSize fills. BuildMainContent places it inside
        ''' a display:none div, so it is hidden while its value is still posted with the form.
        ''' </summary>
        Private Function BuildTxtDeviceType() As TextBox
            Dim txt As New TextBox()
            txtDeviceType = txt
            txt.TemplateControl = Me
            txt.ApplyStyleSheetSkin(Me)
            txt.ID = "txtDeviceType"
            ' TextBox has no ValidateRequest property, so this name and value are emitted verbatim
            ' as an HTML attribute on the input element.
            DirectCast(txt, IAttributeAccessor).SetAttribute("ValidateRequest", "Disabled")
            txt.Height = Unit.Pixel(22)
            txt.Width = Unit.Pixel(116)
            txt.EnableTheming = True
            ' Turning off view state does not stop the posted value from being read. The box's
            ' Text on postback is whatever SetMobileSize left in it, or empty.
            txt.EnableViewState = False
            Return txt
        End Function

        ''' <summary>
        ''' Exists only as the hidden target of the location-lookup popup.
        ''' </summary>
        Private Function BuildHfForLocLookup() As HiddenField
            Dim hidden As New HiddenField()
            hfForLocLookup = hidden
            hidden.TemplateControl = Me
            hidden.ID = "hfForLocLookup"
            Return hidden
        End Function

        ''' <summary>
        ''' Multi-line description box. It renders as a textarea of fixed pixel size.
        ''' </summary>
        Private Function BuildTxtDesc() As TextBox
            Dim txt As New TextBox()
            txtDesc = txt
            txt.TemplateControl = Me
            txt.ApplyStyleSheetSkin(Me)
            txt.ID = "txtDesc"
            txt.Width = Unit.Pixel(209)
            txt.Height = Unit.Pixel(36)
            txt.TextMode = TextBoxMode.MultiLine
            Return txt
        End Function

        ''' <summary>
        ''' Not visible, so it is neither rendered nor posted. Any Text set on it survives postbacks
        ''' only through view state.
        ''' </summary>
        Private Function BuildTxtUnitCost() As TextBox
            Dim txt As New TextBox()
            txtUnitCost = txt
            txt.TemplateControl = Me
            txt.ApplyStyleSheetSkin(Me)
            txt.ID = "txtUnitCost"
            txt.Width = Unit.Pixel(26)
            txt.Visible = False
            Return txt
        End Function

        ''' <summary>
        ''' Validator for the location box, with the same ValidateEmptyText behaviour as
        ''' CustomValidator1. Its outcome depends on a ServerValidate handler in page code.
        ''' </summary>
        Private Function BuildCustomValidator2() As CustomValidator
            Dim validator As New CustomValidator()
            CustomValidator2 = validator
            validator.TemplateControl = Me
            validator.ApplyStyleSheetSkin(Me)
            validator.ID = "CustomValidator2"
            validator.ControlToValidate = "txtLocation"
            validator.ErrorMessage = "Location not found"
            validator.Font.Size = FontUnit.Large
            validator.ValidateEmptyText = True
            Return validator
        End Function

        ''' <summary>
        ''' Location entry box. It does not auto-post, so CustomValidator2 only runs when another
        ''' control submits with validation.
        ''' </summary>
        Private Function BuildTxtLocation() As TextBox
            Dim txt As New TextBox()
            txtLocation = txt
            txt.TemplateControl = Me
            txt.ApplyStyleSheetSkin(Me)
            txt.ID = "txtLocation"
            txt.Width = Unit.Pixel(138)
            txt.CausesValidation = True
            Return txt
        End Function

        ''' <summary>
        ''' "..." button beside the location box. It records the device type before submitting, like
        ''' btnLookupItem.
        ''' </summary>
        Private Function BuildBtnLookupWhse() As Button
            Dim btn As New Button()
            btnLookupWhse = btn
            btn.TemplateControl = Me
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "btnLookupWhse"
            btn.Font.Bold = True
            btn.Height = Unit.Pixel(23)
            btn.Text = "..."
            btn.Width = Unit.Pixel(29)
            btn.OnClientClick = "SetMobileSize(); return true;"
            Return btn
        End Function

        ''' <summary>
        ''' The customer-number label is not rendered because Visible is False. It still exists
        ''' server-side for page code.
        ''' </summary>
        Private Function BuildLblCustNo() As Label
            Dim lbl As New Label()
            lblCustNo = lbl
            lbl.TemplateControl = Me
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "lblCustNo"
            lbl.Text = "Cust#"
            lbl.Visible = False
            Return lbl
        End Function

        ''' <summary>
        ''' Quantity entry box, validated by CustomValidator3.
        ''' </summary>
        Private Function BuildTxtQtyUsed() As TextBox
            Dim txt As New TextBox()
            txtQtyUsed = txt
            txt.TemplateControl = Me
            txt.ApplyStyleSheetSkin(Me)
            txt.ID = "txtQtyUsed"
            txt.Width = Unit.Pixel(82)
            Return txt
        End Function

        ''' <summary>
        ''' Validator for the quantity box. ValidateEmptyText makes it run on an empty quantity too,
        ''' so page code can treat blank input explicitly.
        ''' </summary>
        Private Function BuildCustomValidator3() As CustomValidator
            Dim validator As New CustomValidator()
            CustomValidator3 = validator
            validator.TemplateControl = Me
            validator.ApplyStyleSheetSkin(Me)
            validator.ID = "CustomValidator3"
            validator.ControlToValidate = "txtQtyUsed"
            validator.ErrorMessage = "to dflt qty 1"
            validator.Font.Size = FontUnit.Smaller
            validator.ValidateEmptyText = True
            Return validator
        End Function

        ''' <summary>
        ''' Save button for the part entry form.
        ''' </summary>
        Private Function BuildButtonSavePart() As Button
            Dim btn As New Button()
            ButtonSavePart = btn
            btn.TemplateControl = Me
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "ButtonSavePart"
            btn.BackColor = Color.FromArgb(213, 240, 244)
            btn.Font.Names = New String() {"Arial"}
            btn.Font.Size = FontUnit.Large
            btn.Height = Unit.Pixel(33)
            btn.Text = "Save"
            btn.Width = Unit.Pixel(107)
            ' With validation off, none of the three CustomValidators run for a Save postback
            ' unless page code calls Validate itself.
            btn.CausesValidation = False
            Return btn
        End Function

        ''' <summary>
        ''' Each styled button on the page is paired with a RoundedCornersExtender and a
        ''' DropShadowExtender that target its ID. Both work on the client and leave the button's
        ''' server behaviour unchanged.
        ''' </summary>
        Private Function BuildButtonSavePartRoundedCornersExtender() As RoundedCornersExtender
            Dim ext As New RoundedCornersExtender()
            ButtonSavePart_RoundedCornersExtender = ext
            ext.TemplateControl = Me
            ext.ApplyStyleSheetSkin(Me)
            ext.ID = "ButtonSavePart_RoundedCornersExtender"
            ext.Enabled = True
            ext.TargetControlID = "ButtonSavePart"
            Return ext
        End Function

        Private Function BuildButtonSavePartDropShadowExtender() As DropShadowExtender
            Dim ext As New DropShadowExtender()
            ButtonSavePart_DropShadowExtender = ext
            ext.TemplateControl = Me
            ext.ApplyStyleSheetSkin(Me)
            ext.ID = "ButtonSavePart_DropShadowExtender"
            ext.Enabled = True
            ext.TargetControlID = "ButtonSavePart"
            Return ext
        End Function

        Private Function BuildTxtUnitPrice() As TextBox
            Dim txt As New TextBox()
            txtUnitPrice = txt
            txt.TemplateControl = Me
            txt.ApplyStyleSheetSkin(Me)
            txt.ID = "txtUnitPrice"
            txt.Width = Unit.Pixel(82)
            Return txt
        End Function

        ''' <summary>
        ''' The four 300-pixel navigation buttons (WO Detail, Labor, Notes, Summary) share one look.
        ''' Any click handling comes from page code, since this builder attaches none.
        ''' </summary>
        Private Function BuildButtonDetails() As Button
            Dim btn As New Button()
            ButtonDetails = btn
            btn.TemplateControl = Me
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "ButtonDetails"
            btn.BackColor = Color.FromArgb(213, 240, 244)
            btn.Font.Names = New String() {"Arial"}
            btn.Font.Size = FontUnit.XLarge
            btn.Height = Unit.Pixel(45)
            btn.Text = "WO Detail"
            btn.Width = Unit.Pixel(300)
            btn.Font.Bold = False
            Return btn
        End Function

        Private Function BuildButtonDetailsRoundedCornersExtender() As RoundedCornersExtender
            Dim ext As New RoundedCornersExtender()
            ButtonDetails_RoundedCornersExtender = ext
            ext.TemplateControl = Me
            ext.ApplyStyleSheetSkin(Me)
            ext.ID = "ButtonDetails_RoundedCornersExtender"
            ext.Enabled = True
            ext.TargetControlID = "ButtonDetails"
            Return ext
        End Function

        Private Function BuildButtonDetailsDropShadowExtender() As DropShadowExtender
            Dim ext As New DropShadowExtender()
            ButtonDetails_DropShadowExtender = ext
            ext.TemplateControl = Me
            ext.ApplyStyleSheetSkin(Me)
            ext.ID = "ButtonDetails_DropShadowExtender"
            ext.Enabled = True
            ext.TargetControlID = "ButtonDetails"
            Return ext
        End Function

        ''' <summary>
        ''' Labor navigation button, styled like ButtonDetails.
        ''' </summary>
        Private Function BuildButtonLabor() As Button
            Dim btn As New Button()
            ButtonLabor = btn
            btn.TemplateControl = Me
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "ButtonLabor"
            btn.BackColor = Color.FromArgb(213, 240, 244)
            btn.Font.Names = New String() {"Arial"}
            btn.Font.Size = FontUnit.XLarge
            btn.Height = Unit.Pixel(45)
            btn.Text = "Labor"
            btn.Width = Unit.Pixel(300)
            btn.Font.Bold = False
            Return btn
        End Function

        Private Function BuildButtonLaborRoundedCornersExtender() As RoundedCornersExtender
            Dim ext As New RoundedCornersExtender()
            ButtonLabor_RoundedCornersExtender = ext
            ext.TemplateControl = Me
            ext.ApplyStyleSheetSkin(Me)
            ext.ID = "ButtonLabor_RoundedCornersExtender"
            ext.Enabled = True
            ext.TargetControlID = "ButtonLabor"
            Return ext
        End Function

        Private Function BuildButtonLaborDropShadowExtender() As DropShadowExtender
            Dim ext As New DropShadowExtender()
            ButtonLabor_DropShadowExtender = ext
            ext.TemplateControl = Me
            ext.ApplyStyleSheetSkin(Me)
            ext.ID = "ButtonLabor_DropShadowExtender"
            ext.Enabled = True
            ext.TargetControlID = "ButtonLabor"
            Return ext
        End Function

        ''' <summary>
        ''' Notes navigation button. Unlike Details and Labor it leaves Font.Bold at its skin or
        ''' default value.
        ''' </summary>
        Private Function BuildButtonNotes() As Button
            Dim btn As New Button()
            ButtonNotes = btn
            btn.TemplateControl = Me
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "ButtonNotes"
            btn.BackColor = Color.FromArgb(213, 240, 244)
            btn.Font.Names = New String() {"Arial"}
            btn.Font.Size = FontUnit.XLarge
            btn.Height = Unit.Pixel(45)
            btn.Text = "Notes"
            btn.Width = Unit.Pixel(300)
            Return btn
        End Function

        Private Function BuildButtonNotesRoundedCornersExtender() As RoundedCornersExtender
            Dim ext As New RoundedCornersExtender()
            ButtonNotes_RoundedCornersExtender = ext
            ext.TemplateControl = Me
            ext.ApplyStyleSheetSkin(Me)
            ext.ID = "ButtonNotes_RoundedCornersExtender"
            ext.Enabled = True
            ext.TargetControlID = "ButtonNotes"
            Return ext
        End Function

        Private Function BuildButtonNotesDropShadowExtender() As DropShadowExtender
            Dim ext As New DropShadowExtender()
            ButtonNotes_DropShadowExtender = ext
            ext.TemplateControl = Me
            ext.ApplyStyleSheetSkin(Me)
            ext.ID = "ButtonNotes_DropShadowExtender"
            ext.Enabled = True
            ext.TargetControlID = "ButtonNotes"
            Return ext
        End Function

        ''' <summary>
        ''' Summary navigation button, styled like ButtonNotes.
        ''' </summary>
        Private Function BuildButtonSummary() As Button
            Dim btn As New Button()
            ButtonSummary = btn
            btn.TemplateControl = Me
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "ButtonSummary"
            btn.BackColor = Color.FromArgb(213, 240, 244)
            btn.Font.Names = New String() {"Arial"}
            btn.Font.Size = FontUnit.XLarge
            btn.Height = Unit.Pixel(45)
            btn.Text = "Summary"
            btn.Width = Unit.Pixel(300)
            Return btn
        End Function

        Private Function BuildButtonSummaryRoundedCornersExtender() As RoundedCornersExtender
            Dim ext As New RoundedCornersExtender()
            ButtonSummary_RoundedCornersExtender = ext
            ext.TemplateControl = Me
            ext.ApplyStyleSheetSkin(Me)
            ext.ID = "ButtonSummary_RoundedCornersExtender"
            ext.Enabled = True
            ext.TargetControlID = "ButtonSummary"
            Return ext
        End Function

        Private Function BuildButtonSummaryDropShadowExtender() As DropShadowExtender
            Dim ext As New DropShadowExtender()
            ButtonSummary_DropShadowExtender = ext
            ext.TemplateControl = Me
            ext.ApplyStyleSheetSkin(Me)
            ext.ID = "ButtonSummary_DropShadowExtender"
            ext.Enabled = True
            ext.TargetControlID = "ButtonSummary"
            Return ext
        End Function

        ''' <summary>
        ''' Back-to-list button. Navigation on click comes from page code, since no handler is
        ''' attached here.
        ''' </summary>
        Private Function BuildBtnBack() As Button
            Dim btn As New Button()
            btnBack = btn
            btn.TemplateControl = Me
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "btnBack"
            btn.Height = Unit.Pixel(40)
            DirectCast(btn, IAttributeAccessor).SetAttribute("style", "margin-left: 0px")
            btn.Text = "Back to WO List"
            btn.Width = Unit.Pixel(140)
            Return btn
        End Function

        Private Function BuildBtnBackRoundedCornersExtender() As RoundedCornersExtender
            Dim ext As New RoundedCornersExtender()
            btnBack_RoundedCornersExtender = ext
            ext.TemplateControl = Me
            ext.ApplyStyleSheetSkin(Me)
            ext.ID = "btnBack_RoundedCornersExtender"
            ext.Enabled = True
            ext.TargetControlID = "btnBack"
            Return ext
        End Function

        Private Function BuildBtnBackDropShadowExtender() As DropShadowExtender
            Dim ext As New DropShadowExtender()
            btnBack_DropShadowExtender = ext
            ext.TemplateControl = Me
            ext.ApplyStyleSheetSkin(Me)
            ext.ID = "btnBack_DropShadowExtender"
            ext.Enabled = True
            ext.TargetControlID = "btnBack"
            Return ext
        End Function

        ''' <summary>
        ''' Log-out button, decorated by the two extenders below like the other main buttons.
        ''' </summary>
        Private Function BuildBtnLogout() As Button
            Dim btn As New Button()
            btnLogout = btn
            btn.TemplateControl = Me
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "btnLogout"
            btn.Height = Unit.Pixel(40)
            DirectCast(btn, IAttributeAccessor).SetAttribute("style", "margin-left: 0px")
            btn.Text = "Log out"
            btn.Width = Unit.Pixel(145)
            Return btn
        End Function

        Private Function BuildBtnLogoutRoundedCornersExtender() As RoundedCornersExtender
            Dim ext As New RoundedCornersExtender()
            btnLogout_RoundedCornersExtender = ext
            ext.TemplateControl = Me
            ext.ApplyStyleSheetSkin(Me)
            ext.ID = "btnLogout_RoundedCornersExtender"
            ext.Enabled = True
            ext.TargetControlID = "btnLogout"
            Return ext
        End Function

        Private Function BuildBtnLogoutDropShadowExtender() As DropShadowExtender
            Dim ext As New DropShadowExtender()
            btnLogout_DropShadowExtender = ext
            ext.TemplateControl = Me
            ext.ApplyStyleSheetSkin(Me)
            ext.ID = "btnLogout_DropShadowExtender"
            ext.Enabled = True
            ext.TargetControlID = "btnLogout"
            Return ext
        End Function

        ''' <summary>
        ''' Builds a panel hidden through inline style that holds an iframe loading ItemLookup.aspx.
        ''' The iframe and its id are static HTML, not server controls.
        ''' </summary>
        Private Function BuildPanelA() As Panel
            Dim pnl As New Panel()
            PanelA = pnl
            pnl.TemplateControl = Me
            pnl.ApplyStyleSheetSkin(Me)
            pnl.ID = "PanelA"
            ' The panel is styled with both display:none and the modalPopup class. It is only seen
            ' if something changes its display on the client.
            DirectCast(pnl, IAttributeAccessor).SetAttribute("style", "display: none;")
            DirectCast(pnl, IAttributeAccessor).SetAttribute("class", "modalPopup")
            Dim parser As IParserAccessor = pnl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <iframe id=""frameeditexpanse"" frameborder=""0"" src=""ItemLookup.aspx""" & vbCrLf & "                scrolling=""no""></iframe>" & vbCrLf & "        "))
            Return pnl
        End Function

        ''' <summary>
        ''' The search controls inside Panel3 do not set TemplateControl. A control without one
        ''' takes its template control from its parent once it is added to the tree.
        ''' </summary>
        Private Function BuildTxtItemLookupItemNo() As TextBox
            Dim txt As New TextBox()
            txtItemLookupItemNo = txt
            txt.ApplyStyleSheetSkin(Me)
            txt.ID = "txtItemLookupItemNo"
            txt.Width = Unit.Pixel(111)
            Return txt
        End Function

        Private Function BuildTxtItemLookupDescr() As TextBox
            Dim txt As New TextBox()
            txtItemLookupDescr = txt
            txt.ApplyStyleSheetSkin(Me)
            txt.ID = "txtItemLookupDescr"
            Return txt
        End Function

        Private Function BuildBtnItemSearch() As Button
            Dim btn As New Button()
            BtnItemSearch = btn
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "BtnItemSearch"
            btn.Text = "Search"
            btn.Height = Unit.Pixel(27)
            Return btn
        End Function

        ''' <summary>
        ''' Builds the drag handle and search strip of the item popup: item-number and description
        ''' boxes followed by a search button.
        ''' </summary>
        Private Function BuildPanel3() As Panel
            Dim pnl As New Panel()
            Panel3 = pnl
            pnl.ApplyStyleSheetSkin(Me)
            pnl.ID = "Panel3"
            ' DefaultButton makes Enter inside the panel click the named button. The string
            ' differs only in case from the ID "BtnItemSearch", and both must resolve to the same
            ' control through the page's ID lookup.
            pnl.DefaultButton = "btnItemSearch"
            ' The move cursor shows the strip is the popup's drag handle. It is set as a raw style
            ' attribute.
            DirectCast(pnl, IAttributeAccessor).SetAttribute("Style", "cursor: move;background-color:#DDDDDD;border:solid 1px Gray;color:Black")
            Dim itemNoBox, descrBox As TextBox
            Dim searchButton As Button
            Dim parser As IParserAccessor
            ' A fixed 44-pixel height sizes the strip for the single line of search controls.
            pnl.Height = Unit.Pixel(44)
            parser = pnl
            parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & "                <div>  " & vbCrLf & "                    <p style=""height: 34px; margin-top: 8px; width: 574px;"">Item No&nbsp;" & vbCrLf & "                        "))
            itemNoBox = BuildTxtItemLookupItemNo()
            parser.AddParsedSubObject(itemNoBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; Description&nbsp;&nbsp;" & vbCrLf & "                        "))
            descrBox = BuildTxtItemLookupDescr()
            parser.AddParsedSubObject(descrBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & vbCrLf & "                        "))
            searchButton = BuildBtnItemSearch()
            parser.AddParsedSubObject(searchButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </p>  " & vbCrLf & "                </div>  " & vbCrLf & "            "))
            Return pnl
        End Function

        Private Sub ApplyItemLookupRowStyle(style As TableItemStyle)
            style.BackColor = Color.FromArgb(227, 234, 235)
        End Sub

        ''' <summary>
        ''' Row Select link for the item-lookup grid. The ID "LKBConfirme0" differs from the parts
        ''' grid's link but plays the same role.
        ''' </summary>
        Private Function BuildItemLookupSelectLink() As LinkButton
            Dim link As New LinkButton()
            link.TemplateControl = Me
            link.ApplyStyleSheetSkin(Me)
            link.ID = "LKBConfirme0"
            link.CommandName = "Select"
            Dim parser As IParserAccessor = link
            parser.AddParsedSubObject(New LiteralControl("Select"))
            Return link
        End Function

        ''' <summary>
        ''' Template callback run once per item-lookup row to place its Select link.
        ''' </summary>
        Private Sub BuildItemLookupSelectTemplate(container As Control)
            Dim link As LinkButton
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            link = BuildItemLookupSelectLink()
            parser.AddParsedSubObject(link)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        End Sub

        Private Function BuildItemLookupSelectField() As TemplateField
            Dim field As New TemplateField()
            field.ItemTemplate = New CompiledBindableTemplateBuilder(AddressOf BuildItemLookupSelectTemplate, Nothing)
            Return field
        End Function

        ''' <summary>
        ''' Item_No must match the ITEM_NO column of SqlDataSource2's query. The two differ in case,
        ''' so the binding relies on the field lookup ignoring case.
        ''' </summary>
        Private Function BuildItemLookupItemNoField() As BoundField
            Dim field As New BoundField()
            field.DataField = "Item_No"
            field.HeaderText = "Item No"
            field.SortExpression = "Item_No"
            Return field
        End Function

        ''' <summary>
        ''' Descr binds to the query's DESCR column, again relying on a case-insensitive field
        ''' match.
        ''' </summary>
        Private Function BuildItemLookupDescrField() As BoundField
            Dim field As New BoundField()
            field.DataField = "Descr"
            field.HeaderText = "Description"
            field.SortExpression = "Descr"
            Return field
        End Function

        ''' <summary>
        ''' Prc_1 binds to PRC_1 and is shown unformatted.
        ''' </summary>
        Private Function BuildItemLookupPriceField() As BoundField
            Dim field As New BoundField()
            field.DataField = "Prc_1"
            field.HeaderText = "Price 1"
            field.SortExpression = "Prc_1"
            Return field
        End Function

        ''' <summary>
        ''' Column order for the item-lookup grid: 0 select, 1 item no, 2 description, 3 price.
        ''' CATEG_COD is selected by the query but not shown.
        ''' </summary>
        Private Sub BuildItemLookupColumns(columns As DataControlFieldCollection)
            Dim selectField As TemplateField = BuildItemLookupSelectField()
            columns.Add(selectField)
            Dim itemNoField As BoundField = BuildItemLookupItemNoField()
            columns.Add(itemNoField)
            Dim descrField As BoundField = BuildItemLookupDescrField()
            columns.Add(descrField)
            Dim priceField As BoundField = BuildItemLookupPriceField()
            columns.Add(priceField)
        End Sub

        Private Sub ApplyItemLookupFooterStyle(style As TableItemStyle)
            style.BackColor = Color.FromArgb(28, 94, 85)
            style.Font.Bold = True
            style.ForeColor = Color.White
        End Sub

        Private Sub ApplyItemLookupPagerStyle(style As TableItemStyle)
            style.BackColor = Color.FromArgb(102, 102, 102)
            style.ForeColor = Color.White
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        Private Sub ApplyItemLookupSelectedRowStyle(style As TableItemStyle)
            style.BackColor = Color.FromArgb(197, 187, 175)
            style.Font.Bold = True
            style.ForeColor = Color.FromArgb(51, 51, 51)
        End Sub

        Private Sub ApplyItemLookupHeaderStyle(style As TableItemStyle)
            style.BackColor = Color.FromArgb(28, 94, 85)
            style.Font.Bold = True
            style.ForeColor = Color.White
        End Sub

        Private Sub ApplyItemLookupEditRowStyle(style As TableItemStyle)
            style.BackColor = Color.FromArgb(124, 111, 87)
        End Sub

        Private Sub ApplyItemLookupAlternatingRowStyle(style As TableItemStyle)
            style.BackColor = Color.White
        End Sub

        ''' <summary>
        ''' Builds the item-lookup grid shown inside Panel1. It is bound to SqlDataSource2, with
        ''' paging and sorting handled by the grid itself.
        ''' </summary>
        Private Function BuildGridView2() As GridView
            Dim grid As New GridView()
            GridView2 = grid
            grid.ApplyStyleSheetSkin(Me)
            grid.ID = "GridView2"
            ' GridView has no ClientInstanceName property, so this is written into the table tag
            ' as a plain HTML attribute.
            DirectCast(grid, IAttributeAccessor).SetAttribute("ClientInstanceName", "grid")
            grid.AutoGenerateColumns = False
            grid.CellPadding = 4
            grid.DataSourceID = "SqlDataSource2"
            grid.EmptyDataText = "No items to look up"
            grid.ForeColor = Color.FromArgb(51, 51, 51)
            grid.GridLines = GridLines.None
            DirectCast(grid, IAttributeAccessor).SetAttribute("style", "margin: 0 auto 0 auto; text-align: center")
            ' Paging and sorting are done by the GridView against the data source. Clicking a
            ' column header re-sorts by that column's SortExpression, and the pager moves between
            ' pages of the item list.
            grid.AllowPaging = True
            grid.AllowSorting = True
            grid.Font.Names = New String() {"Verdana"}
            grid.Font.Size = FontUnit.Medium
            ApplyItemLookupRowStyle(grid.RowStyle)
            BuildItemLookupColumns(grid.Columns)
            ApplyItemLookupFooterStyle(grid.FooterStyle)
            ApplyItemLookupPagerStyle(grid.PagerStyle)
            ApplyItemLookupSelectedRowStyle(grid.SelectedRowStyle)
            ApplyItemLookupHeaderStyle(grid.HeaderStyle)
            ApplyItemLookupEditRowStyle(grid.EditRowStyle)
            ApplyItemLookupAlternatingRowStyle(grid.AlternatingRowStyle)
            Return grid
        End Function

        ''' <summary>
        ''' OK button of the item popup. It is not registered with the extender, so clicking it
        ''' posts back normally.
        ''' </summary>
        Private Function BuildOkButton() As Button
            Dim btn As New Button()
            OkButton = btn
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "OkButton"
            ' Validation is skipped so choosing an item is not blocked by the entry form's
            ' validators.
            btn.CausesValidation = False
            btn.Height = Unit.Pixel(35)
            btn.Text = "OK"
            btn.Width = Unit.Pixel(77)
            btn.Font.Names = New String() {"Arial"}
            Return btn
        End Function

        Private Function BuildOkButtonRoundedCornersExtender() As RoundedCornersExtender
            Dim ext As New RoundedCornersExtender()
            OkButton_RoundedCornersExtender = ext
            ext.ApplyStyleSheetSkin(Me)
            ext.ID = "OkButton_RoundedCornersExtender"
            ext.Enabled = True
            ext.TargetControlID = "OkButton"
            Return ext
        End Function

        Private Function BuildOkButtonDropShadowExtender() As DropShadowExtender
            Dim ext As New DropShadowExtender()
            OkButton_DropShadowExtender = ext
            ext.ApplyStyleSheetSkin(Me)
            ext.ID = "OkButton_DropShadowExtender"
            ext.Enabled = True
            ext.TargetControlID = "OkButton"
            Return ext
        End Function

        ''' <summary>
        ''' Cancel button of the item popup. The extender names it in both the OK and Cancel roles,
        ''' so its client click is handled by the popup.
        ''' </summary>
        Private Function BuildCancelButton() As Button
            Dim btn As New Button()
            CancelButton = btn
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "CancelButton"
            btn.Height = Unit.Pixel(35)
            btn.Text = "Cancel"
            btn.Width = Unit.Pixel(77)
            btn.Font.Names = New String() {"Arial"}
            Return btn
        End Function

        Private Function BuildCancelButtonRoundedCornersExtender() As RoundedCornersExtender
            Dim ext As New RoundedCornersExtender()
            CancelButton_RoundedCornersExtender = ext
            ext.ApplyStyleSheetSkin(Me)
            ext.ID = "CancelButton_RoundedCornersExtender"
            ext.Enabled = True
            ext.TargetControlID = "CancelButton"
            Return ext
        End Function

        Private Function BuildCancelButtonDropShadowExtender() As DropShadowExtender
            Dim ext As New DropShadowExtender()
            CancelButton_DropShadowExtender = ext
            ext.ApplyStyleSheetSkin(Me)
            ext.ID = "CancelButton_DropShadowExtender"
            ext.Enabled = True
            ext.TargetControlID = "CancelButton"
            Return ext
        End Function

        ''' <summary>
        ''' Item list for the lookup grid. It has no filter in its query, so the grid offers every
        ''' row of IM_ITEM.
        ''' </summary>
        Private Function BuildSqlDataSource2() As SqlDataSource
            Dim source As New SqlDataSource()
            SqlDataSource2 = source
            source.ID = "SqlDataSource2"
            source.SelectCommand = "SELECT [ITEM_NO], [DESCR], [CATEG_COD], [PRC_1] FROM [IM_ITEM]"
            Return source
        End Function

        ''' <summary>
        ''' Builds the item-lookup popup: the draggable search strip, the lookup grid, OK and Cancel
        ''' buttons with their decorations, and the grid's data source.
        ''' </summary>
        Private Function BuildPanel1() As Panel
            Dim pnl As New Panel()
            Panel1 = pnl
            pnl.TemplateControl = Me
            pnl.ApplyStyleSheetSkin(Me)
            pnl.ID = "Panel1"
            ' The inline display:inherit leaves the panel visible in the markup. The
            ' ModalPopupExtender that names Panel1 is what hides and shows it on the client.
            DirectCast(pnl, IAttributeAccessor).SetAttribute("style", "display:inherit;")
            pnl.CssClass = "modalPopup"
            Dim dragPanel As Panel
            Dim grid As GridView
            Dim okBtn As Button
            Dim okCorners As RoundedCornersExtender
            Dim okShadow As DropShadowExtender
            Dim cancelBtn As Button
            Dim cancelCorners As RoundedCornersExtender
            Dim cancelShadow As DropShadowExtender
            Dim source As SqlDataSource
            Dim parser As IParserAccessor
            pnl.Width = Unit.Pixel(587)
            parser = pnl
            ' The controls are added in the order they should render, interleaved with literal
            ' HTML. Moving an AddParsedSubObject call moves that control in the output.
            parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & "            " & vbCrLf & "            "))
            dragPanel = BuildPanel3()
            parser.AddParsedSubObject(dragPanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "              <div>" & vbCrLf & "                <br/>" & vbCrLf & "                "))
            grid = BuildGridView2()
            parser.AddParsedSubObject(grid)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <p style=""text-align: center; height: 39px;"">  " & vbCrLf & "                    "))
            okBtn = BuildOkButton()
            parser.AddParsedSubObject(okBtn)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            okCorners = BuildOkButtonRoundedCornersExtender()
            parser.AddParsedSubObject(okCorners)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            okShadow = BuildOkButtonDropShadowExtender()
            parser.AddParsedSubObject(okShadow)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; &nbsp;" & vbCrLf & "                    "))
            cancelBtn = BuildCancelButton()
            parser.AddParsedSubObject(cancelBtn)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            cancelCorners = BuildCancelButtonRoundedCornersExtender()
            parser.AddParsedSubObject(cancelCorners)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            cancelShadow = BuildCancelButtonDropShadowExtender()
            parser.AddParsedSubObject(cancelShadow)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </p>" & vbCrLf & "             </div>" & vbCrLf & "                    "))
            ' The data source renders no markup, so its position only matters for ID lookup. It
            ' must sit in the same naming container as GridView2.
            source = BuildSqlDataSource2()
            parser.AddParsedSubObject(source)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Return pnl
        End Function

        ''' <summary>
        ''' Location ID search box inside Panel5.
        ''' </summary>
        Private Function BuildTxtLocLookupLocNo() As TextBox
            Dim txt As New TextBox()
            txtLocLookupLocNo = txt
            txt.ApplyStyleSheetSkin(Me)
            txt.ID = "txtLocLookupLocNo"
            txt.Width = Unit.Pixel(70)
            Return txt
        End Function

        Private Function BuildTxtLocLookupDescr() As TextBox
            Dim txt As New TextBox()
            txtLocLookupDescr = txt
            txt.ApplyStyleSheetSkin(Me)
            txt.ID = "txtLocLookupDescr"
            Return txt
        End Function

        Private Function BuildBtnLocSearch() As Button
            Dim btn As New Button()
            BtnLocSearch = btn
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "BtnLocSearch"
            btn.Height = Unit.Pixel(27)
            btn.Text = "Search"
            Return btn
        End Function

        ''' <summary>
        ''' Builds the drag handle and search strip of the location popup, with location ID and name
        ''' boxes and a search button.
        ''' </summary>
        Private Function BuildPanel5() As Panel
            Dim pnl As New Panel()
            Panel5 = pnl
            pnl.ApplyStyleSheetSkin(Me)
            pnl.ID = "Panel5"
            ' Enter inside this strip clicks the named search button. The string "btnLocSearch"
            ' differs only in case from the ID "BtnLocSearch".
            pnl.DefaultButton = "btnLocSearch"
            Dim locNoBox, descrBox As TextBox
            Dim searchButton As Button
            Dim parser As IParserAccessor
            pnl.Height = Unit.Pixel(44)
            DirectCast(pnl, IAttributeAccessor).SetAttribute("Style", "cursor: move;background-color:#DDDDDD;border:solid 1px Gray;color:Black")
            pnl.Width = Unit.Pixel(483)
            parser = pnl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div style=""width: 489px"">" & vbCrLf & "                    <p style=""height: 34px; margin-top: 8px; width: 472px;"">" & vbCrLf & "                            Loc ID&nbsp;" & vbCrLf & "                        "))
            locNoBox = BuildTxtLocLookupLocNo()
            parser.AddParsedSubObject(locNoBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            &nbsp;&nbsp;&nbsp;&nbsp;&nbsp; Name&nbsp;&nbsp;" & vbCrLf & "                             "))
            descrBox = BuildTxtLocLookupDescr()
            parser.AddParsedSubObject(descrBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                             &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & vbCrLf & "                             "))
            searchButton = BuildBtnLocSearch()
            parser.AddParsedSubObject(searchButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </p>" & vbCrLf & "                </div>" & vbCrLf & "                "))
            Return pnl
        End Function

        Private Sub ApplyLocLookupRowStyle(style As TableItemStyle)
            style.BackColor = Color.FromArgb(227, 234, 235)
        End Sub

        ''' <summary>
        ''' Row Select link for the location grid. A click sets that grid's SelectedIndex through
        ''' the built-in "Select" command.
        ''' </summary>
        Private Function BuildLocLookupSelectLink() As LinkButton
            Dim link As New LinkButton()
            link.TemplateControl = Me
            link.ApplyStyleSheetSkin(Me)
            link.ID = "LKBConfirme1"
            link.CommandName = "Select"
            Dim parser As IParserAccessor = link
            parser.AddParsedSubObject(New LiteralControl("Select"))
            Return link
        End Function

        Private Sub BuildLocLookupSelectTemplate(container As Control)
            Dim link As LinkButton
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            link = BuildLocLookupSelectLink()
            parser.AddParsedSubObject(link)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        End Sub

        Private Function BuildLocLookupSelectField() As TemplateField
            Dim field As New TemplateField()
            field.ItemTemplate = New CompiledBindableTemplateBuilder(AddressOf BuildLocLookupSelectTemplate, Nothing)
            Return field
        End Function

        ''' <summary>
        ''' Loc_ID matches the query's column name. The Descr column below binds to the query's
        ''' DESCR.
        ''' </summary>
        Private Function BuildLocLookupLocIdField() As BoundField
            Dim field As New BoundField()
            field.DataField = "Loc_ID"
            field.HeaderText = "Location ID"
            field.SortExpression = "Loc_ID"
            Return field
        End Function

        Private Function BuildLocLookupDescrField() As BoundField
            Dim field As New BoundField()
            field.DataField = "Descr"
            field.HeaderText = "Name"
            field.SortExpression = "Descr"
            Return field
        End Function

        ''' <summary>
        ''' Column order for the location grid: 0 select, 1 location ID, 2 name.
        ''' </summary>
        Private Sub BuildLocLookupColumns(columns As DataControlFieldCollection)
            Dim selectField As TemplateField = BuildLocLookupSelectField()
            columns.Add(selectField)
            Dim locIdField As BoundField = BuildLocLookupLocIdField()
            columns.Add(locIdField)
            Dim descrField As BoundField = BuildLocLookupDescrField()
            columns.Add(descrField)
        End Sub

        Private Sub ApplyLocLookupFooterStyle(style As TableItemStyle)
            style.BackColor = Color.FromArgb(28, 94, 85)
            style.Font.Bold = True
            style.ForeColor = Color.White
        End Sub

        Private Sub ApplyLocLookupPagerStyle(style As TableItemStyle)
            style.BackColor = Color.FromArgb(102, 102, 102)
            style.ForeColor = Color.White
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        Private Sub ApplyLocLookupSelectedRowStyle(style As TableItemStyle)
            style.BackColor = Color.FromArgb(197, 187, 175)
            style.Font.Bold = True
            style.ForeColor = Color.FromArgb(51, 51, 51)
        End Sub

        Private Sub ApplyLocLookupHeaderStyle(style As TableItemStyle)
            style.BackColor = Color.FromArgb(28, 94, 85)
            style.Font.Bold = True
            style.ForeColor = Color.White
        End Sub

        Private Sub ApplyLocLookupEditRowStyle(style As TableItemStyle)
            style.BackColor = Color.FromArgb(124, 111, 87)
        End Sub

        Private Sub ApplyLocLookupAlternatingRowStyle(style As TableItemStyle)
            style.BackColor = Color.White
        End Sub

        ''' <summary>
        ''' Builds the location-lookup grid shown in Panel4. It is bound to SqlDataSource3 and
        ''' styled like the item-lookup grid.
        ''' </summary>
        Private Function BuildGridView3() As GridView
            Dim grid As New GridView()
            GridView3 = grid
            grid.ApplyStyleSheetSkin(Me)
            grid.ID = "GridView3"
            grid.AllowPaging = True
            grid.AllowSorting = True
            grid.AutoGenerateColumns = False
            grid.CellPadding = 4
            grid.DataSourceID = "SqlDataSource3"
            grid.EmptyDataText = "No locations to look up"
            grid.Font.Names = New String() {"Verdana"}
            grid.Font.Size = FontUnit.Medium
            grid.ForeColor = Color.FromArgb(51, 51, 51)
            grid.GridLines = GridLines.None
            DirectCast(grid, IAttributeAccessor).SetAttribute("style", "margin: 0 auto 0 auto; text-align: center")
            ApplyLocLookupRowStyle(grid.RowStyle)
            BuildLocLookupColumns(grid.Columns)
            ApplyLocLookupFooterStyle(grid.FooterStyle)
            ApplyLocLookupPagerStyle(grid.PagerStyle)
            ApplyLocLookupSelectedRowStyle(grid.SelectedRowStyle)
            ApplyLocLookupHeaderStyle(grid.HeaderStyle)
            ApplyLocLookupEditRowStyle(grid.EditRowStyle)
            ApplyLocLookupAlternatingRowStyle(grid.AlternatingRowStyle)
            Return grid
        End Function

        ''' <summary>
        ''' OK button of the location popup. It skips validation and posts back normally, since the
        ''' extender does not name it.
        ''' </summary>
        Private Function BuildOkLocButton() As Button
            Dim btn As New Button()
            OkLocButton = btn
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "OkLocButton"
            btn.CausesValidation = False
            btn.Height = Unit.Pixel(35)
            btn.Text = "OK"
            btn.Width = Unit.Pixel(77)
            Return btn
        End Function

        Private Function BuildOkLocButtonRoundedCornersExtender() As RoundedCornersExtender
            Dim ext As New RoundedCornersExtender()
            OkLocButton_RoundedCornersExtender = ext
            ext.ApplyStyleSheetSkin(Me)
            ext.ID = "OkLocButton_RoundedCornersExtender"
            ext.Enabled = True
            ext.TargetControlID = "OkLocButton"
            Return ext
        End Function

        Private Function BuildOkLocButtonDropShadowExtender() As DropShadowExtender
            Dim ext As New DropShadowExtender()
            OkLocButton_DropShadowExtender = ext
            ext.ApplyStyleSheetSkin(Me)
            ext.ID = "OkLocButton_DropShadowExtender"
            ext.Enabled = True
            ext.TargetControlID = "OkLocButton"
            Return ext
        End Function

        ''' <summary>
        ''' Cancel button of the location popup. The extender names it in both the OK and Cancel
        ''' roles.
        ''' </summary>
        Private Function BuildCancelLocButton() As Button
            Dim btn As New Button()
            CancelLocButton = btn
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "CancelLocButton"
            btn.Height = Unit.Pixel(35)
            btn.Text = "Cancel"
            btn.Width = Unit.Pixel(77)
            Return btn
        End Function

        Private Function BuildCancelLocButtonRoundedCornersExtender() As RoundedCornersExtender
            Dim ext As New RoundedCornersExtender()
            CancelLocButton_RoundedCornersExtender = ext
            ext.ApplyStyleSheetSkin(Me)
            ext.ID = "CancelLocButton_RoundedCornersExtender"
            ext.Enabled = True
            ext.TargetControlID = "CancelLocButton"
            Return ext
        End Function

        Private Function BuildCancelLocButtonDropShadowExtender() As DropShadowExtender
            Dim ext As New DropShadowExtender()
            CancelLocButton_DropShadowExtender = ext
            ext.ApplyStyleSheetSkin(Me)
            ext.ID = "CancelLocButton_DropShadowExtender"
            ext.Enabled = True
            ext.TargetControlID = "CancelLocButton"
            Return ext
        End Function

        ''' <summary>
        ''' Location list for the lookup grid, listing every row of IM_LOC.
        ''' </summary>
        Private Function BuildSqlDataSource3() As SqlDataSource
            Dim source As New SqlDataSource()
            SqlDataSource3 = source
            source.ID = "SqlDataSource3"
            source.SelectCommand = "SELECT [Loc_ID], [DESCR] FROM [IM_LOC]"
            Return source
        End Function

        ''' <summary>
        ''' Builds the location-lookup popup in the same shape as Panel1, with Panel5, GridView3,
        ''' the OK and Cancel buttons, and SqlDataSource3.
        ''' </summary>
        Private Function BuildPanel4() As Panel
            Dim pnl As New Panel()
            Panel4 = pnl
            pnl.TemplateControl = Me
            pnl.ApplyStyleSheetSkin(Me)
            pnl.ID = "Panel4"
            pnl.CssClass = "modalPopup"
            DirectCast(pnl, IAttributeAccessor).SetAttribute("style", "display:inherit;")
            Dim dragPanel As Panel
            Dim grid As GridView
            Dim okBtn As Button
            Dim okCorners As RoundedCornersExtender
            Dim okShadow As DropShadowExtender
            Dim cancelBtn As Button
            Dim cancelCorners As RoundedCornersExtender
            Dim cancelShadow As DropShadowExtender
            Dim source As SqlDataSource
            Dim parser As IParserAccessor
            pnl.Width = Unit.Pixel(492)
            parser = pnl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            dragPanel = BuildPanel5()
            parser.AddParsedSubObject(dragPanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div style=""width: 448px;"">" & vbCrLf & "                <br />" & vbCrLf & "                    "))
            grid = BuildGridView3()
            parser.AddParsedSubObject(grid)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <p style=""text-align: center; height: 41px;"">" & vbCrLf & "                    "))
            okBtn = BuildOkLocButton()
            parser.AddParsedSubObject(okBtn)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            okCorners = BuildOkLocButtonRoundedCornersExtender()
            parser.AddParsedSubObject(okCorners)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            okShadow = BuildOkLocButtonDropShadowExtender()
            parser.AddParsedSubObject(okShadow)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; &nbsp;" & vbCrLf & "                    "))
            cancelBtn = BuildCancelLocButton()
            parser.AddParsedSubObject(cancelBtn)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            cancelCorners = BuildCancelLocButtonRoundedCornersExtender()
            parser.AddParsedSubObject(cancelCorners)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            cancelShadow = BuildCancelLocButtonDropShadowExtender()
            parser.AddParsedSubObject(cancelShadow)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            ' Here the data source is added inside the paragraph's markup. It renders nothing, so
            ' only its naming container matters for GridView3's DataSourceID lookup.
            source = BuildSqlDataSource3()
            parser.AddParsedSubObject(source)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </p>" & vbCrLf & "            </div>" & vbCrLf & "        "))
            Return pnl
        End Function

        ''' <summary>
        ''' Template callback for ContentPlaceHolder1. It adds every visible part of the page in
        ''' render order, with static HTML as LiteralControls between the controls.
        ''' </summary>
        Private Sub BuildMainContent(container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "    "))
            ' The popup extenders are added first but reference their targets and panels by ID,
            ' which is resolved later. The panels they control can therefore be added at the end.
            Dim itemPopup As ModalPopupExtender = BuildModalPopupExtender1()
            parser.AddParsedSubObject(itemPopup)
            parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & vbCrLf & "    "))
            Dim locPopup As ModalPopupExtender = BuildModalPopupExtender2()
            parser.AddParsedSubObject(locPopup)
            parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & vbCrLf & "    "))
            Dim detailsHdr As Label = BuildLblDetailsHdr()
            parser.AddParsedSubObject(detailsHdr)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />" & vbCrLf & "    <table cellpadding=""4"" cellspacing=""3"" class=""style1"" " & vbCrLf & "        style=""border-style: none;"">" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style20"">" & vbCrLf & "                Customer</td>" & vbCrLf & "            <td class=""style3"">" & vbCrLf & "                "))
            Dim nameLabel As Label = BuildLblName()
            parser.AddParsedSubObject(nameLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style21"">" & vbCrLf & "                Task name</td>" & vbCrLf & "            <td class=""style5"">" & vbCrLf & "                "))
            Dim taskNameLabel As Label = BuildLblTaskName()
            parser.AddParsedSubObject(taskNameLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style20"">" & vbCrLf & "                Model / Serial</td>" & vbCrLf & "            <td class=""style3"">" & vbCrLf & "                "))
            Dim modelLabel As Label = BuildLblModel()
            parser.AddParsedSubObject(modelLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;/" & vbCrLf & "                "))
            Dim serialLabel As Label = BuildLblSerial()
            parser.AddParsedSubObject(serialLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style21"">" & vbCrLf & "                Eqp desc</td>" & vbCrLf & "            <td class=""style5"">" & vbCrLf & "                "))
            Dim eqpDescLabel As Label = BuildLblEqpDesc()
            parser.AddParsedSubObject(eqpDescLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style20"">" & vbCrLf & "                Invoice code</td>" & vbCrLf & "            <td class=""style3"">" & vbCrLf & "                "))
            Dim invcCodeLabel As Label = BuildLblInvcCode()
            parser.AddParsedSubObject(invcCodeLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style21"">" & vbCrLf & "                Problem</td>" & vbCrLf & "            <td class=""style5"">" & vbCrLf & "                "))
            Dim problemLabel As Label = BuildLblProblem()
            parser.AddParsedSubObject(problemLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "        </tr>" & vbCrLf & "        </table>" & vbCrLf & "    <br style=""font-size: x-small"" />" & vbCrLf & "    "))
            ' The parts grid is added before its data source. Data binding looks SqlDataSource1 up
            ' by ID at bind time, so this order is allowed.
            Dim partsGrid As GridView = BuildGridView1()
            parser.AddParsedSubObject(partsGrid)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim partsSource As SqlDataSource = BuildSqlDataSource1()
            parser.AddParsedSubObject(partsSource)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf & "    "))
            Dim addNewButton As Button = BuildCmdAddNew()
            parser.AddParsedSubObject(addNewButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & "                "))
            Dim addNewCorners As RoundedCornersExtender = BuildCmdAddNewRoundedCornersExtender()
            parser.AddParsedSubObject(addNewCorners)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim addNewShadow As DropShadowExtender = BuildCmdAddNewDropShadowExtender()
            parser.AddParsedSubObject(addNewShadow)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "           " & vbCrLf & "    <table cellpadding=""4"" cellspacing=""3"" class=""style1"" style=""border-style: none;"">" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style10"">" & vbCrLf & "            "))
            ' The item popup's hidden target sits in the same table cell as the item validator.
            Dim itemLookupField As HiddenField = BuildHfForItemLookup()
            parser.AddParsedSubObject(itemLookupField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Dim itemValidator As CustomValidator = BuildCustomValidator1()
            parser.AddParsedSubObject(itemValidator)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style18"">" & vbCrLf & "                Item #</td>" & vbCrLf & "            <td class=""style17"">" & vbCrLf & "                "))
            Dim itemBox As TextBox = BuildTxtItem()
            parser.AddParsedSubObject(itemBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                &nbsp;&nbsp;" & vbCrLf & "                "))
            Dim lookupItemButton As Button = BuildBtnLookupItem()
            parser.AddParsedSubObject(lookupItemButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "             <div style=""display: none"">" & vbCrLf & "    " & vbCrLf & "    "))
            ' The device-type box is wrapped in a display:none div. It stays out of sight but is
            ' still posted for server code to read.
            Dim deviceTypeBox As TextBox = BuildTxtDeviceType()
            parser.AddParsedSubObject(deviceTypeBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "             </div>" & vbCrLf & "                "))
            Dim locLookupField As HiddenField = BuildHfForLocLookup()
            parser.AddParsedSubObject(locLookupField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style18"">" & vbCrLf & "                Description</td>" & vbCrLf & "            <td class=""style17"">" & vbCrLf & "                "))
            Dim descBox As TextBox = BuildTxtDesc()
            parser.AddParsedSubObject(descBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style5"">" & vbCrLf & "            &nbsp;"))
            Dim unitCostBox As TextBox = BuildTxtUnitCost()
            parser.AddParsedSubObject(unitCostBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                &nbsp;&nbsp;&nbsp;&nbsp;" & vbCrLf & "                </td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style11"">" & vbCrLf & "                "))
            Dim locationValidator As CustomValidator = BuildCustomValidator2()
            parser.AddParsedSubObject(locationValidator)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style12"">" & vbCrLf & "                Location</td>" & vbCrLf & "            <td class=""style13"">" & vbCrLf & "                "))
            Dim locationBox As TextBox = BuildTxtLocation()
            parser.AddParsedSubObject(locationBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;" & vbCrLf & "                "))
            Dim lookupWhseButton As Button = BuildBtnLookupWhse()
            parser.AddParsedSubObject(lookupWhseButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style15"">" & vbCrLf & "                &nbsp;</td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style11"">" & vbCrLf & "                "))
            Dim custNoLabel As Label = BuildLblCustNo()
            parser.AddParsedSubObject(custNoLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style12"">" & vbCrLf & "                Qty used</td>" & vbCrLf & "            <td class=""style13"">" & vbCrLf & "                "))
            Dim qtyUsedBox As TextBox = BuildTxtQtyUsed()
            parser.AddParsedSubObject(qtyUsedBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Dim qtyValidator As CustomValidator = BuildCustomValidator3()
            parser.AddParsedSubObject(qtyValidator)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style15"">" & vbCrLf & "                &nbsp;</td>" & vbCrLf & "        </tr>" & vbCrLf & "        <tr>" & vbCrLf & "            <td class=""style11"">" & vbCrLf & "                "))
            Dim savePartButton As Button = BuildButtonSavePart()
            parser.AddParsedSubObject(savePartButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Dim savePartCorners As RoundedCornersExtender = BuildButtonSavePartRoundedCornersExtender()
            parser.AddParsedSubObject(savePartCorners)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Dim savePartShadow As DropShadowExtender = BuildButtonSavePartDropShadowExtender()
            parser.AddParsedSubObject(savePartShadow)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </td>" & vbCrLf & "            <td class=""style12"">" & vbCrLf & "                Unit price</td>" & vbCrLf & "            <td class=""style13"">" & vbCrLf & "                "))
            Dim unitPriceBox As TextBox = BuildTxtUnitPrice()
            parser.AddParsedSubObject(unitPriceBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td class=""style15"">" & vbCrLf & "                &nbsp;</td>" & vbCrLf & "        </tr>" & vbCrLf & "        </table>" & vbCrLf & "    &nbsp;&nbsp;&nbsp;" & vbCrLf & "<br />" & vbCrLf & "                "))
            Dim detailsButton As Button = BuildButtonDetails()
            parser.AddParsedSubObject(detailsButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Dim detailsCorners As RoundedCornersExtender = BuildButtonDetailsRoundedCornersExtender()
            parser.AddParsedSubObject(detailsCorners)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim detailsShadow As DropShadowExtender = BuildButtonDetailsDropShadowExtender()
            parser.AddParsedSubObject(detailsShadow)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <br />" & vbCrLf & "    <br style=""font-size: xx-small"" />" & vbCrLf & "                "))
            Dim laborButton As Button = BuildButtonLabor()
            parser.AddParsedSubObject(laborButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Dim laborCorners As RoundedCornersExtender = BuildButtonLaborRoundedCornersExtender()
            parser.AddParsedSubObject(laborCorners)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim laborShadow As DropShadowExtender = BuildButtonLaborDropShadowExtender()
            parser.AddParsedSubObject(laborShadow)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <br />" & vbCrLf & "    <br style=""font-size: xx-small"" />" & vbCrLf & "                "))
            Dim notesButton As Button = BuildButtonNotes()
            parser.AddParsedSubObject(notesButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim notesCorners As RoundedCornersExtender = BuildButtonNotesRoundedCornersExtender()
            parser.AddParsedSubObject(notesCorners)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim notesShadow As DropShadowExtender = BuildButtonNotesDropShadowExtender()
            parser.AddParsedSubObject(notesShadow)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />" & vbCrLf & "    <br style=""font-size: xx-small"" />" & vbCrLf & "                "))
            Dim summaryButton As Button = BuildButtonSummary()
            parser.AddParsedSubObject(summaryButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim summaryCorners As RoundedCornersExtender = BuildButtonSummaryRoundedCornersExtender()
            parser.AddParsedSubObject(summaryCorners)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim summaryShadow As DropShadowExtender = BuildButtonSummaryDropShadowExtender()
            parser.AddParsedSubObject(summaryShadow)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & vbCrLf & vbCrLf & "    &nbsp;"))
            Dim backButton As Button = BuildBtnBack()
            parser.AddParsedSubObject(backButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim backCorners As RoundedCornersExtender = BuildBtnBackRoundedCornersExtender()
            parser.AddParsedSubObject(backCorners)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim backShadow As DropShadowExtender = BuildBtnBackDropShadowExtender()
            parser.AddParsedSubObject(backShadow)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "&nbsp;&nbsp;&nbsp;" & vbCrLf & "    "))
            Dim logoutButton As Button = BuildBtnLogout()
            parser.AddParsedSubObject(logoutButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim logoutCorners As RoundedCornersExtender = BuildBtnLogoutRoundedCornersExtender()
            parser.AddParsedSubObject(logoutCorners)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim logoutShadow As DropShadowExtender = BuildBtnLogoutDropShadowExtender()
            parser.AddParsedSubObject(logoutShadow)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "&nbsp;" & vbCrLf & "    <br />" & vbCrLf & "    &nbsp;<br />" & vbCrLf & "        "))
            ' The hidden iframe panel and the two popup panels come last, so their markup follows
            ' the main form in the page.
            Dim framePanel As Panel = BuildPanelA()
            parser.AddParsedSubObject(framePanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbCrLf & "        " & vbCrLf & "        "))
            Dim itemLookupPanel As Panel = BuildPanel1()
            parser.AddParsedSubObject(itemLookupPanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbCrLf & "    <br />" & vbCrLf & "                " & vbCrLf & "        "))
            Dim locLookupPanel As Panel = BuildPanel4()
            parser.AddParsedSubObject(locLookupPanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        " & vbCrLf & vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & "        " & vbCrLf & "    "))
        End Sub

        ''' <summary>
        ''' Sets up the page itself: master page, title, culture, and the two content templates that
        ''' fill the master's placeholders.
        ''' </summary>
        Private Sub BuildControlTree(target As woparts_aspx)
            ' Setting MasterPageFile here is allowed because FrameworkInitialize runs before
            ' PreInit, the last point at which the master page can be changed.
            target.MasterPageFile = "~/MasterPage.master"
            target.Title = "ServicePoint WO Parts"
            ' Culture is initialised before any content is built, so culture-dependent formatting
            ' during building and binding uses it.
            InitializeCulture()
            ' "head" must match a ContentPlaceHolder ID in MasterPage.master, otherwise ASP.NET
            ' fails when it applies the master page. The same holds for "ContentPlaceHolder1"
            ' below.
            AddContentTemplate("head", New CompiledTemplateBuilder(AddressOf BuildHeadContent))
            AddContentTemplate("ContentPlaceHolder1", New CompiledTemplateBuilder(AddressOf BuildMainContent))
            Dim parser As IParserAccessor = target
            ' Only whitespace is added directly to the page. With a master page, visible content
            ' must come through the content templates.
            parser.AddParsedSubObject(New LiteralControl("    " & vbCrLf & "    " & vbCrLf))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
        End Sub

        ''' <summary>
        ''' ASP.NET calls this once while initialising the page, before PreInit. The whole control
        ''' tree therefore exists before any page event runs.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            ' The base call runs first so the page's framework setup is done before the tree is
            ' attached to it.
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
        End Sub

    End Class
End Namespace
