' Builds part of the page's server control tree: a conditionally refreshed UpdatePanel whose
' template lays out a type row, option controls, hidden state fields, mapping messages and add
' buttons around a nested UpdatePanel, plus a legend block and a set of hidden fields filled from
' a bound data item. Each builder creates one control, sets its ID and attributes, and returns it
' to a caller that appends it in render order with AddParsedSubObject. Controls the page reads
' directly are also stored in page fields at creation. Static markup between controls is either an
' inline literal or a slice of the page resource read by offset and length. The template body and
' the DataBinding handlers run later, when the panel instantiates its content and when DataBind
' reaches each data item container.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    Partial Public Class emr_ipinvestigation_aspx
        Inherits Global.EMR_IPInvestigation

        ''' <summary>
        ''' Content template of UpdatePanel1, run when the panel instantiates its template rather
        ''' than when the panel object is built. Children are appended strictly in the order below,
        ''' and that order is the rendered HTML order, so moving a call moves the element on the
        ''' page. The resource slices chain end to end: 849+386=1235, 1235+638=1873, 1873+496=2369,
        ''' 2369+986=3355, 3355+504=3859 and 3859+982=4841. Any edit that changes one slice's length
        ''' shifts every later offset, including those used by the legend builders below.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control4(ByVal container As Control)
            Dim typeRow As HtmlTableRow
            Dim alertMessageDiv As HtmlGenericControl
            Dim addUnmappedButton As HtmlInputButton
            Dim unmappedMessageDiv As HtmlGenericControl
            Dim addMappedButton As HtmlInputButton
            Dim innerPanel As UpdatePanel
            Dim closeButton As ImageButton
            Dim showAllCheck As HtmlInputCheckBox
            Dim templateItemsDiv As HtmlGenericControl
            Dim changedField, inSchemeCheckField, mapBoolField, setMappingField, showDescField As HtmlInputHidden
            ' Going through IParserAccessor lets each AddParsedSubObject call add the child to the
            ' container's Controls collection, just as parsed markup would.
            Dim parser As IParserAccessor = container
            ' Opens the divtype div and its table. Both the div and the divInvgst div opened later
            ' are closed by the final literal of this method.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    <div id=""divtype"">" & vbCrLf & "                                        <table  width=""100%"" border=""0"" cellspacing=""0"" cellpadding=""5"">" & vbCrLf & "                                            "))
            typeRow = __BuildControltrradiotype()
            parser.AddParsedSubObject(typeRow)
            ' fAsciiOnly is True, so the resource slice is read as single-byte text. Its offset
            ' and length have to match the stored resource exactly, or the emitted markup is cut
            ' off or overlaps the neighbouring slice.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(849, 386, True))
            closeButton = __BuildControlbtnclosedosage()
            parser.AddParsedSubObject(closeButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            showAllCheck = __BuildControlchkShowAll()
            parser.AddParsedSubObject(showAllCheck)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1235, 638, True))
            templateItemsDiv = __BuildControldivTemplateItems()
            parser.AddParsedSubObject(templateItemsDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            ' Five hidden inputs follow back to back. They carry page state between the browser
            ' and the server across partial postbacks of this panel.
            changedField = __BuildControlhdnChanged()
            parser.AddParsedSubObject(changedField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            inSchemeCheckField = __BuildControlhdnInSchemeCheck()
            parser.AddParsedSubObject(inSchemeCheckField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    " & vbCrLf & "                                    "))
            mapBoolField = __BuildControlhdnICDProMapBool()
            parser.AddParsedSubObject(mapBoolField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            setMappingField = __BuildControlhdnSetICDMapping()
            parser.AddParsedSubObject(setMappingField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            showDescField = __BuildControlhdnShowDesc()
            parser.AddParsedSubObject(showDescField)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1873, 496, True))
            alertMessageDiv = __BuildControlpICDMapAlertMessage()
            parser.AddParsedSubObject(alertMessageDiv)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2369, 986, True))
            addUnmappedButton = __BuildControlbtnAddUnmappedICDProc()
            parser.AddParsedSubObject(addUnmappedButton)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3355, 504, True))
            unmappedMessageDiv = __BuildControlpTemplateUnmappedICDProMsg()
            parser.AddParsedSubObject(unmappedMessageDiv)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3859, 982, True))
            addMappedButton = __BuildControlbtnAddTempMappedIcdPro()
            parser.AddParsedSubObject(addMappedButton)
            ' divInvgst has a fixed 160px height with vertical overflow hidden, so content taller
            ' than that is clipped rather than scrolled unless the style is changed on the client.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    " & vbCrLf & "                                    <div id=""divInvgst"" style=""height: 160px; overflow-y: hidden;"">" & vbCrLf & "                                        "))
            ' UpdatePanel3 sits inside UpdatePanel1. Whenever UpdatePanel1 is refreshed, the
            ' nested panel is re-rendered with it, but a refresh of UpdatePanel3 alone leaves this
            ' outer content untouched.
            innerPanel = __BuildControlUpdatePanel3()
            parser.AddParsedSubObject(innerPanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </div>" & vbCrLf & "                                    </div>" & vbCrLf & "                                "))
        End Sub

        ''' <summary>
        ''' Async trigger on btnSearch's ServerClick event. The ControlID is resolved by string when
        ''' the panel initializes its triggers, so renaming the button without updating this string
        ''' makes the trigger fail to find its control.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control64() As AsyncPostBackTrigger
            Dim result As AsyncPostBackTrigger
            Dim trigger As New AsyncPostBackTrigger()
            trigger.ControlID = "btnSearch"
            trigger.EventName = "ServerClick"
            result = trigger
            Return result
        End Function

        ''' <summary>
        ''' Async trigger on chkDispAll's CheckedChanged event. A change in the checkbox refreshes
        ''' UpdatePanel1 only if the checkbox actually posts back when toggled.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control65() As AsyncPostBackTrigger
            Dim result As AsyncPostBackTrigger
            Dim trigger As New AsyncPostBackTrigger()
            trigger.ControlID = "chkDispAll"
            trigger.EventName = "CheckedChanged"
            result = trigger
            Return result
        End Function

        ''' <summary>
        ''' Async trigger on btSave's Click event, so saving refreshes this panel by partial
        ''' postback instead of reloading the whole page.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control66() As AsyncPostBackTrigger
            Dim result As AsyncPostBackTrigger
            Dim trigger As New AsyncPostBackTrigger()
            trigger.ControlID = "btSave"
            trigger.EventName = "Click"
            result = trigger
            Return result
        End Function

        ''' <summary>
        ''' Registers all three triggers on the panel's collection. Each one is a separate object
        ''' created by its own builder, so none of them is shared between panels.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control63(ByVal triggers As UpdatePanelTriggerCollection)
            Dim searchTrigger As AsyncPostBackTrigger = __BuildControl__control64()
            triggers.Add(searchTrigger)
            Dim displayAllTrigger As AsyncPostBackTrigger = __BuildControl__control65()
            triggers.Add(displayAllTrigger)
            Dim saveTrigger As AsyncPostBackTrigger = __BuildControl__control66()
            triggers.Add(saveTrigger)
        End Sub

        ''' <summary>
        ''' Creates UpdatePanel1 and stores it in the page field before configuring it, so page code
        ''' can call Update on it. With UpdateMode Conditional, the panel re-renders on an async
        ''' postback only when one of its triggers fires, a child control posts back, or Update is
        ''' called. Postbacks from other panels leave its content as the browser already has it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            Dim result As UpdatePanel
            Dim panel As New UpdatePanel()
            UpdatePanel1 = panel
            panel.TemplateControl = Me
            ' The template is wrapped in a CompiledTemplateBuilder, so __BuildControl__control4
            ' runs once each time the panel instantiates its content, not here.
            panel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control4))
            panel.ID = "UpdatePanel1"
            panel.UpdateMode = UpdatePanelUpdateMode.Conditional
            __BuildControl__control63(panel.Triggers)
            result = panel
            Return result
        End Function

        ''' <summary>
        ''' Legend sub-block nested inside divInvestigationLegend. Its single resource slice starts
        ''' at 4841, exactly where the template's last slice ends (3859+982).
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivLegendICDMap() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim legendDiv As New HtmlGenericControl("div")
            divLegendICDMap = legendDiv
            ' The class is set through IAttributeAccessor because HtmlGenericControl passes
            ' arbitrary attributes straight into the rendered tag.
            CType(legendDiv, IAttributeAccessor).SetAttribute("class", "InvLegend")
            legendDiv.ID = "divLegendICDMap"
            Dim parser As IParserAccessor = legendDiv
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4841, 257, True))
            result = legendDiv
            Return result
        End Function

        ''' <summary>
        ''' Outer legend container. It emits the slice at 5098 (4841+257, right after the nested
        ''' legend's slice) with length 2073, then appends divLegendICDMap, so the nested legend
        ''' renders after that static markup.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivInvestigationLegend() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim legendDiv As New HtmlGenericControl("div")
            divInvestigationLegend = legendDiv
            legendDiv.TemplateControl = Me
            legendDiv.ID = "divInvestigationLegend"
            Dim mapLegendDiv As HtmlGenericControl
            Dim parser As IParserAccessor = legendDiv
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5098, 2073, True))
            ' divLegendICDMap is built here as a child of this div, so it exists only when this
            ' builder runs and belongs to this container's Controls.
            mapLegendDiv = __BuildControldivLegendICDMap()
            parser.AddParsedSubObject(mapLegendDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            result = legendDiv
            Return result
        End Function

        ''' <summary>
        ''' Hidden input kept in a page field so server code can read or set its value on postback.
        ''' The browser's value comes back under the control's client name, which depends on the ID
        ''' set here.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnShowHideRateField() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim field As New HtmlInputHidden()
            hdnShowHideRateField = field
            field.TemplateControl = Me
            CType(field, IAttributeAccessor).SetAttribute("type", "hidden")
            field.ID = "hdnShowHideRateField"
            result = field
            Return result
        End Function

        ''' <summary>
        ''' Second page-level hidden input, also kept in a field. It follows the same pattern as
        ''' hdnShowHideRateField, so its value round-trips between client script and server code.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnApplyAll() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim field As New HtmlInputHidden()
            hdnApplyAll = field
            field.TemplateControl = Me
            CType(field, IAttributeAccessor).SetAttribute("type", "hidden")
            field.ID = "hdnApplyAll"
            result = field
            Return result
        End Function

        ''' <summary>
        ''' Style callback that gives a table style the TableHead CSS class. It is passed a
        ''' TableItemStyle owned by the caller and changes it in place.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control67(ByVal style As TableItemStyle)
            style.CssClass = "TableHead"
        End Sub

        ''' <summary>
        ''' Assigns two CSS classes at once, because a space-separated CssClass renders as a class
        ''' attribute carrying both names.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control68(ByVal style As TableItemStyle)
            style.CssClass = "TableData FS11"
        End Sub

        ''' <summary>
        ''' Image that floats left. It is not stored in a page field, so code that needs it has to
        ''' look it up by ID inside its own naming container.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control72() As HtmlImage
            Dim result As HtmlImage
            Dim image As New HtmlImage()
            image.TemplateControl = Me
            image.ID = "imgInsurance"
            CType(image, IAttributeAccessor).SetAttribute("style", "float: left")
            result = image
            Return result
        End Function

        ''' <summary>
        ''' Hidden input built inside a repeated template, so one instance exists per data item
        ''' container. It is not stored in a page field. Its value is filled by the DataBinding
        ''' handler attached here, and it stays empty until DataBind reaches its container.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control73() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim field As New HtmlInputHidden()
            field.TemplateControl = Me
            CType(field, IAttributeAccessor).SetAttribute("type", "hidden")
            field.ID = "txtScheme"
            ' Attaching the handler here means each instance created by the template gets its own
            ' subscription, and the handler receives that instance as sender.
            AddHandler field.DataBinding, AddressOf __DataBinding__control73
            result = field
            Return result
        End Function

        ''' <summary>
        ''' Copies the Scheme column of the current data item into the hidden input.
        ''' BindingContainer must implement IDataItemContainer, or the cast throws
        ''' InvalidCastException. DataItem is an Object, so the string index is resolved late-bound
        ''' at run time against whatever item type is bound. Convert.ToString turns Nothing and
        ''' DBNull into an empty string, so a missing scheme renders as an empty value rather than
        ''' failing.
        ''' </summary>
        Public Sub __DataBinding__control73(ByVal sender As Object, ByVal e As EventArgs)
            Dim bindingContainer As IDataItemContainer
            Dim field As HtmlInputHidden = CType(sender, HtmlInputHidden)
            bindingContainer = CType(field.BindingContainer, IDataItemContainer)
            field.Value = System.Convert.ToString(bindingContainer.DataItem("Scheme"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control74() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim field As New HtmlInputHidden()
            field.TemplateControl = Me
            CType(field, IAttributeAccessor).SetAttribute("type", "hidden")
            field.ID = "txtApprovalRequired"
            AddHandler field.DataBinding, AddressOf __DataBinding__control74
            result = field
            Return result
        End Function

        ''' <summary>
        ''' Copies ApprovalRequired into the hidden input the same way. A Boolean column is rendered
        ''' by Convert.ToString as True or False, so client script comparing this value has to
        ''' expect those words.
        ''' </summary>
        Public Sub __DataBinding__control74(ByVal sender As Object, ByVal e As EventArgs)
            Dim bindingContainer As IDataItemContainer
            Dim field As HtmlInputHidden = CType(sender, HtmlInputHidden)
            bindingContainer = CType(field.BindingContainer, IDataItemContainer)
            field.Value = System.Convert.ToString(bindingContainer.DataItem("ApprovalRequired"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control75() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim field As New HtmlInputHidden()
            field.TemplateControl = Me
            CType(field, IAttributeAccessor).SetAttribute("type", "hidden")
            field.ID = "txtOutletCode"
            AddHandler field.DataBinding, AddressOf __DataBinding__control75
            result = field
            Return result
        End Function

        ''' <summary>
        ''' Copies OutletCode. This one and every handler below repeat the Scheme handler step by
        ''' step, changing only the column name, so the same cast and null rules apply to each.
        ''' </summary>
        Public Sub __DataBinding__control75(ByVal sender As Object, ByVal e As EventArgs)
            Dim bindingContainer As IDataItemContainer
            Dim field As HtmlInputHidden = CType(sender, HtmlInputHidden)
            bindingContainer = CType(field.BindingContainer, IDataItemContainer)
            field.Value = System.Convert.ToString(bindingContainer.DataItem("OutletCode"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control76() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim field As New HtmlInputHidden()
            field.TemplateControl = Me
            CType(field, IAttributeAccessor).SetAttribute("type", "hidden")
            field.ID = "txtApprovalStatus"
            AddHandler field.DataBinding, AddressOf __DataBinding__control76
            result = field
            Return result
        End Function

        ''' <summary>
        ''' Copies ApprovalStatus into txtApprovalStatus. The column name lives only in this string,
        ''' so renaming it in the data source requires changing it here.
        ''' </summary>
        Public Sub __DataBinding__control76(ByVal sender As Object, ByVal e As EventArgs)
            Dim bindingContainer As IDataItemContainer
            Dim field As HtmlInputHidden = CType(sender, HtmlInputHidden)
            bindingContainer = CType(field.BindingContainer, IDataItemContainer)
            field.Value = System.Convert.ToString(bindingContainer.DataItem("ApprovalStatus"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control77() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim field As New HtmlInputHidden()
            field.TemplateControl = Me
            CType(field, IAttributeAccessor).SetAttribute("type", "hidden")
            field.ID = "txtBilledStatus"
            AddHandler field.DataBinding, AddressOf __DataBinding__control77
            result = field
            Return result
        End Function

        ''' <summary>
        ''' The input is named txtBilledStatus but reads the Billed column. The ID and the column
        ''' name differ, so both must be kept in step separately.
        ''' </summary>
        Public Sub __DataBinding__control77(ByVal sender As Object, ByVal e As EventArgs)
            Dim bindingContainer As IDataItemContainer
            Dim field As HtmlInputHidden = CType(sender, HtmlInputHidden)
            bindingContainer = CType(field.BindingContainer, IDataItemContainer)
            field.Value = System.Convert.ToString(bindingContainer.DataItem("Billed"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control78() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim field As New HtmlInputHidden()
            field.TemplateControl = Me
            CType(field, IAttributeAccessor).SetAttribute("type", "hidden")
            field.ID = "hdnStatus"
            AddHandler field.DataBinding, AddressOf __DataBinding__control78
            result = field
            Return result
        End Function

        ''' <summary>
        ''' Fills hdnStatus from the Status column of the bound item.
        ''' </summary>
        Public Sub __DataBinding__control78(ByVal sender As Object, ByVal e As EventArgs)
            Dim bindingContainer As IDataItemContainer
            Dim field As HtmlInputHidden = CType(sender, HtmlInputHidden)
            bindingContainer = CType(field.BindingContainer, IDataItemContainer)
            field.Value = System.Convert.ToString(bindingContainer.DataItem("Status"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control79() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim field As New HtmlInputHidden()
            field.TemplateControl = Me
            CType(field, IAttributeAccessor).SetAttribute("type", "hidden")
            field.ID = "txtItemSlno"
            AddHandler field.DataBinding, AddressOf __DataBinding__control79
            result = field
            Return result
        End Function

        ''' <summary>
        ''' Copies ItemSlno. A numeric value is formatted with CurrentCulture, so a non-integer
        ''' would use the server culture's decimal separator.
        ''' </summary>
        Public Sub __DataBinding__control79(ByVal sender As Object, ByVal e As EventArgs)
            Dim bindingContainer As IDataItemContainer
            Dim field As HtmlInputHidden = CType(sender, HtmlInputHidden)
            bindingContainer = CType(field.BindingContainer, IDataItemContainer)
            field.Value = System.Convert.ToString(bindingContainer.DataItem("ItemSlno"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control80() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim field As New HtmlInputHidden()
            field.TemplateControl = Me
            CType(field, IAttributeAccessor).SetAttribute("type", "hidden")
            field.ID = "txtProcName"
            AddHandler field.DataBinding, AddressOf __DataBinding__control80
            result = field
            Return result
        End Function

        ''' <summary>
        ''' Reads the upper-case PROCNAME column. With a DataRowView item, column lookup by name
        ''' ignores case, but other item types may not.
        ''' </summary>
        Public Sub __DataBinding__control80(ByVal sender As Object, ByVal e As EventArgs)
            Dim bindingContainer As IDataItemContainer
            Dim field As HtmlInputHidden = CType(sender, HtmlInputHidden)
            bindingContainer = CType(field.BindingContainer, IDataItemContainer)
            field.Value = System.Convert.ToString(bindingContainer.DataItem("PROCNAME"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control81() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim field As New HtmlInputHidden()
            field.TemplateControl = Me
            CType(field, IAttributeAccessor).SetAttribute("type", "hidden")
            field.ID = "txtVisitDate"
            AddHandler field.DataBinding, AddressOf __DataBinding__control81
            result = field
            Return result
        End Function

        ''' <summary>
        ''' txtVisitDate is filled from Reqdate. A date is rendered with the current culture's
        ''' default date and time pattern, so the text format follows the server thread's culture.
        ''' Script parsing this value breaks if that culture changes.
        ''' </summary>
        Public Sub __DataBinding__control81(ByVal sender As Object, ByVal e As EventArgs)
            Dim bindingContainer As IDataItemContainer
            Dim field As HtmlInputHidden = CType(sender, HtmlInputHidden)
            bindingContainer = CType(field.BindingContainer, IDataItemContainer)
            field.Value = System.Convert.ToString(bindingContainer.DataItem("Reqdate"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control82() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim field As New HtmlInputHidden()
            field.TemplateControl = Me
            CType(field, IAttributeAccessor).SetAttribute("type", "hidden")
            field.ID = "txtLabStatus"
            AddHandler field.DataBinding, AddressOf __DataBinding__control82
            result = field
            Return result
        End Function

        ''' <summary>
        ''' Copies LabStatus into txtLabStatus.
        ''' </summary>
        Public Sub __DataBinding__control82(ByVal sender As Object, ByVal e As EventArgs)
            Dim bindingContainer As IDataItemContainer
            Dim field As HtmlInputHidden = CType(sender, HtmlInputHidden)
            bindingContainer = CType(field.BindingContainer, IDataItemContainer)
            field.Value = System.Convert.ToString(bindingContainer.DataItem("LabStatus"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control83() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim field As New HtmlInputHidden()
            field.TemplateControl = Me
            CType(field, IAttributeAccessor).SetAttribute("type", "hidden")
            field.ID = "hdnFutureRequest"
            AddHandler field.DataBinding, AddressOf __DataBinding__control83
            result = field
            Return result
        End Function

        ''' <summary>
        ''' Copies IsFutureRequest. A Boolean becomes True or False, and a null becomes an empty
        ''' string, so a check on the client has to treat empty as a third case.
        ''' </summary>
        Public Sub __DataBinding__control83(ByVal sender As Object, ByVal e As EventArgs)
            Dim bindingContainer As IDataItemContainer
            Dim field As HtmlInputHidden = CType(sender, HtmlInputHidden)
            bindingContainer = CType(field.BindingContainer, IDataItemContainer)
            field.Value = System.Convert.ToString(bindingContainer.DataItem("IsFutureRequest"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control84() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim field As New HtmlInputHidden()
            field.TemplateControl = Me
            CType(field, IAttributeAccessor).SetAttribute("type", "hidden")
            field.ID = "hdnReqestedDate"
            AddHandler field.DataBinding, AddressOf __DataBinding__control84
            result = field
            Return result
        End Function

        ''' <summary>
        ''' Copies RequestedDate, which shows the same culture-dependent date text as txtVisitDate.
        ''' </summary>
        Public Sub __DataBinding__control84(ByVal sender As Object, ByVal e As EventArgs)
            Dim bindingContainer As IDataItemContainer
            Dim field As HtmlInputHidden = CType(sender, HtmlInputHidden)
            bindingContainer = CType(field.BindingContainer, IDataItemContainer)
            field.Value = System.Convert.ToString(bindingContainer.DataItem("RequestedDate"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control85() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim field As New HtmlInputHidden()
            field.TemplateControl = Me
            CType(field, IAttributeAccessor).SetAttribute("type", "hidden")
            field.ID = "hdnPrSlno"
            AddHandler field.DataBinding, AddressOf __DataBinding__control85
            result = field
            Return result
        End Function

        ''' <summary>
        ''' Copies PRSlno into hdnPrSlno. The case of the column name differs from the ID's, which
        ''' only matters for item types that look up columns with case sensitivity.
        ''' </summary>
        Public Sub __DataBinding__control85(ByVal sender As Object, ByVal e As EventArgs)
            Dim bindingContainer As IDataItemContainer
            Dim field As HtmlInputHidden = CType(sender, HtmlInputHidden)
            bindingContainer = CType(field.BindingContainer, IDataItemContainer)
            field.Value = System.Convert.ToString(bindingContainer.DataItem("PRSlno"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control86() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim field As New HtmlInputHidden()
            field.TemplateControl = Me
            CType(field, IAttributeAccessor).SetAttribute("type", "hidden")
            field.ID = "hdnPriority"
            AddHandler field.DataBinding, AddressOf __DataBinding__control86
            result = field
            Return result
        End Function

        ''' <summary>
        ''' Fills hdnPriority from PROCD_PRIORITY, so the ID and the column name share no spelling.
        ''' </summary>
        Public Sub __DataBinding__control86(ByVal sender As Object, ByVal e As EventArgs)
            Dim bindingContainer As IDataItemContainer
            Dim field As HtmlInputHidden = CType(sender, HtmlInputHidden)
            bindingContainer = CType(field.BindingContainer, IDataItemContainer)
            field.Value = System.Convert.ToString(bindingContainer.DataItem("PROCD_PRIORITY"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Per-item hidden input for the user code. Like the others, it gets its value only from
        ''' the DataBinding handler attached below, so it renders empty if its container is never
        ''' data bound.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control87() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim field As New HtmlInputHidden()
            field.TemplateControl = Me
            CType(field, IAttributeAccessor).SetAttribute("type", "hidden")
            field.ID = "hdnUserCode"
            AddHandler field.DataBinding, AddressOf __DataBinding__control87
            result = field
            Return result
        End Function

    End Class

End Namespace
