Namespace ASP
Partial Public Class emr_ipinvestigation_aspx
    Inherits Global.EMR_IPInvestigation

    ''' <summary>
    ''' Builds the label shown in the Rate column. Its only child is the literal from
    ''' __BuildControl__control113, so whatever that literal binds to is the label's whole visible
    ''' content.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control112() As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl
        ctrl = New System.Web.UI.HtmlControls.HtmlGenericControl("label")
        ctrl.TemplateControl = Me

        ctrl.ID = "lblRate"
        ctrl.Attributes("class") = "lblRateView"
        Dim __ctrl As System.Web.UI.DataBoundLiteralControl

        ' The literal is added through IParserAccessor, the same path ASP.NET uses for markup
        ' children, so it renders inside the label element.
        __ctrl = Me.__BuildControl__control113

        Dim __parser As System.Web.UI.IParserAccessor = CType(ctrl, System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(__ctrl)

        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the editable Rate box. Its text is filled in only later, when data binding runs, by
    ''' __DataBinding__control114.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control114() As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputText
        ctrl = New System.Web.UI.HtmlControls.HtmlInputText
        ctrl.TemplateControl = Me

        ctrl.Attributes("type") = "text"
        ctrl.Attributes("class") = "txtRateEdit"
        ctrl.ID = "txtRate"
        ctrl.Attributes("autocomplete") = "off"
        ' Right-aligned text matches the right-aligned Rate header set in
        ' __BuildControl__control110, so digits line up under the header.
        ctrl.Attributes("style") = "width: 70px; text-align: right;"
        ctrl.Attributes("onkeypress") = "return numOnly(event);"

        ' The handler is attached here but runs only when DataBind reaches this control, so at
        ' construction Value is still empty.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control114
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills the Rate box for one row. BindingContainer must implement IDataItemContainer, so this
    ''' control only works inside a data-bound template row; otherwise the CType fails with
    ''' InvalidCastException.
    ''' </summary>
    Public Sub __DataBinding__control114(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputText
        ctrl = CType(sender, System.Web.UI.HtmlControls.HtmlInputText)
        Dim Container As System.Web.UI.IDataItemContainer
        Container = CType(ctrl.BindingContainer, System.Web.UI.IDataItemContainer)
        ' Rounds Rate to the number of decimals held in hdnDecimalVal. The last argument turns
        ' digit grouping off, so Rate 1234.5 with "2" gives "1234.50", not "1,234.50". A
        ' non-numeric hdnDecimalVal makes CInt throw.
        ctrl.Value = System.Convert.ToString(Microsoft.VisualBasic.Strings.FormatNumber(Container.DataItem("Rate"), CInt(hdnDecimalVal.Value), , , False), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control115() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl.TemplateControl = Me

        ctrl.Attributes("type") = "hidden"
        ctrl.ID = "hdnActualRate"

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control115
        Return ctrl
    End Function

    ''' <summary>
    ''' Stores the raw Rate next to the formatted box, so the unrounded value survives even when the
    ''' visible text was cut to fewer decimals.
    ''' </summary>
    Public Sub __DataBinding__control115(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim Container As System.Web.UI.IDataItemContainer
        Container = CType(ctrl.BindingContainer, System.Web.UI.IDataItemContainer)
        ' No FormatNumber here: Rate 1234.5 stays "1234.5" in current-culture form. A DBNull Rate
        ' becomes an empty string through Convert.ToString.
        ctrl.Value = System.Convert.ToString(Container.DataItem("Rate"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Fills one Rate cell per data row; the data control calls this with the row's container. The
    ''' order of AddParsedSubObject calls is the render order: label, then text box, then hidden
    ''' field.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control111(ByVal __ctrl As System.Web.UI.Control)

        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

        ' Whitespace literals keep the markup's line breaks and indentation between controls, so
        ' the rendered HTML matches the page source.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))

        Dim __ctrl1 As System.Web.UI.Control

        __ctrl1 = Me.__BuildControl__control112

        __parser.AddParsedSubObject(__ctrl1)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))

        Dim __ctrl2 As System.Web.UI.Control

        __ctrl2 = Me.__BuildControl__control114

        __parser.AddParsedSubObject(__ctrl2)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

        Dim __ctrl3 As System.Web.UI.Control

        __ctrl3 = Me.__BuildControl__control115

        __parser.AddParsedSubObject(__ctrl3)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))

    End Sub

    ''' <summary>
    ''' Defines the Rate column. Each row's cell is produced from __BuildControl__control111 through
    ''' the item template.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control110() As System.Web.UI.WebControls.TemplateField
        Dim ctrl As System.Web.UI.WebControls.TemplateField
        ctrl = New System.Web.UI.WebControls.TemplateField
        ' The bindable builder gets Nothing as its value extractor, so no two-way values are
        ' pulled back out of this template automatically. Posted values must be read from the
        ' controls by ID.
        ctrl.ItemTemplate = New System.Web.UI.CompiledBindableTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control111), Nothing)
        ctrl.HeaderText = "Rate"
        ctrl.ItemStyle.Width = New System.Web.UI.WebControls.Unit(30, System.Web.UI.WebControls.UnitType.Pixel)
        ctrl.HeaderStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Right
        ' The same class is set on item and header cells, so one stylesheet rule styles the whole
        ' Rate column at once.
        ctrl.ItemStyle.CssClass = "EMRInvgstRateHide"
        ctrl.HeaderStyle.CssClass = "EMRInvgstRateHide"
        Return ctrl
    End Function

    ''' <summary>
    ''' Header content for the Change to future column. The markup is a slice of the page's string
    ''' resource, given by offset and length rather than literal text.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control117(ByVal __ctrl As System.Web.UI.Control)

        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7171, 398, True))

    End Sub

    ''' <summary>
    ''' Builds the per-row button that raises the ChangetoFuture command. Which item it acts on
    ''' comes from CommandArgument, set at binding time.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control119() As System.Web.UI.WebControls.ImageButton
        Dim ctrl As System.Web.UI.WebControls.ImageButton
        ctrl = New System.Web.UI.WebControls.ImageButton
        ctrl.TemplateControl = Me

        ' The skin is applied before the explicit properties below, so ID, CssClass, ToolTip and
        ' ImageUrl set here override any values from the theme.
        ctrl.ApplyStyleSheetSkin(Me.Page)
        ctrl.ID = "btnfuturereq"
        ctrl.CssClass = "NewButton"
        ctrl.Attributes("Style") = "cursor: pointer; border: 0px;" & _
        vbCrLf & "                                                    padding: 0px;"
        ctrl.ToolTip = "Change to future"
        ' Clicking bubbles this CommandName up to the containing data control's command event. The
        ' handler tells this action apart from RemoveItem, PATHREQUEST and RADCHECKLIST by this
        ' name.
        ctrl.CommandName = "ChangetoFuture"
        ctrl.ImageUrl = "../Img/Letters.png"

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control119
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies the row's PdCode into CommandArgument, so the command handler learns which item was
    ''' clicked without reading the row itself.
    ''' </summary>
    Public Sub __DataBinding__control119(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ctrl As System.Web.UI.WebControls.ImageButton
        ctrl = CType(sender, System.Web.UI.WebControls.ImageButton)
        Dim Container As System.Web.UI.IDataItemContainer
        Container = CType(ctrl.BindingContainer, System.Web.UI.IDataItemContainer)
        ctrl.CommandArgument = System.Convert.ToString(Container.DataItem("PdCode"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the per-row future-date box. The datepick class is the only link to any date picker,
    ''' and its value arrives through __DataBinding__control120.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control120() As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputText
        ctrl = New System.Web.UI.HtmlControls.HtmlInputText
        ctrl.TemplateControl = Me

        ctrl.Attributes("type") = "text"
        ctrl.ID = "txtfuturedate"
        ctrl.Attributes("class") = "datepick"
        ctrl.Attributes("autocomplete") = "off"
        ctrl.Attributes("style") = "width: 71px; text-align: center;"
        ctrl.Attributes("onkeypress") = "return numOnly(event);"

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control120
        Return ctrl
    End Function

    Public Sub __DataBinding__control120(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputText
        ctrl = CType(sender, System.Web.UI.HtmlControls.HtmlInputText)
        Dim Container As System.Web.UI.IDataItemContainer
        Container = CType(ctrl.BindingContainer, System.Web.UI.IDataItemContainer)
        ' FUTUREDATE is converted as-is with no date format. A DBNull value gives an empty string,
        ' so rows without a future date show a blank box.
        ctrl.Value = System.Convert.ToString(Container.DataItem("FUTUREDATE"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Fills one Change to future cell with the button followed by the date box, in that render
    ''' order.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control118(ByVal __ctrl As System.Web.UI.Control)

        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))

        Dim __ctrl1 As System.Web.UI.Control

        __ctrl1 = Me.__BuildControl__control119

        __parser.AddParsedSubObject(__ctrl1)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))

        Dim __ctrl2 As System.Web.UI.Control

        __ctrl2 = Me.__BuildControl__control120

        __parser.AddParsedSubObject(__ctrl2)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))

    End Sub

    ''' <summary>
    ''' Defines the Change to future column from a static header template and a per-row bindable
    ''' item template.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control116() As System.Web.UI.WebControls.TemplateField
        Dim ctrl As System.Web.UI.WebControls.TemplateField
        ctrl = New System.Web.UI.WebControls.TemplateField
        ' A plain CompiledTemplateBuilder is used because the header has no data item. Because
        ' HeaderTemplate is set, the header cell shows that markup instead of HeaderText.
        ctrl.HeaderTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control117))
        ctrl.ItemTemplate = New System.Web.UI.CompiledBindableTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control118), Nothing)
        ctrl.HeaderText = "Change to future"
        ' This column takes 20% and Remarks takes 80% of the item width, so the two percentage
        ' columns together claim the full width.
        ctrl.ItemStyle.Width = New System.Web.UI.WebControls.Unit(20, System.Web.UI.WebControls.UnitType.Percentage)
        ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center
        ctrl.HeaderStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the single text node placed inside the Remarks textarea.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control124() As System.Web.UI.DataBoundLiteralControl
        Dim ctrl As System.Web.UI.DataBoundLiteralControl
        ' The arguments give one static slot and one data-bound slot. SetDataBoundString(0, ...)
        ' fills that single data-bound slot.
        ctrl = New System.Web.UI.DataBoundLiteralControl(1, 1)

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control124
        Return ctrl
    End Function

    Public Sub __DataBind__control124(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ctrl As System.Web.UI.DataBoundLiteralControl
        ctrl = CType(sender, System.Web.UI.DataBoundLiteralControl)
        Dim Container As System.Web.UI.IDataItemContainer
        Container = CType(ctrl.BindingContainer, System.Web.UI.IDataItemContainer)
        ' HtmlEncode is needed because the text becomes raw textarea content. Remarks "a<b" is
        ' emitted as "a&lt;b", so a stray tag in the data cannot close the textarea or inject
        ' markup.
        ctrl.SetDataBoundString(0, System.Web.HttpUtility.HtmlEncode(System.Convert.ToString(Container.DataItem("Remarks"), System.Globalization.CultureInfo.CurrentCulture)))
    End Sub

    ''' <summary>
    ''' Builds the Remarks textarea. Unlike the input boxes, its starting text is a child literal
    ''' rather than a Value set by a DataBinding handler.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control123() As System.Web.UI.HtmlControls.HtmlTextArea
        Dim ctrl As System.Web.UI.HtmlControls.HtmlTextArea
        ctrl = New System.Web.UI.HtmlControls.HtmlTextArea
        ctrl.TemplateControl = Me

        ctrl.ID = "txtRemarks"
        ctrl.Rows = 1
        ctrl.Cols = 30
        ' maxlength is passed through as a plain HTML attribute, so the 2000-character limit is
        ' applied by the browser while typing.
        ctrl.Attributes("maxlength") = "2000"
        ctrl.Attributes("style") = "width: 95%;" & _
        vbCrLf & "                                                    float: left;"
        ctrl.Attributes("class") = "Dictionary"
        Dim __ctrl As System.Web.UI.DataBoundLiteralControl

        __ctrl = Me.__BuildControl__control124

        Dim __parser As System.Web.UI.IParserAccessor = CType(ctrl, System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(__ctrl)

        Return ctrl
    End Function

    ''' <summary>
    ''' Fills one Remarks cell with just the textarea, wrapped in layout whitespace.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control122(ByVal __ctrl As System.Web.UI.Control)

        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))

        Dim __ctrl1 As System.Web.UI.Control

        __ctrl1 = Me.__BuildControl__control123

        __parser.AddParsedSubObject(__ctrl1)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))

    End Sub

    ''' <summary>
    ''' Defines the Remarks column with a left-aligned header and no custom header template, so
    ''' HeaderText is what shows.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control121() As System.Web.UI.WebControls.TemplateField
        Dim ctrl As System.Web.UI.WebControls.TemplateField
        ctrl = New System.Web.UI.WebControls.TemplateField
        ctrl.ItemTemplate = New System.Web.UI.CompiledBindableTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control122), Nothing)
        ctrl.HeaderText = "Remarks"
        ctrl.ItemStyle.Width = New System.Web.UI.WebControls.Unit(80, System.Web.UI.WebControls.UnitType.Percentage)
        ctrl.HeaderStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left
        Return ctrl
    End Function

    ''' <summary>
    ''' Routine maps to value "L". Code reading SelectedValue sees these one-letter codes, never the
    ''' display texts.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control129() As System.Web.UI.WebControls.ListItem
        Dim ctrl As System.Web.UI.WebControls.ListItem
        ctrl = New System.Web.UI.WebControls.ListItem
        ctrl.Text = "Routine"
        ctrl.Value = "L"

        ctrl.Text = "Routine"
        Return ctrl
    End Function

    ''' <summary>
    ''' Urgent maps to value "H".
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control130() As System.Web.UI.WebControls.ListItem
        Dim ctrl As System.Web.UI.WebControls.ListItem
        ctrl = New System.Web.UI.WebControls.ListItem
        ctrl.Text = "Urgent"
        ctrl.Value = "H"

        ctrl.Text = "Urgent"
        Return ctrl
    End Function

    ''' <summary>
    ''' Stat maps to value "S".
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control131() As System.Web.UI.WebControls.ListItem
        Dim ctrl As System.Web.UI.WebControls.ListItem
        ctrl = New System.Web.UI.WebControls.ListItem
        ctrl.Text = "Stat"
        ctrl.Value = "S"

        ctrl.Text = "Stat"
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills a priority list. Add order sets the display order, so every list shows Routine,
    ''' Urgent, Stat, and with nothing selected a new list shows Routine.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control128(ByVal __ctrl As System.Web.UI.WebControls.ListItemCollection)

        Dim __ctrl1 As System.Web.UI.WebControls.ListItem

        __ctrl1 = Me.__BuildControl__control129

        __ctrl.Add(__ctrl1)

        Dim __ctrl2 As System.Web.UI.WebControls.ListItem

        __ctrl2 = Me.__BuildControl__control130

        __ctrl.Add(__ctrl2)

        Dim __ctrl3 As System.Web.UI.WebControls.ListItem

        __ctrl3 = Me.__BuildControl__control131

        __ctrl.Add(__ctrl3)

    End Sub

    ''' <summary>
    ''' Builds a per-row priority drop-down. Because it sits in an item template, each row gets its
    ''' own ddlPriority instance with the same ID inside its row container.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control127() As System.Web.UI.WebControls.DropDownList
        Dim ctrl As System.Web.UI.WebControls.DropDownList
        ctrl = New System.Web.UI.WebControls.DropDownList
        ctrl.TemplateControl = Me

        ctrl.ApplyStyleSheetSkin(Me.Page)
        ctrl.ID = "ddlPriority"
        ' With AutoPostBack, changing the selection posts the page right away, and
        ' ddlPriority_OnSelectedIndexChanged then runs on the server for that row's list.
        ctrl.AutoPostBack = True

        ' The items are added before the handler is attached and before any postback data is
        ' loaded, so the posted selection can be matched against these three values.
        Me.__BuildControl__control128(ctrl.Items)

        AddHandler ctrl.SelectedIndexChanged, AddressOf Me.ddlPriority_OnSelectedIndexChanged
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills one Priority cell with the drop-down alone.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control126(ByVal __ctrl As System.Web.UI.Control)

        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))

        Dim __ctrl1 As System.Web.UI.Control

        __ctrl1 = Me.__BuildControl__control127

        __parser.AddParsedSubObject(__ctrl1)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))

    End Sub

    ''' <summary>
    ''' The Priority column sets no width, so it takes whatever width the other columns leave.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control125() As System.Web.UI.WebControls.TemplateField
        Dim ctrl As System.Web.UI.WebControls.TemplateField
        ctrl = New System.Web.UI.WebControls.TemplateField
        ctrl.ItemTemplate = New System.Web.UI.CompiledBindableTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control126), Nothing)
        ctrl.HeaderText = "Priority"
        ctrl.HeaderStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the per-row remove button. It raises RemoveItem with the row's PdCode as argument.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control134() As System.Web.UI.WebControls.ImageButton
        Dim ctrl As System.Web.UI.WebControls.ImageButton
        ctrl = New System.Web.UI.WebControls.ImageButton
        ctrl.TemplateControl = Me

        ctrl.ApplyStyleSheetSkin(Me.Page)
        ctrl.ID = "btnRemove"
        ' Two classes are set, so styles or scripts keyed on either NewButton or RowDelete both
        ' apply to this button.
        ctrl.CssClass = "NewButton RowDelete"
        ctrl.Attributes("Style") = "float: right;" & _
        vbCrLf & "                                                    cursor: pointer; border: 0px; padding: 0px;"
        ctrl.ToolTip = "Remove from List"
        ctrl.CommandName = "RemoveItem"
        ctrl.ImageUrl = "../Img/boxClose.png"

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control134
        Return ctrl
    End Function

    ''' <summary>
    ''' As with the Change to future button, PdCode alone identifies the row. DBNull gives an empty
    ''' argument.
    ''' </summary>
    Public Sub __DataBinding__control134(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ctrl As System.Web.UI.WebControls.ImageButton
        ctrl = CType(sender, System.Web.UI.WebControls.ImageButton)
        Dim Container As System.Web.UI.IDataItemContainer
        Container = CType(ctrl.BindingContainer, System.Web.UI.IDataItemContainer)
        ctrl.CommandArgument = System.Convert.ToString(Container.DataItem("PdCode"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the bill-status image.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control135() As System.Web.UI.HtmlControls.HtmlImage
        Dim ctrl As System.Web.UI.HtmlControls.HtmlImage
        ctrl = New System.Web.UI.HtmlControls.HtmlImage
        ctrl.TemplateControl = Me

        ctrl.ID = "imgBillStatus"
        ' An invisible server control renders nothing at all, so the image only reaches the
        ' browser if other code sets Visible to True.
        ctrl.Visible = False
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills the action cell with the remove button first, then the status image.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control133(ByVal __ctrl As System.Web.UI.Control)

        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))

        Dim __ctrl1 As System.Web.UI.Control

        __ctrl1 = Me.__BuildControl__control134

        __parser.AddParsedSubObject(__ctrl1)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))

        Dim __ctrl2 As System.Web.UI.Control

        __ctrl2 = Me.__BuildControl__control135

        __parser.AddParsedSubObject(__ctrl2)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))

    End Sub

    ''' <summary>
    ''' An action column with no header text or style, so its header cell is left blank.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control132() As System.Web.UI.WebControls.TemplateField
        Dim ctrl As System.Web.UI.WebControls.TemplateField
        ctrl = New System.Web.UI.WebControls.TemplateField
        ctrl.ItemTemplate = New System.Web.UI.CompiledBindableTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control133), Nothing)
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the pathology request button. Both its visibility and its argument depend on the
    ''' row's data.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control138() As System.Web.UI.WebControls.ImageButton
        Dim ctrl As System.Web.UI.WebControls.ImageButton
        ctrl = New System.Web.UI.WebControls.ImageButton
        ctrl.TemplateControl = Me

        ctrl.ApplyStyleSheetSkin(Me.Page)
        ctrl.ID = "btnPathRequest"
        ctrl.CssClass = "NewButton"
        ctrl.Attributes("Style") = "float: right; cursor: pointer;" & _
        vbCrLf & "                                                    border: 0px; padding: 0px;"
        ctrl.ToolTip = "Pathology Examination Request "
        ctrl.ImageUrl = "../Img/Pathology.png"
        ctrl.CommandName = "PATHREQUEST"

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control138
        Return ctrl
    End Function

    ''' <summary>
    ''' Decides per row whether the pathology button exists and what it sends. Because the Visible
    ''' test uses row data, a row whose data fails the test never renders the button.
    ''' </summary>
    Public Sub __DataBinding__control138(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ctrl As System.Web.UI.WebControls.ImageButton
        ctrl = CType(sender, System.Web.UI.WebControls.ImageButton)
        Dim Container As System.Web.UI.IDataItemContainer
        Container = CType(ctrl.BindingContainer, System.Web.UI.IDataItemContainer)
        ' A DBNull REPORTTYPE is first replaced with "X", so null rows compare unequal. Only "H"
        ' shows the button: "H" is visible, DBNull and "X" are hidden.
        ctrl.Visible = CBool(IIf(IIf(Not IsDBNull(Container.DataItem("REPORTTYPE")), Container.DataItem("REPORTTYPE"), "X") = "H", True, False))
        ' Sends both keys in one argument joined by a semicolon. PdCode "P10" with ItemSlno "2"
        ' gives "P10;2".
        ctrl.CommandArgument = System.Convert.ToString(Container.DataItem("PdCode") + ";" + Container.DataItem("ItemSlno"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the radiology checklist button. Like the pathology button, it is shown per row and
    ''' carries both row keys.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control139() As System.Web.UI.WebControls.ImageButton
        Dim ctrl As System.Web.UI.WebControls.ImageButton
        ctrl = New System.Web.UI.WebControls.ImageButton
        ctrl.TemplateControl = Me

        ctrl.ApplyStyleSheetSkin(Me.Page)
        ctrl.ID = "btnRadChecklist"
        ctrl.CssClass = "NewButton"
        ctrl.Attributes("Style") = "float: right; cursor: pointer; border: 0px; padding: 0px;"
        ctrl.ToolTip = "Radiology Checklist"
        ctrl.ImageUrl = "../Img/concent.png"
        ctrl.CommandName = "RADCHECKLIST"

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control139
        Return ctrl
    End Function

    Public Sub __DataBinding__control139(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ctrl As System.Web.UI.WebControls.ImageButton
        ctrl = CType(sender, System.Web.UI.WebControls.ImageButton)
        Dim Container As System.Web.UI.IDataItemContainer
        Container = CType(ctrl.BindingContainer, System.Web.UI.IDataItemContainer)
        ' The button is shown only when pgc_OrderChecklist's text is "Y". Any other value hides it
        ' for that row.
        ctrl.Visible = CBool(IIf(Container.DataItem("pgc_OrderChecklist").ToString() = "Y", True, False))
        ' Uses the same semicolon-joined PdCode and ItemSlno format as the pathology button, so
        ' both commands carry the same kind of key.
        ctrl.CommandArgument = System.Convert.ToString(Container.DataItem("PdCode") + ";" + Container.DataItem("ItemSlno"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds a full-width heading block whose inner markup is another slice of the page's string
    ''' resource.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control141() As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl
        ctrl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")

        ctrl.ID = "Div2"
        ctrl.Attributes("class") = "divHeadings"
        ' The !important width and border-box sizing make the 100% width include padding and win
        ' over other width rules.
        ctrl.Attributes("style") = "width: 100% !important;box-sizing: border-box;"
        Dim __parser As System.Web.UI.IParserAccessor = CType(ctrl, System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7569, 844, True))

        Return ctrl
    End Function

    ''' <summary>
    ''' Builds one of a pair of checkboxes with no binding handler, so its checked state is never
    ''' set from row data here.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control143() As System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputCheckBox
        ctrl = New System.Web.UI.HtmlControls.HtmlInputCheckBox

        ctrl.Attributes("type") = "checkbox"
        ctrl.ID = "chkPlainYes"
        Return ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control144() As System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputCheckBox
        ctrl = New System.Web.UI.HtmlControls.HtmlInputCheckBox

        ctrl.Attributes("type") = "checkbox"
        ctrl.ID = "chkPlainNo"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the hidden field hdnPlain, which sits next to the two checkboxes.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control145() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl.Attributes("type") = "hidden"
        ctrl.ID = "hdnPlain"

        ' Unlike the two checkboxes, this field gets its value during data binding through
        ' __DataBinding__control145, attached here.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control145
        Return ctrl
    End Function
End Class
End Namespace
