Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class emr_ipinvestigation_aspx
    Inherits Global.EMR_IPInvestigation

    ''' <summary>
    ''' Copies the current row's "Plain" value into its hidden input when the grid binds. The row is
    ''' reached through BindingContainer, so this control must sit inside a data-bound row such as a
    ''' GridView row, or the cast to IDataItemContainer fails. Convert.ToString turns Nothing or
    ''' DBNull into an empty string, so a missing value leaves the field blank instead of throwing.
    ''' </summary>
    Public Sub __DataBinding__control145(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        ' DataItem("Plain") is resolved at run time, so the bound item must offer a string-keyed
        ' default indexer, such as a DataRowView. An item without a "Plain" entry throws while the
        ' row binds.
        target.Value = System.Convert.ToString(container.DataItem("Plain"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the "Yes" box of the IV Contrast row. It gets no DataBinding handler, so its checked
    ''' state is never set from the row here. Only the paired hidden field hdnIVContrast receives
    ''' the stored value.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control146() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ' The ID repeats in every grid row. Each row is its own naming container, so the IDs stay
        ' unique within their row.
        ctrl.ID = "chkIVContrastYes"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control147() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkIVContrastNo"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the hidden field that carries the row's stored IV Contrast value, next to the Yes and
    ''' No boxes of the same cell.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control148() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnIVContrast"
        ' The handler is attached before the control is returned. The grid's DataBind then fires
        ' it once for each row that this template instantiates.
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control148
        Return ctrl
    End Function

    ''' <summary>
    ''' Same pattern as the Plain handler, reading the "IVContrast" column. An empty or DBNull value
    ''' yields an empty string.
    ''' </summary>
    Public Sub __DataBinding__control148(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.Value = System.Convert.ToString(container.DataItem("IVContrast"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Rectal Contrast "Yes" box. Like the other checkboxes, it has no server-side binding.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control149() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkRectalContrastYes"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control150() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkRectalContrastNo"
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden field for the row's Rectal Contrast value. It is filled by __DataBinding__control151
    ''' during DataBind.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control151() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnRectalContrast"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control151
        Return ctrl
    End Function

    Public Sub __DataBinding__control151(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        ' Reads "RectalContrast" through the late-bound indexer, with the same rules for a missing
        ' column and a DBNull value as the Plain handler.
        target.Value = System.Convert.ToString(container.DataItem("RectalContrast"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control152() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkOralContrastYes"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control153() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkOralContrastNo"
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden field for the row's Oral Contrast value. It is the last control in the Oral Contrast
    ''' cell.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control154() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnOralContrast"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control154
        Return ctrl
    End Function

    Public Sub __DataBinding__control154(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        ' Fills the hidden field from the row's "OralContrast" column in the current culture. An
        ' empty or DBNull value becomes "".
        target.Value = System.Convert.ToString(container.DataItem("OralContrast"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the text content of the Mannitol textarea. The (1, 1) sizes give one static slot and
    ''' one data-bound slot, and only bound slot 0 is filled, by __DataBind__control156.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control156() As DataBoundLiteralControl
        Dim ctrl As New DataBoundLiteralControl(1, 1)
        AddHandler ctrl.DataBinding, AddressOf __DataBind__control156
        Return ctrl
    End Function

    Public Sub __DataBind__control156(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        ' The value is HTML-encoded because it is written as the textarea's raw content. For
        ' example, a stored "<b>" renders as "&lt;b&gt;", so it shows as typed and cannot end the
        ' textarea early.
        target.SetDataBoundString(0, System.Web.HttpUtility.HtmlEncode(System.Convert.ToString(container.DataItem("Mannitol"), System.Globalization.CultureInfo.CurrentCulture)))
    End Sub

    ''' <summary>
    ''' Builds the Mannitol textarea. Its initial text comes only from the data-bound literal added
    ''' as its child, not from a Value set here.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control155() As HtmlTextArea
        Dim ctrl As New HtmlTextArea()
        ctrl.ID = "txtMannitol"
        ' The 2000 limit is passed straight to the browser as an attribute. No server-side length
        ' check is done in this code.
        CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "2000")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 95%")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Dictionary ")
        Dim boundLiteral As DataBoundLiteralControl = __BuildControl__control156()
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        ' A textarea accepts only literal or data-bound literal children as its content. That is
        ' why the bound value is added as a child object rather than assigned to a property.
        parser.AddParsedSubObject(boundLiteral)
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the checklist details block. It alternates fixed markup literals with controls, and
    ''' each call's position sets the render order. Moving a control across a literal would place it
    ''' in a different table row or cell.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control142() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        ctrl.ID = "divraddetails"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding: 8px; border: 1px solid #d2cbcb;box-sizing: border-box;")
        ' These locals hold each built control only long enough to add it to the div. They are not
        ' stored in page fields.
        Dim plainYes, oralYes, oralNo As HtmlInputCheckBox
        Dim oralHidden As HtmlInputHidden
        Dim mannitolText As HtmlTextArea
        Dim plainNo As HtmlInputCheckBox
        Dim plainHidden As HtmlInputHidden
        Dim ivYes, ivNo As HtmlInputCheckBox
        Dim ivHidden As HtmlInputHidden
        Dim rectalYes, rectalNo As HtmlInputCheckBox
        Dim rectalHidden As HtmlInputHidden
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        ' Emits a stored block of static markup from the page's resources, with the numbers giving
        ' its offset and length. No literal in this method opens the table, row or cell that later
        ' literals close, so this block must supply that opening markup for the HTML to balance.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8413, 337, True))
        plainYes = __BuildControl__control143()
        parser.AddParsedSubObject(plainYes)
        ' The label's for attribute names the plain server ID. The rendered checkbox IDs inside a
        ' grid row are prefixed by the row's naming container.
        parser.AddParsedSubObject(New LiteralControl("<label for=""chkPlainYes"">Yes</label>" & vbCrLf & "                                                                    "))
        plainNo = __BuildControl__control144()
        parser.AddParsedSubObject(plainNo)
        parser.AddParsedSubObject(New LiteralControl("<label for=""chkPlainNo"">No</label>" & vbCrLf & "                                                                    "))
        ' The Plain hidden field ends the first row's value cell. It is bound from the "Plain"
        ' column by __DataBinding__control145.
        plainHidden = __BuildControl__control145()
        parser.AddParsedSubObject(plainHidden)
        ' Closes the Plain row and opens the IV Contrast row as three cells: caption, colon and
        ' value. Every following row repeats this layout.
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                                                </tr>" & vbCrLf & "                                                                <tr>" & vbCrLf & "                                                                    <td> IV Contrast</td><td>:</td><td>"))
        ivYes = __BuildControl__control146()
        parser.AddParsedSubObject(ivYes)
        parser.AddParsedSubObject(New LiteralControl("<label for=""chkIVContrastYes"">Yes</label>" & vbCrLf & "                                                                    "))
        ivNo = __BuildControl__control147()
        parser.AddParsedSubObject(ivNo)
        parser.AddParsedSubObject(New LiteralControl("<label for=""chkIVContrastNo"">No</label>" & vbCrLf & "                                                                    "))
        ' The hidden field comes after the Yes and No boxes, inside the same cell, before the
        ' literal that closes the row.
        ivHidden = __BuildControl__control148()
        parser.AddParsedSubObject(ivHidden)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                                                </tr>" & vbCrLf & "                                                                <tr>" & vbCrLf & "                                                                    <td> Rectal Contrast</td><td>:</td><td>"))
        rectalYes = __BuildControl__control149()
        parser.AddParsedSubObject(rectalYes)
        parser.AddParsedSubObject(New LiteralControl("<label for=""chkRectalContrastYes"">Yes</label>" & vbCrLf & "                                                                    "))
        rectalNo = __BuildControl__control150()
        parser.AddParsedSubObject(rectalNo)
        parser.AddParsedSubObject(New LiteralControl("<label for=""chkRectalContrastNo"">No</label>" & vbCrLf & "                                                                    "))
        rectalHidden = __BuildControl__control151()
        parser.AddParsedSubObject(rectalHidden)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                                                </tr>" & vbCrLf & "                                                                <tr>" & vbCrLf & "                                                                    <td> Oral Contrast</td><td>:</td><td>"))
        oralYes = __BuildControl__control152()
        parser.AddParsedSubObject(oralYes)
        parser.AddParsedSubObject(New LiteralControl("<label for=""chkOralContrastYes"">Yes</label>" & vbCrLf & "                                                                    "))
        oralNo = __BuildControl__control153()
        parser.AddParsedSubObject(oralNo)
        parser.AddParsedSubObject(New LiteralControl("<label for=""chkOralContrastNo"">No</label>" & vbCrLf & "                                                                    "))
        oralHidden = __BuildControl__control154()
        parser.AddParsedSubObject(oralHidden)
        ' The Mannitol row holds a free-text textarea instead of a Yes/No pair and a hidden field.
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                                                </tr>" & vbCrLf & "                                                                <tr>" & vbCrLf & "                                                                    <td> Mannitol</td> <td>:</td> <td>"))
        mannitolText = __BuildControl__control155()
        parser.AddParsedSubObject(mannitolText)
        ' Closes the last row and the table that the resource block opened. The details div itself
        ' is closed when it renders, not by this literal.
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                                                </tr>" & vbCrLf & "                " & vbCrLf & "                                                                </table>" & vbCrLf & "                                                            "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the Clear button. With type "button" it does not submit the form, and no server click
    ''' handler is attached here.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control157() As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        ctrl.ID = "Button1"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.Value = "Clear"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton btnCheckListClear")
        ' display:none keeps Clear hidden when the page first renders. Only the OK button is
        ' visible.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 80px;display:none;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the OK button. It carries the btnCheckListOK class and, like Clear, has no
    ''' server-side click handler in this code.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control158() As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        ctrl.ID = "Button2"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.Value = "OK"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton btnCheckListOK")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 80px;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the outer checklist panel: a header, the details block, fixed markup, and then the
    ''' Clear and OK buttons. The inline display:none hides the whole panel at first, and z-index
    ''' 1000 stacks it above the surrounding content when shown.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control140() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        ctrl.TemplateControl = Me
        ctrl.ID = "divRadChecklist"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display:none; z-index: 1000;")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "divRadChecklist LGBorder ")
        Dim header, details As HtmlGenericControl
        Dim clearButton, okButton As HtmlInputButton
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        header = __BuildControl__control141()
        parser.AddParsedSubObject(header)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        details = __BuildControl__control142()
        parser.AddParsedSubObject(details)
        ' Another stored markup block from the page's resources, placed between the details table
        ' and the two buttons.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8750, 303, True))
        clearButton = __BuildControl__control157()
        parser.AddParsedSubObject(clearButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        okButton = __BuildControl__control158()
        parser.AddParsedSubObject(okButton)
        parser.AddParsedSubObject(New LiteralControl("                        " & vbCrLf & "                                                                " & vbCrLf & "                                                            </div>" & vbCrLf & "                                                        "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Template method called once for each grid row. It fills that row's container with two image
    ''' buttons and a fresh checklist panel, so every row owns its own copies of all these controls.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control137(ByVal ctrl As Control)
        Dim firstImage, secondImage As ImageButton
        Dim checklist As HtmlGenericControl
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        firstImage = __BuildControl__control138()
        parser.AddParsedSubObject(firstImage)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                     "))
        secondImage = __BuildControl__control139()
        parser.AddParsedSubObject(secondImage)
        parser.AddParsedSubObject(New LiteralControl("   " & vbCrLf & "                                                        "))
        checklist = __BuildControl__control140()
        parser.AddParsedSubObject(checklist)
        parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "                                            "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control136() As TemplateField
        Dim field As New TemplateField()
        ' Passing Nothing as the extract method means the template returns no values for two-way
        ' binding. The checklist fields are only written out from the data, one way.
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control137), Nothing)
        Return field
    End Function

    ''' <summary>
    ''' Adds the grid's 13 columns in display order. Eleven are template fields, and the fourth and
    ''' seventh are bound fields. The checklist template from __BuildControl__control136 is the
    ''' last, rightmost column.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control69(ByVal columns As DataControlFieldCollection)
        Dim field1 As TemplateField = __BuildControl__control70()
        columns.Add(field1)
        Dim field10, field11, field12, field13 As TemplateField
        Dim field2 As TemplateField = __BuildControl__control92()
        columns.Add(field2)
        Dim field3 As TemplateField = __BuildControl__control95()
        columns.Add(field3)
        Dim field4 As BoundField = __BuildControl__control101()
        columns.Add(field4)
        Dim field5 As TemplateField = __BuildControl__control102()
        columns.Add(field5)
        Dim field6 As TemplateField = __BuildControl__control106()
        columns.Add(field6)
        Dim field7 As BoundField = __BuildControl__control109()
        columns.Add(field7)
        Dim field8 As TemplateField = __BuildControl__control110()
        columns.Add(field8)
        Dim field9 As TemplateField = __BuildControl__control116()
        columns.Add(field9)
        field10 = __BuildControl__control121()
        columns.Add(field10)
        field11 = __BuildControl__control125()
        columns.Add(field11)
        field12 = __BuildControl__control132()
        columns.Add(field12)
        field13 = __BuildControl__control136()
        columns.Add(field13)
    End Sub

    ''' <summary>
    ''' Builds the item grid, stores it in the grdItem field and configures it. Header style, row
    ''' style and columns are applied last, in that order.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlgrdItem() As GridView
        Dim grid As New GridView()
        ' The page field is set before any configuring, so page code that refers to grdItem gets
        ' this same instance.
        grdItem = grid
        grid.TemplateControl = Me
        ' The skin is applied before the explicit settings below. Those settings therefore
        ' override any values the skin supplies.
        grid.ApplyStyleSheetSkin(Me)
        grid.ID = "grdItem"
        grid.CssClass = "TableData FS11 TableDataHover"
        ' The header row still renders when the data source has zero rows.
        grid.ShowHeaderWhenEmpty = True
        grid.BorderWidth = New Unit(0.0, UnitType.Pixel)
        grid.Width = New Unit(100.0, UnitType.Percentage)
        grid.AutoGenerateColumns = False
        grid.CellSpacing = 0
        grid.CellPadding = 2
        grid.BorderStyle = BorderStyle.None
        __BuildControl__control67(grid.HeaderStyle)
        __BuildControl__control68(grid.RowStyle)
        __BuildControl__control69(grid.Columns)
        Return grid
    End Function

    ''' <summary>
    ''' The page-level hidden fields from here down sit outside the grid, so each exists once per
    ''' page and is reached through its field, such as hidProStatus.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhidProStatus() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidProStatus = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidProStatus"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtOtherInvgst() As HtmlTextArea
        Dim ctrl As New HtmlTextArea()
        txtOtherInvgst = ctrl
        ctrl.TemplateControl = Me
        ctrl.Name = "txtOtherInvgst"
        ctrl.Rows = 3
        ' The 3000 limit is a browser attribute only. The inline style also fixes the height at
        ' 30px and blocks resizing.
        CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "3000")
        ctrl.ID = "txtOtherInvgst"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%; height: 30px; max-height: 30px; max-width: 1200px;resize:none;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnOpnKey() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnOpnKey = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnOpnKey"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnInsuranceNo() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnInsuranceNo = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnInsuranceNo"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnSchemeCode() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnSchemeCode = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnSchemeCode"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnRoomCode() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnRoomCode = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnRoomCode"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnCVSlno() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnCVSlno = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnCVSlno"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnTRSlno() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnTRSlno = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnTRSlno"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnBedCode() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnBedCode = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnBedCode"
        Return ctrl
    End Function

    ''' <summary>
    ''' List option with value "L" and text Routine. The value is what posts back, and the text is
    ''' what the user sees.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control159() As ListItem
        Dim item As New ListItem()
        item.Value = "L"
        item.Text = "Routine"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control160() As ListItem
        Dim item As New ListItem()
        item.Value = "H"
        item.Text = "Urgent"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control161() As ListItem
        Dim item As New ListItem()
        item.Value = "S"
        item.Text = "Stat"
        Return item
    End Function

    ''' <summary>
    ''' Builds the priority drop-down with options in the order Routine ("L"), Urgent ("H") and Stat
    ''' ("S"). No item is marked selected here, so the first, Routine, is the one shown until other
    ''' code selects another.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldpSelect() As HtmlSelect
        Dim ctrl As New HtmlSelect()
        dpSelect = ctrl
        ctrl.TemplateControl = Me
        ctrl.Name = "select"
        ctrl.ID = "dpSelect"
        Dim routineItem As ListItem = __BuildControl__control159()
        Dim urgentItem, statItem As ListItem
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(routineItem)
        urgentItem = __BuildControl__control160()
        parser.AddParsedSubObject(urgentItem)
        statItem = __BuildControl__control161()
        parser.AddParsedSubObject(statItem)
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the unbilled amount label. Its literal child "0.00" becomes the label's Text, so the
    ''' page shows 0.00 until other code assigns a new value.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControllblUnbilledAmt() As Label
        Dim ctrl As New Label()
        lblUnbilledAmt = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblUnbilledAmt"
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl("0.00"))
        Return ctrl
    End Function

End Class
End Namespace
