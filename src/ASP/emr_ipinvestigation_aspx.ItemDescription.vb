Option Explicit On


Namespace ASP
Partial Public Class emr_ipinvestigation_aspx
    Inherits Global.EMR_IPInvestigation

    ''' <summary>
    ''' Runs when the hidden input raises DataBinding, once per data-bound row. It reaches the row
    ''' through BindingContainer, reads the "UserCode" column from that row's DataItem, and stores
    ''' it as the input's value. The column lookup is late-bound, so a misspelt or missing column
    ''' only fails when a row binds. Convert.ToString returns an empty string for Nothing or DBNull,
    ''' so an empty column posts back as "".
    ''' </summary>
    Public Sub __DataBinding__control87(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        ' The cast needs the control to sit inside a container that exposes a data item, such as a
        ' grid row built from the template. Bound outside one, the cast throws
        ' InvalidCastException.
        container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        target.Value = System.Convert.ToString(container.DataItem("UserCode"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the "hdnReportType" hidden input for one row. The ID repeats in every row without
    ''' clashing, because each grid row is its own naming container.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control88() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        ' Setting TemplateControl to the page makes the page the control's template owner, for
        ' example when the control resolves relative paths.
        hidden.TemplateControl = Me
        CType(hidden, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnReportType"
        ' The value is filled only when the row is data-bound. If this handler is not attached,
        ' the input renders with an empty value.
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control88
        Return hidden
    End Function

    ''' <summary>
    ''' Copies the row's "ReportType" column into hdnReportType, using the same container lookup and
    ''' null-to-empty conversion as the UserCode handler.
    ''' </summary>
    Public Sub __DataBinding__control88(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        target.Value = System.Convert.ToString(container.DataItem("ReportType"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the "hdnChecklist" hidden input and wires it to the handler that fills it from
    ''' "pgc_OrderChecklist".
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control89() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnChecklist"
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control89
        Return hidden
    End Function

    ''' <summary>
    ''' Copies "pgc_OrderChecklist" from the bound row into hdnChecklist. Any type is turned into
    ''' text with the current culture.
    ''' </summary>
    Public Sub __DataBinding__control89(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        target.Value = System.Convert.ToString(container.DataItem("pgc_OrderChecklist"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the "hdnChecklistmandat" hidden input and wires it to the "pgc_checklistmandat"
    ''' binding handler.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control90() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnChecklistmandat"
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control90
        Return hidden
    End Function

    ''' <summary>
    ''' Copies "pgc_checklistmandat" from the bound row into hdnChecklistmandat. A DBNull value
    ''' becomes an empty string.
    ''' </summary>
    Public Sub __DataBinding__control90(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        target.Value = System.Convert.ToString(container.DataItem("pgc_checklistmandat"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the "hdntestGroup" hidden input. The same "testGroup" column also decides whether the
    ''' group icon in the Description column is shown.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control91() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdntestGroup"
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control91
        Return hidden
    End Function

    ''' <summary>
    ''' Stores the raw "testGroup" value, such as "Y", so it posts back with the form. The icon
    ''' markup only uses it to pick an image and a style.
    ''' </summary>
    Public Sub __DataBinding__control91(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        target.Value = System.Convert.ToString(container.DataItem("testGroup"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Fills one row of the 750-pixel template column. It adds one image and then nineteen hidden
    ''' inputs (builders 73 through 91), with whitespace literals between them. The template builder
    ''' calls this once per row and passes the row's cell as the container. Children are appended in
    ''' call order, so this order is the order of the rendered HTML and the index order of the
    ''' cell's Controls collection.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control71(ByVal __ctrl As System.Web.UI.Control)
        Dim image72 As System.Web.UI.HtmlControls.HtmlImage
        Dim hidden73, hidden74, hidden75, hidden76, hidden77, hidden78, hidden79, hidden80, hidden81, hidden82, hidden83, hidden84, hidden85, hidden86, hidden87, hidden88, hidden89, hidden90, hidden91 As System.Web.UI.HtmlControls.HtmlInputHidden
        ' AddParsedSubObject adds each child the way markup parsing would, appending it to the
        ' container's Controls collection.
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        ' The whitespace literals only reproduce the markup's line breaks and indentation in the
        ' rendered HTML. They hold no data.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        image72 = Me.__BuildControl__control72()
        parser.AddParsedSubObject(image72)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                " & vbCrLf & "                                                "))
        hidden73 = Me.__BuildControl__control73()
        parser.AddParsedSubObject(hidden73)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        hidden74 = Me.__BuildControl__control74()
        parser.AddParsedSubObject(hidden74)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        hidden75 = Me.__BuildControl__control75()
        parser.AddParsedSubObject(hidden75)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        hidden76 = Me.__BuildControl__control76()
        parser.AddParsedSubObject(hidden76)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        hidden77 = Me.__BuildControl__control77()
        parser.AddParsedSubObject(hidden77)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        hidden78 = Me.__BuildControl__control78()
        parser.AddParsedSubObject(hidden78)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        hidden79 = Me.__BuildControl__control79()
        parser.AddParsedSubObject(hidden79)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        hidden80 = Me.__BuildControl__control80()
        parser.AddParsedSubObject(hidden80)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        hidden81 = Me.__BuildControl__control81()
        parser.AddParsedSubObject(hidden81)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        hidden82 = Me.__BuildControl__control82()
        parser.AddParsedSubObject(hidden82)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        hidden83 = Me.__BuildControl__control83()
        parser.AddParsedSubObject(hidden83)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        hidden84 = Me.__BuildControl__control84()
        parser.AddParsedSubObject(hidden84)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        hidden85 = Me.__BuildControl__control85()
        parser.AddParsedSubObject(hidden85)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        hidden86 = Me.__BuildControl__control86()
        parser.AddParsedSubObject(hidden86)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        ' The last five hidden inputs (UserCode, ReportType, order checklist, mandatory checklist,
        ' testGroup) get their values from per-row DataBinding handlers. The earlier ones come
        ' from builders that assign their own behaviour.
        hidden87 = Me.__BuildControl__control87()
        parser.AddParsedSubObject(hidden87)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        hidden88 = Me.__BuildControl__control88()
        parser.AddParsedSubObject(hidden88)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        hidden89 = Me.__BuildControl__control89()
        parser.AddParsedSubObject(hidden89)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        hidden90 = Me.__BuildControl__control90()
        parser.AddParsedSubObject(hidden90)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        hidden91 = Me.__BuildControl__control91()
        parser.AddParsedSubObject(hidden91)
        ' The closing literal is indented less than the others, which matches the end of the
        ' template in the markup.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))
    End Sub

    ''' <summary>
    ''' Creates the first template column: an empty header, left-aligned header text and a fixed
    ''' 750-pixel item width. Its item template runs __BuildControl__control71 for every row.
    ''' Nothing is passed as the value-extraction method, so the template has no two-way binding and
    ''' nothing is read back from its controls into the data source on update.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control70() As System.Web.UI.WebControls.TemplateField
        Dim field As System.Web.UI.WebControls.TemplateField = New System.Web.UI.WebControls.TemplateField()
        field.ItemTemplate = New System.Web.UI.CompiledBindableTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control71), Nothing)
        field.HeaderStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left
        field.HeaderText = ""
        field.ItemStyle.Width = New System.Web.UI.WebControls.Unit(750.0R, System.Web.UI.WebControls.UnitType.Pixel)
        Return field
    End Function

    ''' <summary>
    ''' Builds the "imgApproval" image, floated left. No source or data binding is assigned to it in
    ''' this builder.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control94() As System.Web.UI.HtmlControls.HtmlImage
        Dim image As System.Web.UI.HtmlControls.HtmlImage = New System.Web.UI.HtmlControls.HtmlImage()
        image.TemplateControl = Me
        image.ID = "imgApproval"
        CType(image, System.Web.UI.IAttributeAccessor).SetAttribute("style", "float: left")
        Return image
    End Function

    ''' <summary>
    ''' Item template for the 150-pixel column. It places the imgApproval image between whitespace
    ''' literals.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control93(ByVal __ctrl As System.Web.UI.Control)
        Dim image94 As System.Web.UI.HtmlControls.HtmlImage
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        image94 = Me.__BuildControl__control94()
        parser.AddParsedSubObject(image94)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                " & vbCrLf & "                                            "))
    End Sub

    ''' <summary>
    ''' Creates the 150-pixel template column with an empty header. Each row gets the imgApproval
    ''' image from __BuildControl__control93, and there is no two-way extraction.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control92() As System.Web.UI.WebControls.TemplateField
        Dim field As System.Web.UI.WebControls.TemplateField = New System.Web.UI.WebControls.TemplateField()
        field.ItemTemplate = New System.Web.UI.CompiledBindableTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control93), Nothing)
        field.HeaderStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left
        field.HeaderText = ""
        field.ItemStyle.Width = New System.Web.UI.WebControls.Unit(150.0R, System.Web.UI.WebControls.UnitType.Pixel)
        Return field
    End Function

    ''' <summary>
    ''' A DataBoundLiteralControl(2, 1) holds two static strings and one bound slot. It renders them
    ''' interleaved as static0, bound0, static1, so the Description text sits between the two
    ''' indentation strings.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control98() As System.Web.UI.DataBoundLiteralControl
        Dim literal As System.Web.UI.DataBoundLiteralControl = New System.Web.UI.DataBoundLiteralControl(2, 1)
        literal.SetStaticString(0, vbCrLf & "                                                    ")
        literal.SetStaticString(1, "                                                    " & vbCrLf & "                                                ")
        AddHandler literal.DataBinding, AddressOf Me.__DataBind__control98
        Return literal
    End Function

    ''' <summary>
    ''' Writes the row's "Description" column into bound slot 0. The static strings set in the
    ''' builder surround it when the literal renders.
    ''' </summary>
    Public Sub __DataBind__control98(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
        container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        target.SetDataBoundString(0, System.Convert.ToString(container.DataItem("Description"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds the "divItem" container, which takes 90% of the cell and floats left so the group
    ''' icon that follows can sit beside it. It clips text that overflows its width. The Description
    ''' literal is its only child.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control97() As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim div As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
        div.TemplateControl = Me
        CType(div, System.Web.UI.IAttributeAccessor).SetAttribute("style", "text-overflow: ellipsis; overflow: hidden; float: left;width:90%;")
        div.ID = "divItem"
        Dim literal98 As System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control98()
        Dim parser As System.Web.UI.IParserAccessor = div
        parser.AddParsedSubObject(literal98)
        Return div
    End Function

    ''' <summary>
    ''' A DataBoundLiteralControl(4, 3) holds four static pieces and three bound slots. It renders
    ''' static0, bound0, static1, bound1, static2, bound2, static3, which makes `&lt;img
    ''' class="StatusItem" src='[image]' data-pdcode='[PdCode]' title="Test Group" style='[style]'
    ''' /&gt;`. The three bound values are placed inside single-quoted attribute values.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control99() As System.Web.UI.DataBoundLiteralControl
        Dim literal As System.Web.UI.DataBoundLiteralControl = New System.Web.UI.DataBoundLiteralControl(4, 3)
        literal.TemplateControl = Me
        literal.SetStaticString(0, vbCrLf & "                                                <img class=""StatusItem"" src='")
        literal.SetStaticString(1, "' data-pdcode='")
        literal.SetStaticString(2, "'" & vbCrLf & "                                                        title=""Test Group"" style='")
        literal.SetStaticString(3, "' />" & vbCrLf & "                                                ")
        AddHandler literal.DataBinding, AddressOf Me.__DataBind__control99
        Return literal
    End Function

    ''' <summary>
    ''' Fills the three slots of the status icon from the bound row. For a row whose testGroup is
    ''' "Y", the src is ../Img/group.png and the style floats the icon with a 4-pixel left margin.
    ''' For any other value, the src is ../Img/NoImage16.png and the style is display:none, so the
    ''' image is present in the HTML but hidden.
    ''' </summary>
    Public Sub __DataBind__control99(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
        container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        ' IIf evaluates both branches before it chooses one. That has no side effect here, because
        ' both branches are string constants. The comparison with "Y" is late-bound between the
        ' column value and a string.
        target.SetDataBoundString(0, System.Convert.ToString(IIf(container.DataItem("testGroup") = "Y", "../Img/group.png", "../Img/NoImage16.png"), System.Globalization.CultureInfo.CurrentCulture))
        ' Places PdCode in the data-pdcode attribute so client-side code can read it from the
        ' icon.
        target.SetDataBoundString(1, System.Convert.ToString(container.DataItem("PdCode"), System.Globalization.CultureInfo.CurrentCulture))
        ' Uses the same testGroup test as the src slot, so the image choice and its visibility
        ' always agree.
        target.SetDataBoundString(2, System.Convert.ToString(IIf(container.DataItem("testGroup") = "Y", "vertical-align: middle;margin-left: 4px;float:left;", "display:none;"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds the "txtPdCode" hidden input. It carries the same PdCode as the icon's data-pdcode
    ''' attribute. Unlike the attribute, the input's value is posted back with the form.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control100() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "txtPdCode"
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control100
        Return hidden
    End Function

    ''' <summary>
    ''' Copies the row's "PdCode" column into txtPdCode, converted with the current culture.
    ''' </summary>
    Public Sub __DataBinding__control100(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        target.Value = System.Convert.ToString(container.DataItem("PdCode"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Item template for the Description column. It appends divItem, then the status-icon literal,
    ''' then txtPdCode. There is no whitespace literal between these three, so they render back to
    ''' back inside the cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control96(ByVal __ctrl As System.Web.UI.Control)
        Dim div97 As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim literal99 As System.Web.UI.DataBoundLiteralControl
        Dim hidden100 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        div97 = Me.__BuildControl__control97()
        parser.AddParsedSubObject(div97)
        literal99 = Me.__BuildControl__control99()
        parser.AddParsedSubObject(literal99)
        hidden100 = Me.__BuildControl__control100()
        parser.AddParsedSubObject(hidden100)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))
    End Sub

    ''' <summary>
    ''' Creates the visible "Description" column at 30% width. Its cells are built by
    ''' __BuildControl__control96, which shows the text, the group icon and the hidden PdCode.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control95() As System.Web.UI.WebControls.TemplateField
        Dim field As System.Web.UI.WebControls.TemplateField = New System.Web.UI.WebControls.TemplateField()
        field.ItemTemplate = New System.Web.UI.CompiledBindableTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control96), Nothing)
        field.HeaderStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left
        field.HeaderText = "Description"
        field.ItemStyle.Width = New System.Web.UI.WebControls.Unit(30.0R, System.Web.UI.WebControls.UnitType.Percentage)
        Return field
    End Function

    ''' <summary>
    ''' Creates a BoundField over "Description" with Visible set to False, so the column is not
    ''' rendered. The description shown on screen comes from the template column.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control101() As System.Web.UI.WebControls.BoundField
        Dim field As System.Web.UI.WebControls.BoundField = New System.Web.UI.WebControls.BoundField()
        field.DataField = "Description"
        field.HeaderStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left
        field.HeaderText = "Description"
        field.ItemStyle.Width = New System.Web.UI.WebControls.Unit(50.0R, System.Web.UI.WebControls.UnitType.Percentage)
        field.Visible = False
        Return field
    End Function

    ''' <summary>
    ''' A DataBoundLiteralControl(2, 1) that renders an indentation string, then the bound date
    ''' text, then a closing line break.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control105() As System.Web.UI.DataBoundLiteralControl
        Dim literal As System.Web.UI.DataBoundLiteralControl = New System.Web.UI.DataBoundLiteralControl(2, 1)
        literal.SetStaticString(0, vbCrLf & "                                                    ")
        literal.SetStaticString(1, vbCrLf & "                                                ")
        AddHandler literal.DataBinding, AddressOf Me.__DataBind__control105
        Return literal
    End Function

    ''' <summary>
    ''' Writes "ReqDate" using Convert.ToString with the current culture. A DateTime value is
    ''' therefore shown in the default long format of the request's culture, time portion included,
    ''' and not in a fixed pattern.
    ''' </summary>
    Public Sub __DataBind__control105(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
        container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        target.SetDataBoundString(0, System.Convert.ToString(container.DataItem("ReqDate"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds the "divDate" container, floated left, which clips overflowing date text. Its only
    ''' child is the ReqDate literal.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control104() As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim div As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
        div.TemplateControl = Me
        CType(div, System.Web.UI.IAttributeAccessor).SetAttribute("style", "float: left; text-overflow: ellipsis; overflow: hidden;")
        div.ID = "divDate"
        Dim literal105 As System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control105()
        Dim parser As System.Web.UI.IParserAccessor = div
        parser.AddParsedSubObject(literal105)
        Return div
    End Function

    ''' <summary>
    ''' Item template for the "Requested date" column. It places divDate between whitespace
    ''' literals.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control103(ByVal __ctrl As System.Web.UI.Control)
        Dim div104 As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        div104 = Me.__BuildControl__control104()
        parser.AddParsedSubObject(div104)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))
    End Sub

    ''' <summary>
    ''' Creates the "Requested date" template column at 15% width, with each cell built by
    ''' __BuildControl__control103.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control102() As System.Web.UI.WebControls.TemplateField
        Dim field As System.Web.UI.WebControls.TemplateField = New System.Web.UI.WebControls.TemplateField()
        field.ItemTemplate = New System.Web.UI.CompiledBindableTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control103), Nothing)
        field.HeaderStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left
        field.HeaderText = "Requested date"
        field.ItemStyle.Width = New System.Web.UI.WebControls.Unit(15.0R, System.Web.UI.WebControls.UnitType.Percentage)
        Return field
    End Function

    ''' <summary>
    ''' Builds the "hidCPT" hidden input. Here the ID is set before the type attribute; that order
    ''' has no effect on the result.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control108() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidden.TemplateControl = Me
        hidden.ID = "hidCPT"
        CType(hidden, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control108
        Return hidden
    End Function

    ''' <summary>
    ''' Copies the row's "CPT" column into hidCPT, so the value posts back with the form without
    ''' being shown.
    ''' </summary>
    Public Sub __DataBinding__control108(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        target.Value = System.Convert.ToString(container.DataItem("CPT"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Item template for the 1% column. Its only meaningful child is the hidCPT hidden input.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control107(ByVal __ctrl As System.Web.UI.Control)
        Dim hidden108 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                " & vbCrLf & "                                                "))
        hidden108 = Me.__BuildControl__control108()
        parser.AddParsedSubObject(hidden108)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))
    End Sub

    ''' <summary>
    ''' Creates a 1%-wide column with an empty header. It exists to carry the hidden CPT value in
    ''' each row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control106() As System.Web.UI.WebControls.TemplateField
        Dim field As System.Web.UI.WebControls.TemplateField = New System.Web.UI.WebControls.TemplateField()
        field.ItemTemplate = New System.Web.UI.CompiledBindableTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control107), Nothing)
        field.HeaderStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left
        field.HeaderText = ""
        field.ItemStyle.Width = New System.Web.UI.WebControls.Unit(1.0R, System.Web.UI.WebControls.UnitType.Percentage)
        Return field
    End Function

    ''' <summary>
    ''' Creates a BoundField over "Outlet" with Visible set to False, so it takes no rendered space
    ''' even though it declares a 15% width.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control109() As System.Web.UI.WebControls.BoundField
        Dim field As System.Web.UI.WebControls.BoundField = New System.Web.UI.WebControls.BoundField()
        field.DataField = "Outlet"
        field.HeaderStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left
        field.HeaderText = "Outlet"
        field.ItemStyle.Width = New System.Web.UI.WebControls.Unit(15.0R, System.Web.UI.WebControls.UnitType.Percentage)
        field.Visible = False
        Return field
    End Function

    ''' <summary>
    ''' A DataBoundLiteralControl(1, 1) that renders one static indentation string followed by the
    ''' bound value. No static string follows the value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control113() As System.Web.UI.DataBoundLiteralControl
        Dim literal As System.Web.UI.DataBoundLiteralControl = New System.Web.UI.DataBoundLiteralControl(1, 1)
        literal.SetStaticString(0, vbCrLf & "                                                    ")
        AddHandler literal.DataBinding, AddressOf Me.__DataBind__control113
        Return literal
    End Function

    ''' <summary>
    ''' Writes the row's "Rate" column into the literal's only bound slot, converted with the
    ''' current culture. For a decimal, the decimal separator therefore follows the request's
    ''' culture.
    ''' </summary>
    Public Sub __DataBind__control113(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
        container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        target.SetDataBoundString(0, System.Convert.ToString(container.DataItem("Rate"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

End Class
End Namespace
