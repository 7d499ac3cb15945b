Namespace ASP
Partial Public Class emr_ipinvestigation_aspx
    Inherits Global.EMR_IPInvestigation

    ''' <summary>
    ''' Runs when the literal built for this slot raises DataBinding, once for each row copy of the
    ''' template. The sender is that row's copy, so the two values written here belong to that row
    ''' only.
    ''' </summary>
    Public Sub __DataBind__control28(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
        ' The cast throws InvalidCastException if the literal's BindingContainer does not
        ' implement IDataItemContainer. The literal must therefore be instantiated inside a
        ' data-bound template, where DataItem is the current record.
        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        ' Slot 0 receives the image path, and the tests run in a fixed order: Scheme = "I" wins,
        ' then Scheme = "Y", and only then Template = "Y". For example, Scheme "Y" with Template
        ' "Y" gives ../Img/Scheme.png. Scheme "N" with Template "Y" gives ../Img/Template.png.
        ' Anything else gives ../Img/NoImage16.png.
        target.SetDataBoundString(0, System.Convert.ToString(IIf(Container.DataItem("Scheme") = "I", "../Img/Umbrella.png", IIf(Container.DataItem("Scheme") = "Y", "../Img/Scheme.png", IIf(Container.DataItem("Template") = "Y", "../Img/Template.png", "../Img/NoImage16.png"))), System.Globalization.CultureInfo.CurrentCulture))
        ' Slot 1 receives the title text and checks only Scheme. A row that reaches the
        ' Template.png image, such as Scheme "N" with Template "Y", therefore gets an empty title.
        ' Keep these branches aligned with slot 0 when adding a new Scheme code.
        target.SetDataBoundString(1, System.Convert.ToString(IIf(Container.DataItem("Scheme") = "I", "Under Insurance", IIf(Container.DataItem("Scheme") = "Y", "Under Scheme", "")), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Creates the hidden input for the Scheme code. The item template builder calls this once per
    ''' template instantiation, so each row gets its own new instance.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control29() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        ' Records this page as the template control that owns the input, matching the other
        ' controls built in this class.
        ctrl.TemplateControl = Me
        ctrl.Attributes("type") = "hidden"
        ' The ID is the same in every row. When the hosting row is a naming container, as grid
        ' rows are, the rendered name is made unique per row, and server code locates the field
        ' with FindControl("txtScheme") on that row.
        ctrl.ID = "txtScheme"
        ' The value is filled only when DataBind runs on the row. Without a rebind, the field
        ' keeps whatever ASP.NET restores for it on postback.
        AddHandler ctrl.DataBinding, New System.EventHandler(AddressOf Me.__DataBinding__control29)

        Return ctrl
    End Function

    ''' <summary>
    ''' Copies the row's Scheme column into the hidden input. Client or server code can then read
    ''' the same code that chose the image and title above.
    ''' </summary>
    Public Sub __DataBinding__control29(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        ' Convert.ToString yields an empty string for Nothing or DBNull, so a null Scheme produces
        ' an empty field. Other values are stored as their culture-formatted text, for example "I"
        ' stays "I".
        target.Value = System.Convert.ToString(Container.DataItem("Scheme"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the per-row hidden input that carries the ApprovalRequired flag. It follows the same
    ''' pattern as txtScheme: new instance, fixed ID, and a DataBinding handler.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control30() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl.TemplateControl = Me
        ctrl.Attributes("type") = "hidden"
        ctrl.ID = "txtApprovalRequired"
        AddHandler ctrl.DataBinding, New System.EventHandler(AddressOf Me.__DataBinding__control30)

        Return ctrl
    End Function

    Public Sub __DataBinding__control30(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        ' This is the same ApprovalRequired column that the approval image literal compares to
        ' "Y". The raw flag kept here lets later code repeat that test without the data item.
        target.Value = System.Convert.ToString(Container.DataItem("ApprovalRequired"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the per-row hidden input for the OutletCode column.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control31() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl.TemplateControl = Me
        ctrl.Attributes("type") = "hidden"
        ctrl.ID = "txtOutletCode"
        AddHandler ctrl.DataBinding, New System.EventHandler(AddressOf Me.__DataBinding__control31)

        Return ctrl
    End Function

    Public Sub __DataBinding__control31(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        ' The OutletCode value is stored as text and is empty when the column is null.
        target.Value = System.Convert.ToString(Container.DataItem("OutletCode"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the per-row hidden input txtProcName, bound to the PROCNAME column.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control32() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl.TemplateControl = Me
        ctrl.Attributes("type") = "hidden"
        ctrl.ID = "txtProcName"
        AddHandler ctrl.DataBinding, New System.EventHandler(AddressOf Me.__DataBinding__control32)

        Return ctrl
    End Function

    Public Sub __DataBinding__control32(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        ' The column is looked up by the name "PROCNAME" exactly as written here. Renaming the
        ' column in the data source requires changing this string.
        target.Value = System.Convert.ToString(Container.DataItem("PROCNAME"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the per-row hidden input hidPdCode for the PdCode column.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control33() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl.TemplateControl = Me
        ctrl.Attributes("type") = "hidden"
        ctrl.ID = "hidPdCode"
        AddHandler ctrl.DataBinding, New System.EventHandler(AddressOf Me.__DataBinding__control33)

        Return ctrl
    End Function

    Public Sub __DataBinding__control33(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        ' Stores the row's PdCode as text. It is empty when the column is null.
        target.Value = System.Convert.ToString(Container.DataItem("PdCode"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the per-row hidden input hdnReportType for the ReportType column.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control34() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl.TemplateControl = Me
        ctrl.Attributes("type") = "hidden"
        ctrl.ID = "hdnReportType"
        AddHandler ctrl.DataBinding, New System.EventHandler(AddressOf Me.__DataBinding__control34)

        Return ctrl
    End Function

    Public Sub __DataBinding__control34(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        target.Value = System.Convert.ToString(Container.DataItem("ReportType"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the per-row hidden input hdnTemplate for the Template column.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control35() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl.TemplateControl = Me
        ctrl.Attributes("type") = "hidden"
        ctrl.ID = "hdnTemplate"
        AddHandler ctrl.DataBinding, New System.EventHandler(AddressOf Me.__DataBinding__control35)

        Return ctrl
    End Function

    Public Sub __DataBinding__control35(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        ' This is the same Template column that chooses Template.png in the scheme image when
        ' Scheme is neither "I" nor "Y".
        target.Value = System.Convert.ToString(Container.DataItem("Template"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the per-row hidden input hdnChecklistItem. Its ID differs from its source column,
    ''' pgc_OrderChecklist.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control36() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl.TemplateControl = Me
        ctrl.Attributes("type") = "hidden"
        ctrl.ID = "hdnChecklistItem"
        AddHandler ctrl.DataBinding, New System.EventHandler(AddressOf Me.__DataBinding__control36)

        Return ctrl
    End Function

    Public Sub __DataBinding__control36(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        ' The field name and the column name do not match, so search for pgc_OrderChecklist, not
        ' hdnChecklistItem, when tracing where this data comes from.
        target.Value = System.Convert.ToString(Container.DataItem("pgc_OrderChecklist"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the per-row hidden input hdnChecklistmandatItem, fed from the pgc_checklistmandat
    ''' column.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control37() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl.TemplateControl = Me
        ctrl.Attributes("type") = "hidden"
        ctrl.ID = "hdnChecklistmandatItem"
        AddHandler ctrl.DataBinding, New System.EventHandler(AddressOf Me.__DataBinding__control37)

        Return ctrl
    End Function

    Public Sub __DataBinding__control37(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        ' The column name is spelled "pgc_checklistmandat" here. It must match the data source
        ' exactly, or the lookup fails when binding.
        target.Value = System.Convert.ToString(Container.DataItem("pgc_checklistmandat"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the per-row hidden input hdntestGroupItem, fed from the testGroup column.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control38() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl.TemplateControl = Me
        ctrl.Attributes("type") = "hidden"
        ctrl.ID = "hdntestGroupItem"
        AddHandler ctrl.DataBinding, New System.EventHandler(AddressOf Me.__DataBinding__control38)

        Return ctrl
    End Function

    Public Sub __DataBinding__control38(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        target.Value = System.Convert.ToString(Container.DataItem("testGroup"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Fills one instance of the item template. It receives the container created for a row and
    ''' adds the scheme image literal, followed by ten hidden inputs, in a fixed order. The order of
    ''' AddParsedSubObject calls is the order in which the children render.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control27(ByVal __ctrl As System.Web.UI.Control)

        ' AddParsedSubObject is reached through IParserAccessor, which adds each child to the
        ' container's Controls collection in call order.
        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

        Dim ctrl As System.Web.UI.DataBoundLiteralControl
        ' The literal is added first, so the scheme image precedes all hidden inputs in the cell.
        ctrl = Me.__BuildControl__control28

        __parser.AddParsedSubObject(ctrl)

        Dim ctrl1 As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl1 = Me.__BuildControl__control29

        __parser.AddParsedSubObject(ctrl1)
        ' Each literal in this sequence carries only a line break and indentation. The hidden
        ' inputs around it render nothing visible, so these literals affect only the markup
        ' layout.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                "))
        Dim ctrl2 As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl2 = Me.__BuildControl__control30

        __parser.AddParsedSubObject(ctrl2)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                "))
        Dim ctrl3 As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl3 = Me.__BuildControl__control31

        __parser.AddParsedSubObject(ctrl3)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                "))
        Dim ctrl4 As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl4 = Me.__BuildControl__control32

        __parser.AddParsedSubObject(ctrl4)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                "))
        Dim ctrl5 As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl5 = Me.__BuildControl__control33

        __parser.AddParsedSubObject(ctrl5)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                "))
        Dim ctrl6 As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl6 = Me.__BuildControl__control34

        __parser.AddParsedSubObject(ctrl6)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                "))
        Dim ctrl7 As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl7 = Me.__BuildControl__control35

        __parser.AddParsedSubObject(ctrl7)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                "))
        Dim ctrl8 As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl8 = Me.__BuildControl__control36

        __parser.AddParsedSubObject(ctrl8)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                "))
        Dim ctrl9 As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl9 = Me.__BuildControl__control37

        __parser.AddParsedSubObject(ctrl9)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                "))
        Dim ctrl10 As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl10 = Me.__BuildControl__control38

        __parser.AddParsedSubObject(ctrl10)
        ' The final literal uses a shorter indentation and closes the sequence. It is whitespace
        ' only.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            "))
    End Sub

    ''' <summary>
    ''' Creates the grid column that shows the scheme image and holds the per-row hidden fields. The
    ''' header comes from the control26 builder and the cells come from the item template filled
    ''' above.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control25() As System.Web.UI.WebControls.TemplateField

        Dim ctrl As New System.Web.UI.WebControls.TemplateField

        ctrl.HeaderTemplate = New System.Web.UI.CompiledTemplateBuilder(AddressOf __BuildControl__control26)

        ' The extract callback is Nothing, so no two-way bound values are collected from this
        ' column. Code reads the hidden fields itself, per row, by ID.
        ctrl.ItemTemplate = New System.Web.UI.CompiledBindableTemplateBuilder(AddressOf __BuildControl__control27, Nothing)
        ctrl.HeaderStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left
        ctrl.HeaderText = ""
        ' The item cells are fixed at 150 pixels wide. The header is left-aligned with empty
        ' HeaderText.
        ctrl.ItemStyle.Width = New System.Web.UI.WebControls.Unit(150.0R, System.Web.UI.WebControls.UnitType.Pixel)
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the approval image literal. Its output interleaves three static strings with two data
    ''' slots: static0, slot0, static1, slot1, static2. The result is one img tag whose src and
    ''' title come from the data.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control41() As System.Web.UI.DataBoundLiteralControl

        ' The constructor arguments, 3 static strings and 2 data-bound strings, must match the
        ' indexes used below. SetStaticString uses 0 to 2 and SetDataBoundString uses 0 to 1.
        Dim ctrl As New System.Web.UI.DataBoundLiteralControl(3, 2)

        ctrl.TemplateControl = Me

        ctrl.SetStaticString(0, "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                <img src='")
        ctrl.SetStaticString(1, "'" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                    title=""")
        ctrl.SetStaticString(2, """" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                    style=""float: left"" />" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            ")

        ' The handler fills both slots each time the row binds. Until then, the slots render
        ' empty.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control41
        Return ctrl
    End Function

    Public Sub __DataBind__control41(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        ' Only the exact value "Y" counts. For ApprovalRequired "Y", the tag becomes `<img
        ' src='../Img/ApprovalReq.png' title="Approval Required" style="float: left" />`. Any
        ' other value gives NoImage16.png with an empty title.
        target.SetDataBoundString(0, System.Convert.ToString(IIf(Container.DataItem("ApprovalRequired") = "Y", "../Img/ApprovalReq.png", "../Img/NoImage16.png"), System.Globalization.CultureInfo.CurrentCulture))
        target.SetDataBoundString(1, System.Convert.ToString(IIf(Container.DataItem("ApprovalRequired") = "Y", "Approval Required", ""), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Fills one instance of the approval column's item template with its single image literal.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control40(ByVal __ctrl As System.Web.UI.Control)

        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

        Dim ctrl As System.Web.UI.DataBoundLiteralControl
        ctrl = Me.__BuildControl__control41

        __parser.AddParsedSubObject(ctrl)
    End Sub

    ''' <summary>
    ''' Creates the approval image column. It has no HeaderTemplate, so the header cell shows the
    ''' empty HeaderText. Like the scheme column, it is 150 pixels wide and left-aligned.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control39() As System.Web.UI.WebControls.TemplateField

        Dim ctrl As New System.Web.UI.WebControls.TemplateField

        ctrl.ItemTemplate = New System.Web.UI.CompiledBindableTemplateBuilder(AddressOf __BuildControl__control40, Nothing)
        ctrl.HeaderStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left
        ctrl.HeaderText = ""
        ctrl.ItemStyle.Width = New System.Web.UI.WebControls.Unit(150.0R, System.Web.UI.WebControls.UnitType.Pixel)
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the literal for the description text. Two whitespace-only static strings surround a
    ''' single data slot.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control45() As System.Web.UI.DataBoundLiteralControl

        ' The constructor takes 2 static strings and 1 data-bound string, matching indexes 0 to 1
        ' and 0 below.
        Dim ctrl As New System.Web.UI.DataBoundLiteralControl(2, 1)

        ctrl.SetStaticString(0, "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                    ")
        ctrl.SetStaticString(1, "                                                                    " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                ")

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control45
        Return ctrl
    End Function

    Public Sub __DataBind__control45(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        ' Writes the row's Description column as text between the whitespace strings. A null
        ' Description gives an empty div.
        target.SetDataBoundString(0, System.Convert.ToString(Container.DataItem("Description"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds the div that holds the description. The description literal is its only child.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control44() As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl
        ctrl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")

        ctrl.TemplateControl = Me
        ' The inline style clips overflowing text, marks the cut with an ellipsis where the
        ' browser applies one, floats left, and limits the width to 80 percent of the cell.
        ctrl.Attributes("style") = "text-overflow: ellipsis; overflow: hidden; float: left;width:80%;"
        ' Like the hidden inputs, the ID divItem repeats in every row and is scoped by the row's
        ' naming container.
        ctrl.ID = "divItem"

        ctrl.Attributes("class") = "ClsDescription"

        Dim ctrl1 As System.Web.UI.DataBoundLiteralControl
        ctrl1 = Me.__BuildControl__control45

        ' The description literal is added as the div's child, so the text renders inside the
        ' clipped box.
        Dim __parser As System.Web.UI.IParserAccessor = CType(ctrl, System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(ctrl1)

        Return ctrl
    End Function

    ''' <summary>
    ''' Builds a literal that renders two img tags from ten static strings and nine data slots. The
    ''' first tag, class StatusItem, takes slot 0 as src, slot 1 as data-pdcode and slot 2 as the
    ''' style. The second tag, class Favourites, takes slots 3 to 6 as data-pdcode, data-cocode,
    ''' data-rccode and data-fav, slot 7 as src and slot 8 as title.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control46() As System.Web.UI.DataBoundLiteralControl

        ' The constructor takes 10 static strings and 9 data-bound strings. Static indexes 0 to 9
        ' and data indexes 0 to 8 must stay within these counts.
        Dim ctrl As New System.Web.UI.DataBoundLiteralControl(10, 9)

        ctrl.TemplateControl = Me

        ctrl.SetStaticString(0, "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                <img class=""StatusItem"" src='")
        ctrl.SetStaticString(1, "' data-pdcode='")
        ' The first image always has the title "Test Group". Only its source, its pdcode attribute
        ' and its inline style vary per row.
        ctrl.SetStaticString(2, "'" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                        title=""Test Group"" style='")
        ' The second image's data attributes give client script the row's codes and favourite
        ' state, so they can be read without a server round trip.
        ctrl.SetStaticString(3, "' />" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                <img class=""Favourites"" data-pdcode='")
        ctrl.SetStaticString(4, "' data-cocode='")
        ctrl.SetStaticString(5, "' data-rccode='")
        ctrl.SetStaticString(6, "' data-fav='")
        ctrl.SetStaticString(7, "'" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                    src='")
        ctrl.SetStaticString(8, "'" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                    title=""")
        ' The Favourites image floats right and shows a pointer cursor, which marks it as
        ' clickable.
        ctrl.SetStaticString(9, """" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                    style=""float: right; cursor: pointer;"" />" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                ")

        ' The attached handler fills all nine slots when the row binds.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control46
        Return ctrl
    End Function

End Class
End Namespace
