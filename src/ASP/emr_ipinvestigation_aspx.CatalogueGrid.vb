Option Explicit On

Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class emr_ipinvestigation_aspx
    Inherits Global.EMR_IPInvestigation

    ''' <summary>
    ''' Runs on each row's DataBinding and fills the literal's nine data-bound slots, in index
    ''' order, from the row's data item reached through BindingContainer. Slots 0 and 2 depend on
    ''' testGroup, slots 1 and 3 both carry PdCode, slots 4 and 5 carry CoCode and RcCode, and slots
    ''' 6 to 8 depend on Favourite. Each slot fills one gap between the literal's static strings.
    ''' </summary>
    Public Sub __DataBind__control46(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As IDataItemContainer = CType(literal.BindingContainer, IDataItemContainer)
        ' Only the exact value "Y" selects the group icon. For example, testGroup "N" gives
        ' "../Img/NoImage16.png" here and "display:none;" in slot 2, so both slots must keep the
        ' same test.
        literal.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("testGroup") = "Y", "../Img/group.png", "../Img/NoImage16.png"), CultureInfo.CurrentCulture))
        ' PdCode is written into two slots, 1 and 3, because the markup uses it in two places; a
        ' change to one should be matched in the other.
        literal.SetDataBoundString(1, Convert.ToString(container.DataItem("PdCode"), CultureInfo.CurrentCulture))
        literal.SetDataBoundString(2, Convert.ToString(IIf(container.DataItem("testGroup") = "Y", "vertical-align: middle;margin-left: 4px;float:left;", "display:none;"), CultureInfo.CurrentCulture))
        literal.SetDataBoundString(3, Convert.ToString(container.DataItem("PdCode"), CultureInfo.CurrentCulture))
        literal.SetDataBoundString(4, Convert.ToString(container.DataItem("CoCode"), CultureInfo.CurrentCulture))
        literal.SetDataBoundString(5, Convert.ToString(container.DataItem("RcCode"), CultureInfo.CurrentCulture))
        ' Slots 6, 7 and 8 all test Favourite = "Y" and must stay in agreement: "Y" gives "1", the
        ' filled favourite icon and the remove tooltip; any other value gives "0", the empty icon
        ' and the add tooltip.
        literal.SetDataBoundString(6, Convert.ToString(IIf(container.DataItem("Favourite") = "Y", "1", "0"), CultureInfo.CurrentCulture))
        literal.SetDataBoundString(7, Convert.ToString(IIf(container.DataItem("Favourite") = "Y", "../Img/AddFavorite.png", "../Img/NotInFavorite.png"), CultureInfo.CurrentCulture))
        literal.SetDataBoundString(8, Convert.ToString(IIf(container.DataItem("Favourite") = "Y", "Click to Remove from favourites", "Click to Add to favourites"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds the per-row "Add Item to List" image button. Its CommandName "AddItem" makes a click
    ''' raise the grid's RowCommand event, which is registered as an async trigger of UpdatePanel3
    ''' and of updPanel1.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control47() As ImageButton
        Dim button As ImageButton = New ImageButton()
        button.TemplateControl = Me
        button.ApplyStyleSheetSkin(Me)
        button.ID = "btnAdd"
        button.CssClass = "NewButton"
        CType(button, IAttributeAccessor).SetAttribute("Style", "float: right; cursor: pointer; border: 0px; padding: 0px; margin-right: 25px;")
        button.ToolTip = "Add Item to List"
        button.CommandName = "AddItem"
        button.ImageUrl = "../Img/AddToList.png"
        ' The row values (data-pdcode and CommandArgument) are only known at binding time, so they
        ' are set by the handler attached here rather than in this builder.
        AddHandler button.DataBinding, AddressOf __DataBinding__control47
        Return button
    End Function

    ''' <summary>
    ''' Copies the row's product code and description onto the button during data binding, after
    ''' which the button carries them back on postback.
    ''' </summary>
    Public Sub __DataBinding__control47(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim button As ImageButton = CType(sender, ImageButton)
        Dim container As IDataItemContainer = CType(button.BindingContainer, IDataItemContainer)
        CType(button, IAttributeAccessor).SetAttribute("data-pdcode", Convert.ToString(container.DataItem("PdCode"), CultureInfo.CurrentCulture))
        ' The argument joins PdCode and Description with a single ";", e.g. PdCode "L101" and
        ' Description "CBC" give "L101;CBC". A description that itself contains ";" yields an
        ' argument with more than one separator.
        button.CommandArgument = Convert.ToString(container.DataItem("PdCode") + ";" + container.DataItem("Description"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control48() As DataBoundLiteralControl
        ' Two static strings and one bound slot render as static 0, bound 0, static 1, so the
        ' suggestion image sits between the two whitespace runs.
        Dim literal As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        literal.TemplateControl = Me
        literal.SetStaticString(0, vbCrLf & "                                                                " & vbCrLf & "                                                                ")
        literal.SetStaticString(1, vbCrLf & "                                                                " & vbCrLf & "                                                            ")
        AddHandler literal.DataBinding, AddressOf __DataBind__control48
        Return literal
    End Function

    Public Sub __DataBind__control48(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As IDataItemContainer = CType(literal.BindingContainer, IDataItemContainer)
        ' When ICDSuggsn is "Y" the slot holds a full img tag with a bulb icon; for any other
        ' value the slot is empty and only the surrounding whitespace is rendered.
        literal.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("ICDSuggsn") = "Y", "<img src='../img/Suggestion_Bulb.png' style='width: 20px;height: 20px;float:right;margin-right: 10px;' title='Investigations mapped with ICD'>", ""), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds the Description cell for one row. Children are rendered in the order they are added
    ''' here: group div, description literal, add button, then the suggestion icon, so reordering
    ''' these calls changes the cell layout.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control43(ByVal parent As Control)
        Dim groupDiv As HtmlGenericControl
        Dim descriptionLiteral As DataBoundLiteralControl
        Dim addButton As ImageButton
        Dim suggestionLiteral As DataBoundLiteralControl
        Dim parser As IParserAccessor = parent
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        groupDiv = __BuildControl__control44()
        parser.AddParsedSubObject(groupDiv)
        descriptionLiteral = __BuildControl__control46()
        parser.AddParsedSubObject(descriptionLiteral)
        addButton = __BuildControl__control47()
        parser.AddParsedSubObject(addButton)
        suggestionLiteral = __BuildControl__control48()
        parser.AddParsedSubObject(suggestionLiteral)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control42() As TemplateField
        Dim field As TemplateField = New TemplateField()
        ' The item template is rebuilt for every row by calling __BuildControl__control43. The
        ' Nothing extractor means no two-way bound values are read back from this template.
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control43), Nothing)
        field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
        field.HeaderText = "Description"
        ' The template column takes 62 percent of the grid width, against 26 for CPT and 10 each
        ' for Duration and Rate.
        field.ItemStyle.Width = New Unit(62.0R, UnitType.Percentage)
        Return field
    End Function

    ''' <summary>
    ''' Bound to the same Description column as the template field, but Visible is False, so it is
    ''' never rendered as a column.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control49() As BoundField
        Dim field As BoundField = New BoundField()
        field.DataField = "Description"
        field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
        field.HeaderText = "Description"
        field.ItemStyle.Width = New Unit(75.0R, UnitType.Percentage)
        field.Visible = False
        Return field
    End Function

    ''' <summary>
    ''' Each row gets a checkbox with ID chkSelect. GridViewRow is a naming container, so the
    ''' rendered IDs differ per row even though this ID is fixed.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control52() As HtmlInputCheckBox
        Dim checkBox As HtmlInputCheckBox = New HtmlInputCheckBox()
        checkBox.TemplateControl = Me
        CType(checkBox, IAttributeAccessor).SetAttribute("type", "checkbox")
        checkBox.ID = "chkSelect"
        Return checkBox
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control51(ByVal parent As Control)
        Dim checkBox As HtmlInputCheckBox
        Dim parser As IParserAccessor = parent
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        checkBox = __BuildControl__control52()
        parser.AddParsedSubObject(checkBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control50() As TemplateField
        Dim field As TemplateField = New TemplateField()
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control51), Nothing)
        ' The select checkbox column is hidden, so chkSelect is built into the column definition
        ' but not shown.
        field.Visible = False
        Return field
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control53() As BoundField
        Dim field As BoundField = New BoundField()
        field.DataField = "CPT"
        field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
        field.HeaderText = "CPT Code"
        field.ItemStyle.Width = New Unit(26.0R, UnitType.Percentage)
        Return field
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control54() As BoundField
        Dim field As BoundField = New BoundField()
        field.DataField = "Outlet"
        field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
        field.HeaderText = "Outlet"
        field.ItemStyle.Width = New Unit(13.0R, UnitType.Percentage)
        field.Visible = False
        Return field
    End Function

    ''' <summary>
    ''' One static string followed by one bound slot: a line break and indent, then the Duration
    ''' value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control58() As DataBoundLiteralControl
        Dim literal As DataBoundLiteralControl = New DataBoundLiteralControl(1, 1)
        literal.SetStaticString(0, vbCrLf & "                                                                    ")
        AddHandler literal.DataBinding, AddressOf __DataBind__control58
        Return literal
    End Function

    Public Sub __DataBind__control58(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As IDataItemContainer = CType(literal.BindingContainer, IDataItemContainer)
        ' The bound slot holds the raw Duration text as shown; no number formatting is applied
        ' here, unlike the Rate column.
        literal.SetDataBoundString(0, Convert.ToString(container.DataItem("Duration"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Wraps the Duration text in a right-aligned div, lblduration, which is unique per row through
    ''' the row's naming container.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control57() As HtmlGenericControl
        Dim durationDiv As HtmlGenericControl = New HtmlGenericControl("div")
        durationDiv.TemplateControl = Me
        durationDiv.ID = "lblduration"
        CType(durationDiv, IAttributeAccessor).SetAttribute("style", "width: 98%; text-align: right;")
        Dim literal As DataBoundLiteralControl = __BuildControl__control58()
        Dim parser As IParserAccessor = durationDiv
        parser.AddParsedSubObject(literal)
        Return durationDiv
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control59() As HtmlInputHidden
        Dim hidden As HtmlInputHidden = New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnDuration"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control59
        Return hidden
    End Function

    ''' <summary>
    ''' Puts the same Duration value into the hidden input hdnDuration in the same cell, so the
    ''' value is posted back as well as displayed.
    ''' </summary>
    Public Sub __DataBinding__control59(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As IDataItemContainer = CType(hidden.BindingContainer, IDataItemContainer)
        hidden.Value = Convert.ToString(container.DataItem("Duration"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control56(ByVal parent As Control)
        Dim durationDiv As HtmlGenericControl
        Dim hidden As HtmlInputHidden
        Dim parser As IParserAccessor = parent
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        durationDiv = __BuildControl__control57()
        parser.AddParsedSubObject(durationDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        hidden = __BuildControl__control59()
        parser.AddParsedSubObject(hidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control55() As TemplateField
        Dim field As TemplateField = New TemplateField()
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control56), Nothing)
        field.ItemStyle.HorizontalAlign = HorizontalAlign.Right
        field.HeaderStyle.HorizontalAlign = HorizontalAlign.Right
        field.HeaderText = "Duration(Days)"
        field.ItemStyle.Width = New Unit(10.0R, UnitType.Percentage)
        ' The same class is put on item and header cells, so any style rule on
        ' RateHideColumnAdjust applies to the whole Duration column at once.
        field.ItemStyle.CssClass = "RateHideColumnAdjust"
        field.HeaderStyle.CssClass = "RateHideColumnAdjust"
        Return field
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control60() As BoundField
        Dim field As BoundField = New BoundField()
        field.DataField = "Rate"
        ' "{0:F2}" shows two decimals in the current culture, e.g. 125.5 becomes "125.50". A Rate
        ' that arrives as a string is passed through unchanged, because F2 only formats numeric
        ' values.
        field.DataFormatString = "{0:F2}"
        field.HeaderStyle.HorizontalAlign = HorizontalAlign.Right
        field.ItemStyle.HorizontalAlign = HorizontalAlign.Right
        field.HeaderText = "Rate"
        field.ItemStyle.Width = New Unit(10.0R, UnitType.Percentage)
        ' As with Duration, header and items share EMRInvgstRateHide so the Rate column can be
        ' styled or hidden as one unit.
        field.ItemStyle.CssClass = "EMRInvgstRateHide"
        field.HeaderStyle.CssClass = "EMRInvgstRateHide"
        Return field
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control24(ByVal columns As DataControlFieldCollection)
        Dim firstField As TemplateField = __BuildControl__control25()
        columns.Add(firstField)
        Dim secondField As TemplateField = __BuildControl__control39()
        columns.Add(secondField)
        Dim descriptionField As TemplateField = __BuildControl__control42()
        columns.Add(descriptionField)
        Dim hiddenDescriptionField As BoundField = __BuildControl__control49()
        columns.Add(hiddenDescriptionField)
        Dim selectField As TemplateField = __BuildControl__control50()
        columns.Add(selectField)
        Dim cptField As BoundField = __BuildControl__control53()
        columns.Add(cptField)
        Dim outletField As BoundField = __BuildControl__control54()
        columns.Add(outletField)
        Dim durationField As TemplateField = __BuildControl__control55()
        columns.Add(durationField)
        Dim rateField As BoundField = __BuildControl__control60()
        columns.Add(rateField)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlgrdItemSelection() As GridView
        Dim grid As GridView = New GridView()
        ' The page field grdItemSelection is set before any configuration, so the page holds the
        ' same instance that is configured below.
        grdItemSelection = grid
        grid.TemplateControl = Me
        grid.ApplyStyleSheetSkin(Me)
        grid.ID = "grdItemSelection"
        grid.AllowPaging = True
        ' With paging on and PageSize 100, page index 1 holds rows 101 to 200 of the bound data.
        grid.PageSize = 100
        grid.CssClass = "TableData FS11 TableDataHover"
        ' The header row is still rendered when the bound data has zero rows.
        grid.ShowHeaderWhenEmpty = True
        grid.BorderWidth = New Unit(0.0R, UnitType.Pixel)
        grid.Width = New Unit(100.0R, UnitType.Percentage)
        ' With AutoGenerateColumns off, only the nine fields added by __BuildControl__control24
        ' appear.
        grid.AutoGenerateColumns = False
        grid.CellSpacing = 0
        grid.CellPadding = 2
        grid.BorderStyle = BorderStyle.None
        ' Header, row and pager styles and pager settings are applied before the columns are
        ' added.
        __BuildControl__control20(grid.HeaderStyle)
        __BuildControl__control21(grid.RowStyle)
        __BuildControl__control22(grid.PagerStyle)
        __BuildControl__control23(grid.PagerSettings)
        __BuildControl__control24(grid.Columns)
        Return grid
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control19(ByVal parent As Control)
        Dim schemeOnlyCheckBox As CheckBox
        Dim grid As GridView
        Dim parser As IParserAccessor = parent
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        schemeOnlyCheckBox = __BuildControlchkSchemeOnly()
        parser.AddParsedSubObject(schemeOnlyCheckBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        grid = __BuildControlgrdItemSelection()
        parser.AddParsedSubObject(grid)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control62() As AsyncPostBackTrigger
        Dim trigger As AsyncPostBackTrigger = New AsyncPostBackTrigger()
        ' Makes any RowCommand of grdItemSelection, such as an AddItem click, an async postback
        ' that refreshes this panel. updPanel1 holds the same trigger, so one click updates both
        ' panels.
        trigger.ControlID = "grdItemSelection"
        trigger.EventName = "RowCommand"
        Return trigger
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control61(ByVal triggers As UpdatePanelTriggerCollection)
        Dim trigger As AsyncPostBackTrigger = __BuildControl__control62()
        triggers.Add(trigger)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlUpdatePanel3() As UpdatePanel
        Dim panel As UpdatePanel = New UpdatePanel()
        UpdatePanel3 = panel
        panel.TemplateControl = Me
        ' The panel's content is built by __BuildControl__control19 when the panel instantiates
        ' its template.
        panel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control19))
        panel.ID = "UpdatePanel3"
        ' In Conditional mode the panel refreshes only when one of its triggers or a child control
        ' posts back, or when Update is called on it; a postback from elsewhere on the page leaves
        ' it unchanged.
        panel.UpdateMode = UpdatePanelUpdateMode.Conditional
        __BuildControl__control61(panel.Triggers)
        Return panel
    End Function
End Class
End Namespace
