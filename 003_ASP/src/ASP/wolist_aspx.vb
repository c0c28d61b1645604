' Builds the work-order list page: a header, a three-way assignment filter, a scheduled date range
' with pop-up calendars, a sortable grid fed by a SQL data source, three buttons and a checkbox,
' all placed in the master page's content placeholder. FrameworkInitialize drives construction
' through __BuildControlTree, which registers two content templates whose builder methods create
' each control, store it in the matching field inherited from WOList, and add it in render order.
' Shared fields hold the string resource and file dependency list, which the first constructor
' call fills and every later instance reuses. The filter choice reaches the server through client
' script that copies the selected radio index into HiddenFieldOpt and forces a postback.
Imports System.Drawing
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace ASP

    ''' <summary>
    ''' The control fields this class assigns are declared on WOList, so code in the base class
    ''' works with the same instances the builders below create.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class wolist_aspx
        Inherits Global.WOList

        ''' <summary>
        ''' Set only after both shared fields below are filled, so later instances skip reading the
        ''' resource and rebuilding the dependency list.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Read once and shared by all instances; FrameworkInitialize points each new page at it.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped list of the page, master page and both code files, filled once here and
        ''' registered on each instance in FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()> _
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/WOList.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' New String(3) has indexes 0 to 3, so four entries. Adding a dependency means
                ' raising this bound as well as adding the assignment.
                Dim dependencies As String() = New String(3) {}
                dependencies(0) = "~/WOList.aspx"
                dependencies(1) = "~/MasterPage.master"
                dependencies(2) = "~/MasterPage.master.vb"
                dependencies(3) = "~/WOList.aspx.vb"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is in seconds, and this line runs on every construction, not only the
            ' first.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' False means handlers such as Page_Load are not bound by their names; only handlers wired
        ''' explicitly, for example with Handles clauses, run.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Content for the "head" placeholder. No child controls are added; instead
        ''' __RenderContent1 is installed as the render delegate, so the script text is written
        ''' straight to the output at render time.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Sub __BuildControlContent1(ByVal __ctrl As Control)
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderContent1))
        End Sub

        ''' <summary>
        ''' Writes the GetSelectedItem script. The ClientID values of RadioButtonList1 and
        ''' HiddenFieldOpt are inserted at render time because the master page's naming container
        ''' prefixes server IDs, so the bare IDs would not match any element and getElementById
        ''' would return null.
        ''' </summary>
        Private Sub __RenderContent1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & "   " & vbCrLf & "   <script type=""text/javascript"">" & vbCrLf & vbCrLf & "    function GetSelectedItem() {" & vbCrLf & "        var RB1 = document.getElementById(""")
            __w.Write(RadioButtonList1.ClientID)
            ' The loop walks the radio inputs in DOM order, which is item order. Radio inputs in
            ' one list share a name, so at most one is checked and at most one postback starts.
            __w.Write(""");" & vbCrLf & "        var radio = RB1.getElementsByTagName(""input"");" & vbCrLf & "        var label = RB1.getElementsByTagName(""label"");" & vbCrLf & "        for (var i = 0; i < radio.length; i++) {" & vbCrLf & "            if (radio[i].checked) {" & vbCrLf & "                document.getElementById('")
            __w.Write(HiddenFieldOpt.ClientID)
            ' i + '' stores the index as a string; choosing the second item, for example, puts "1"
            ' in the hidden field. __doPostBack with empty target and argument submits the whole
            ' form, carrying that value to the server.
            __w.Write("').value = i + '';" & vbCrLf & "                __doPostBack('', '');" & vbCrLf & "            }" & vbCrLf & "        }" & vbCrLf & "        return false;" & vbCrLf & "    }" & vbCrLf & vbCrLf & "   </script>     " & vbCrLf & "        " & vbCrLf)
        End Sub

        ''' <summary>
        ''' Color.FromArgb with three arguments sets alpha to 255, so (0, 0, 153) is an opaque dark
        ''' blue.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControllblSummaryHdr() As Label
            Dim ctrl As New Label()
            lblSummaryHdr = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblSummaryHdr"
            Dim fontNames As String() = New String(0) {}
            fontNames(0) = "Verdana"
            ctrl.Font.Names = fontNames
            ctrl.Font.Size = FontUnit.XLarge
            ctrl.Text = "ServicePoint Work Orders"
            ctrl.Font.Bold = True
            ctrl.ForeColor = Color.FromArgb(0, 0, 153)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control3() As ListItem
            Dim item As New ListItem()
            item.Text = "Assigned to me    " & vbCrLf & "        "
            Return item
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control4() As ListItem
            Dim item As New ListItem()
            item.Text = "Unassigned    " & vbCrLf & "        "
            Return item
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control5() As ListItem
            Dim item As New ListItem()
            item.Text = "Assigned to others"
            Return item
        End Function

        ''' <summary>
        ''' Adds the filter items in the order the script numbers them: 0 assigned to me, 1
        ''' unassigned, 2 assigned to others. Reordering here changes what each stored index means
        ''' on the server.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control2(ByVal __ctrl As ListItemCollection)
            Dim item1 As ListItem = __BuildControl__control3()
            __ctrl.Add(item1)
            Dim item2 As ListItem = __BuildControl__control4()
            __ctrl.Add(item2)
            Dim item3 As ListItem = __BuildControl__control5()
            __ctrl.Add(item3)
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControlRadioButtonList1() As RadioButtonList
            Dim ctrl As New RadioButtonList()
            RadioButtonList1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RadioButtonList1"
            ' SetAttribute writes onchange as a raw HTML attribute on the list's outer element;
            ' change events from the inner radio inputs bubble up to it, which runs
            ' GetSelectedItem.
            CType(ctrl, IAttributeAccessor).SetAttribute("onchange", "return GetSelectedItem();")
            ctrl.Font.Size = FontUnit.Large
            ctrl.RepeatDirection = RepeatDirection.Horizontal
            ctrl.Width = New Unit(582.0R, UnitType.Pixel)
            ' Auto left and right margins center the list, which works because its width is fixed
            ' at 582 pixels.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin: 0 auto 0 auto; text-align: center")
            ctrl.Font.Bold = False
            ctrl.Font.Italic = False
            ctrl.Height = New Unit(33.0R, UnitType.Pixel)
            Dim fontNames As String() = New String(0) {}
            fontNames(0) = "Verdana"
            ctrl.Font.Names = fontNames
            ' If the list is later data bound, the three static items stay and bound items are
            ' appended after them.
            ctrl.AppendDataBoundItems = True
            __BuildControl__control2(ctrl.Items)
            Return ctrl
        End Function

        ''' <summary>
        ''' Carries the chosen filter index from the client script to the server; it renders as a
        ''' hidden input, so its value travels with the postback the script starts.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlHiddenFieldOpt() As HiddenField
            Dim ctrl As New HiddenField()
            HiddenFieldOpt = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "HiddenFieldOpt"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControltxtSelectedOpt() As TextBox
            Dim ctrl As New TextBox()
            txtSelectedOpt = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtSelectedOpt"
            CType(ctrl, IAttributeAccessor).SetAttribute("ClientIDMode", "Static")
            ' White text and a white border with no border style make this 16-pixel box blend into
            ' a white background.
            ctrl.ForeColor = Color.White
            ctrl.Height = New Unit(22.0R, UnitType.Pixel)
            ctrl.Width = New Unit(16.0R, UnitType.Pixel)
            ctrl.BorderColor = Color.White
            ctrl.BorderStyle = BorderStyle.None
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlLabel1() As Label
            Dim ctrl As New Label()
            Label1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Label1"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: large")
            ctrl.Text = "Scheduled date range"
            ctrl.Height = New Unit(28.0R, UnitType.Pixel)
            Dim fontNames As String() = New String(0) {}
            fontNames(0) = "Verdana"
            ctrl.Font.Names = fontNames
            Return ctrl
        End Function

        ''' <summary>
        ''' Start of the scheduled range. AutoPostBack submits the page once the text changes and
        ''' the box loses focus.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControltxtTimeSpan_Start() As TextBox
            Dim ctrl As New TextBox()
            txtTimeSpan_Start = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtTimeSpan_Start"
            ctrl.Width = New Unit(80.0R, UnitType.Pixel)
            ctrl.AutoPostBack = True
            Return ctrl
        End Function

        ''' <summary>
        ''' Pop-up calendar attached by TargetControlID, which must equal the start box's ID string;
        ''' renaming either one means renaming the other.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControltxtTimeSpan_Start_CalendarExtender() As AjaxControlToolkit.CalendarExtender
            Dim ctrl As New AjaxControlToolkit.CalendarExtender()
            txtTimeSpan_Start_CalendarExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtTimeSpan_Start_CalendarExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "txtTimeSpan_Start"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlLabel2() As Label
            Dim ctrl As New Label()
            Label2 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Label2"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: large")
            ctrl.Text = "to"
            ctrl.Height = New Unit(28.0R, UnitType.Pixel)
            Dim fontNames As String() = New String(0) {}
            fontNames(0) = "Verdana"
            ctrl.Font.Names = fontNames
            Return ctrl
        End Function

        ''' <summary>
        ''' End of the scheduled range; posts back on change in the same way as the start box.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControltxtTimeSpan_End() As TextBox
            Dim ctrl As New TextBox()
            txtTimeSpan_End = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtTimeSpan_End"
            ctrl.Width = New Unit(80.0R, UnitType.Pixel)
            ctrl.AutoPostBack = True
            Return ctrl
        End Function

        ''' <summary>
        ''' Attached to the end box by its ID string, with the same renaming rule as the start
        ''' calendar.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControltxtTimeSpan_End_CalendarExtender() As AjaxControlToolkit.CalendarExtender
            Dim ctrl As New AjaxControlToolkit.CalendarExtender()
            txtTimeSpan_End_CalendarExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtTimeSpan_End_CalendarExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "txtTimeSpan_End"
            Return ctrl
        End Function

        ''' <summary>
        ''' Grid row style: light grey (238, 238, 238), hex EEEEEE, with black text. Alternate rows
        ''' take Gainsboro from __BuildControl__control23 instead.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control6(ByVal __ctrl As TableItemStyle)
            __ctrl.BackColor = Color.FromArgb(238, 238, 238)
            __ctrl.ForeColor = Color.Black
        End Sub

        ''' <summary>
        ''' Applied to the Details button's ControlStyle, so the button text is large and not bold
        ''' while the grid's own font stays small.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control9(ByVal __ctrl As Style)
            __ctrl.Font.Bold = False
            __ctrl.Font.Size = FontUnit.Large
        End Sub

        ''' <summary>
        ''' Details column. A ButtonField raises the grid's RowCommand with CommandName "WODetail"
        ''' and the clicked row's index as CommandArgument, so a handler can look up that row's key
        ''' in DataKeys.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control8() As ButtonField
            Dim field As New ButtonField()
            field.ButtonType = ButtonType.Button
            field.CommandName = "WODetail"
            field.Text = "Details"
            __BuildControl__control9(field.ControlStyle)
            Return field
        End Function

        ''' <summary>
        ''' This and the following columns use their DataField as SortExpression, so a header click
        ''' sorts the data source by that column name.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control10() As BoundField
            Dim field As New BoundField()
            field.DataField = "Work_Order_No"
            field.HeaderText = "WO #"
            field.ReadOnly = True
            field.SortExpression = "Work_Order_No"
            Return field
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control11() As BoundField
            Dim field As New BoundField()
            field.DataField = "Customer"
            field.HeaderText = "Customer"
            field.SortExpression = "Customer"
            field.Visible = False
            Return field
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control12() As BoundField
            Dim field As New BoundField()
            field.DataField = "SVC_SITE_NAME"
            field.HeaderText = "Site Name"
            field.SortExpression = "SVC_SITE_NAME"
            Return field
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control13() As BoundField
            Dim field As New BoundField()
            field.DataField = "SVC_ADDR_1"
            field.HeaderText = "Address"
            field.SortExpression = "SVC_ADDR_1"
            Return field
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control14() As BoundField
            Dim field As New BoundField()
            field.DataField = "SVC_CITY"
            field.HeaderText = "City"
            field.SortExpression = "SVC_CITY"
            Return field
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control15() As BoundField
            Dim field As New BoundField()
            field.DataField = "Status"
            field.HeaderText = "Status"
            field.SortExpression = "Status"
            Return field
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control16() As BoundField
            Dim field As New BoundField()
            field.DataField = "TECH_ID"
            field.HeaderText = "Tech"
            field.SortExpression = "TECH_ID"
            Return field
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control17() As BoundField
            ' {0:MM/dd/yy} renders two-digit month, day and year separated by slashes, with no
            ' time part; HtmlEncode False writes the formatted text as is.
            Dim field As New BoundField()
            field.DataField = "DATE_FOR_SCHED"
            field.HeaderText = "Date"
            field.SortExpression = "DATE_FOR_SCHED"
            field.DataFormatString = "{0:MM/dd/yy}"
            field.HtmlEncode = False
            Return field
        End Function

        ''' <summary>
        ''' For a DateTime value, hh is the 12-hour clock and no AM/PM is shown, so 14:30 and 02:30
        ''' both render as "02:30".
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control18() As BoundField
            Dim field As New BoundField()
            field.DataField = "TIME_FOR_SCHED"
            field.HeaderText = "Time"
            field.SortExpression = "TIME_FOR_SCHED"
            field.DataFormatString = "{0:hh:mm}"
            field.HtmlEncode = False
            Return field
        End Function

        ''' <summary>
        ''' Adds the ten columns in display order, which is also their cell index: Details 0, WO #
        ''' 1, Customer 2 (hidden), Site Name 3, Address 4, City 5, Status 6, Tech 7, Date 8, Time
        ''' 9. Inserting a column shifts every later index, so code that reads a cell by position
        ''' has to change with it.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control7(ByVal __ctrl As DataControlFieldCollection)
            Dim detailsField As ButtonField = __BuildControl__control8()
            __ctrl.Add(detailsField)
            Dim woField As BoundField = __BuildControl__control10()
            __ctrl.Add(woField)
            Dim customerField As BoundField = __BuildControl__control11()
            __ctrl.Add(customerField)
            Dim siteField As BoundField = __BuildControl__control12()
            __ctrl.Add(siteField)
            Dim addressField As BoundField = __BuildControl__control13()
            __ctrl.Add(addressField)
            Dim cityField As BoundField = __BuildControl__control14()
            __ctrl.Add(cityField)
            Dim statusField As BoundField = __BuildControl__control15()
            __ctrl.Add(statusField)
            Dim techField As BoundField = __BuildControl__control16()
            __ctrl.Add(techField)
            Dim dateField As BoundField = __BuildControl__control17()
            __ctrl.Add(dateField)
            Dim timeField As BoundField = __BuildControl__control18()
            __ctrl.Add(timeField)
        End Sub

        ''' <summary>
        ''' Footer style, a mid grey (204, 204, 204) with black text.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control19(ByVal __ctrl As TableItemStyle)
            __ctrl.BackColor = Color.FromArgb(204, 204, 204)
            __ctrl.ForeColor = Color.Black
        End Sub

        ''' <summary>
        ''' Pager style, darker grey (153, 153, 153) and centered; a pager appears only when paging
        ''' is on, and this grid does not set AllowPaging.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control20(ByVal __ctrl As TableItemStyle)
            __ctrl.BackColor = Color.FromArgb(153, 153, 153)
            __ctrl.ForeColor = Color.Black
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        ''' <summary>
        ''' Selected row: blue background with bold white text.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control21(ByVal __ctrl As TableItemStyle)
            __ctrl.BackColor = Color.FromArgb(0, 153, 204)
            __ctrl.Font.Bold = True
            __ctrl.ForeColor = Color.White
        End Sub

        ''' <summary>
        ''' Header row: dark navy (0, 0, 132) with bold white text.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control22(ByVal __ctrl As TableItemStyle)
            __ctrl.BackColor = Color.FromArgb(0, 0, 132)
            __ctrl.Font.Bold = True
            __ctrl.ForeColor = Color.White
        End Sub

        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control23(ByVal __ctrl As TableItemStyle)
            __ctrl.BackColor = Color.Gainsboro
        End Sub

        ''' <summary>
        ''' Grid of work orders. DataSourceID ties it to SqlDataSource1 by ID string, so the grid
        ''' binds itself and sorts through that control. With AutoGenerateColumns False, only the
        ''' ten columns added below appear.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlGridView1() As GridView
            Dim ctrl As New GridView()
            GridView1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "GridView1"
            ctrl.AllowSorting = True
            ctrl.AutoGenerateColumns = False
            ctrl.BackColor = Color.White
            ctrl.BorderColor = Color.FromArgb(153, 153, 153)
            ctrl.BorderStyle = BorderStyle.None
            ctrl.BorderWidth = New Unit(1.0R, UnitType.Pixel)
            ctrl.CellPadding = 6
            Dim keyNames As String() = New String(0) {}
            ' Each row's value of this field is kept in DataKeys, so a row command can find its
            ' work order by row index without reading a cell.
            keyNames(0) = "WORK_ORDER_NO"
            ctrl.DataKeyNames = keyNames
            ctrl.DataSourceID = "SqlDataSource1"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin: 0 auto 0 auto; text-align: center")
            ctrl.GridLines = GridLines.Vertical
            Dim fontNames As String() = New String(0) {}
            fontNames(0) = "Verdana"
            ctrl.Font.Names = fontNames
            ctrl.Font.Size = FontUnit.Small
            ' Each helper fills a different style object of the grid, so the order of these calls
            ' does not change the result.
            __BuildControl__control6(ctrl.RowStyle)
            __BuildControl__control7(ctrl.Columns)
            __BuildControl__control19(ctrl.FooterStyle)
            __BuildControl__control20(ctrl.PagerStyle)
            __BuildControl__control21(ctrl.SelectedRowStyle)
            __BuildControl__control22(ctrl.HeaderStyle)
            __BuildControl__control23(ctrl.AlternatingRowStyle)
            Return ctrl
        End Function

        ''' <summary>
        ''' Data source the grid reads through; the grid finds it by the ID set here, so this ID and
        ''' the grid's DataSourceID must stay equal.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlSqlDataSource1() As SqlDataSource
            Dim ctrl As New SqlDataSource()
            SqlDataSource1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "SqlDataSource1"
            ctrl.SelectCommand = ""
            Return ctrl
        End Function

        ''' <summary>
        ''' Refresh button; both extenders below find it through the ID string "btnRefresh".
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlbtnRefresh() As Button
            Dim ctrl As New Button()
            btnRefresh = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnRefresh"
            ctrl.Height = New Unit(40.0R, UnitType.Pixel)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 0px")
            ctrl.Text = "Refresh"
            ctrl.Width = New Unit(140.0R, UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' Rounded corners for the refresh button, attached by TargetControlID; renaming the button
        ''' means updating this and the drop-shadow extender.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlbtnRefresh_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
            Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
            btnRefresh_RoundedCornersExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnRefresh_RoundedCornersExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "btnRefresh"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlbtnRefresh_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
            Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
            btnRefresh_DropShadowExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnRefresh_DropShadowExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "btnRefresh"
            Return ctrl
        End Function

        ''' <summary>
        ''' Add button; its two extenders find it through the ID string "btnAddNewWO".
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlbtnAddNewWO() As Button
            Dim ctrl As New Button()
            btnAddNewWO = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnAddNewWO"
            ctrl.Height = New Unit(40.0R, UnitType.Pixel)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 0px")
            ctrl.Text = "Add New WO"
            ctrl.Width = New Unit(140.0R, UnitType.Pixel)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlbtnAddNewWO_RoundedCornersExtender() As AjaxControlToolkit.RoundedCornersExtender
            Dim ctrl As New AjaxControlToolkit.RoundedCornersExtender()
            btnAddNewWO_RoundedCornersExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnAddNewWO_RoundedCornersExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "btnAddNewWO"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlbtnAddNewWO_DropShadowExtender() As AjaxControlToolkit.DropShadowExtender
            Dim ctrl As New AjaxControlToolkit.DropShadowExtender()
            btnAddNewWO_DropShadowExtender = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnAddNewWO_DropShadowExtender"
            ctrl.Enabled = True
            ctrl.TargetControlID = "btnAddNewWO"
            Return ctrl
        End Function

        ''' <summary>
        ''' Logout button; its two extenders find it through the ID string "btnLogout".
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlbtnLogout() As Button
            Dim ctrl As New Button()
            btnLogout = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnLogout"
            ctrl.Height = New Unit(40.0R, UnitType.Pixel)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 0px")
            ctrl.Text = "Log out"
            ctrl.Width = New Unit(140.0R, UnitType.Pixel)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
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

        <DebuggerNonUserCode()> _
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
        ''' CausesValidation True runs the page's validators on the postback this checkbox starts,
        ''' and AutoPostBack submits on every toggle.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlchkInclComplete() As CheckBox
            Dim ctrl As New CheckBox()
            chkInclComplete = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "chkInclComplete"
            ctrl.CausesValidation = True
            ctrl.AutoPostBack = True
            ctrl.Font.Bold = False
            Dim fontNames As String() = New String(0) {}
            fontNames(0) = "Verdana"
            ctrl.Font.Names = fontNames
            ctrl.Text = "  Include completed work orders"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Sub __BuildControlContent2(ByVal __ctrl As Control)
            ' Children render in the order they are added. The literals carry the whitespace,
            ' &nbsp; and <br /> between controls, so moving a control also means moving the
            ' literal around it.
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim hdrLabel As Label = __BuildControllblSummaryHdr()
            parser.AddParsedSubObject(hdrLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />" & vbCrLf & "    "))
            Dim optionList As RadioButtonList = __BuildControlRadioButtonList1()
            parser.AddParsedSubObject(optionList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf & "    " & vbCrLf & "    "))
            Dim optHidden As HiddenField = __BuildControlHiddenFieldOpt()
            parser.AddParsedSubObject(optHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf & "    " & vbCrLf & "    "))
            Dim optText As TextBox = __BuildControltxtSelectedOpt()
            parser.AddParsedSubObject(optText)
            parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & "    " & vbCrLf & "    " & vbCrLf & "    "))
            Dim rangeLabel As Label = __BuildControlLabel1()
            parser.AddParsedSubObject(rangeLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    &nbsp;&nbsp;"))
            Dim startText As TextBox = __BuildControltxtTimeSpan_Start()
            parser.AddParsedSubObject(startText)
            parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & "    "))
            Dim startCalendar As AjaxControlToolkit.CalendarExtender = __BuildControltxtTimeSpan_Start_CalendarExtender()
            parser.AddParsedSubObject(startCalendar)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf & "&nbsp;&nbsp;"))
            Dim toLabel As Label = __BuildControlLabel2()
            parser.AddParsedSubObject(toLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    &nbsp;  " & vbCrLf & "    "))
            Dim endText As TextBox = __BuildControltxtTimeSpan_End()
            parser.AddParsedSubObject(endText)
            parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & "    "))
            Dim endCalendar As AjaxControlToolkit.CalendarExtender = __BuildControltxtTimeSpan_End_CalendarExtender()
            parser.AddParsedSubObject(endCalendar)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf & "    <br />" & vbCrLf & "    " & vbCrLf & "    " & vbCrLf & "    "))
            Dim grid As GridView = __BuildControlGridView1()
            parser.AddParsedSubObject(grid)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf & "    " & vbCrLf & "    "))
            ' The data source is added after the grid, which works because the grid resolves
            ' DataSourceID when it binds, after the whole tree exists.
            Dim dataSource As SqlDataSource = __BuildControlSqlDataSource1()
            parser.AddParsedSubObject(dataSource)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & "    &nbsp;&nbsp;" & vbCrLf & "    &nbsp;&nbsp;&nbsp;" & vbCrLf & "    "))
            Dim refreshButton As Button = __BuildControlbtnRefresh()
            parser.AddParsedSubObject(refreshButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim refreshCorners As AjaxControlToolkit.RoundedCornersExtender = __BuildControlbtnRefresh_RoundedCornersExtender()
            parser.AddParsedSubObject(refreshCorners)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim refreshShadow As AjaxControlToolkit.DropShadowExtender = __BuildControlbtnRefresh_DropShadowExtender()
            parser.AddParsedSubObject(refreshShadow)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "&nbsp;&nbsp;&nbsp;"))
            Dim addButton As Button = __BuildControlbtnAddNewWO()
            parser.AddParsedSubObject(addButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim addCorners As AjaxControlToolkit.RoundedCornersExtender = __BuildControlbtnAddNewWO_RoundedCornersExtender()
            parser.AddParsedSubObject(addCorners)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim addShadow As AjaxControlToolkit.DropShadowExtender = __BuildControlbtnAddNewWO_DropShadowExtender()
            parser.AddParsedSubObject(addShadow)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "&nbsp;&nbsp;&nbsp;" & vbCrLf & "    "))
            Dim logoutButton As Button = __BuildControlbtnLogout()
            parser.AddParsedSubObject(logoutButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim logoutCorners As AjaxControlToolkit.RoundedCornersExtender = __BuildControlbtnLogout_RoundedCornersExtender()
            parser.AddParsedSubObject(logoutCorners)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim logoutShadow As AjaxControlToolkit.DropShadowExtender = __BuildControlbtnLogout_DropShadowExtender()
            parser.AddParsedSubObject(logoutShadow)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & "    <br />" & vbCrLf & "    "))
            Dim completeCheck As CheckBox = __BuildControlchkInclComplete()
            parser.AddParsedSubObject(completeCheck)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    &nbsp;<br />" & vbCrLf & "&nbsp;" & vbCrLf))
        End Sub

        ''' <summary>
        ''' MasterPageFile is assigned here, during framework initialization, before PreInit ends,
        ''' which is the last point where a page may still set it. "head" and "ContentPlaceHolder1"
        ''' must equal ContentPlaceHolder IDs in the master page, or the content cannot be placed.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As wolist_aspx)
            __ctrl.MasterPageFile = "~/MasterPage.master"
            __ctrl.Title = "ServicePoint Work Orders"
            ' Runs before the content templates are registered, so any culture it sets is in place
            ' before those templates build their controls.
            InitializeCulture()
            AddContentTemplate("head", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent1)))
            AddContentTemplate("ContentPlaceHolder1", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent2)))
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            " & vbCrLf))
        End Sub

        ''' <summary>
        ''' The framework calls this early in the page life cycle. The sequence is base setup,
        ''' pointing the page at the shared string resource the constructor filled, building the
        ''' control tree, then registering the shared dependency list.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
        End Sub

        ''' <summary>
        ''' Returns a fixed value that identifies this page's control hierarchy to the framework,
        ''' which uses it when checking posted view state.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            Return -564596264
        End Function

        ''' <summary>
        ''' Only delegates to the base Page handler, which runs the whole page life cycle for the
        ''' request.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
