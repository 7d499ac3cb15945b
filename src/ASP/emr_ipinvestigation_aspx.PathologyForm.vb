Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class emr_ipinvestigation_aspx
    Inherits Global.EMR_IPInvestigation

    ''' <summary>
    ''' Builds the clinical-detail text area and stores it in the txtClinicaldetail field before
    ''' returning it, so page code can reach it through the field. TemplateControl ties it to this
    ''' page. Style and maxlength go through IAttributeAccessor, so they are written as plain
    ''' attributes on the rendered textarea. The 4000 limit is a browser-side cap on typed input.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtClinicaldetail() As HtmlTextArea
        Dim result As HtmlTextArea
        Dim ctrl As New HtmlTextArea()
        txtClinicaldetail = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "txtClinicaldetail"
        ' Width 100% makes the textarea fill whatever container the surrounding literal markup
        ' puts it in.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%;")
        CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "4000")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Same pattern as the clinical-detail area, but maxlength is 2000, half of most other text
    ''' areas in this form. Changing the limit here changes only the client-side cap.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtRadioFindings() As HtmlTextArea
        Dim result As HtmlTextArea
        Dim ctrl As New HtmlTextArea()
        txtRadioFindings = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "txtRadioFindings"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%;")
        CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "2000")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Preoperative text area, built the same way with a 4000 cap; the field assignment comes
    ''' first, so txtPreoperative points to this instance even before its ID and attributes are set.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtPreoperative() As HtmlTextArea
        Dim result As HtmlTextArea
        Dim ctrl As New HtmlTextArea()
        txtPreoperative = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "txtPreoperative"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%;")
        CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "4000")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' "Yes" option for the previous-biopsy list; Text is what the user sees, and Value "Y" is what
    ''' a postback reports as the selection.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control174() As ListItem
        Dim result As ListItem
        Dim item As New ListItem()
        item.Text = "Yes"
        item.Value = "Y"
        result = item
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control175() As ListItem
        Dim result As ListItem
        Dim item As New ListItem()
        item.Text = "No"
        item.Value = "N"
        ' Preselecting "No" means that on first render the list shows N checked. A page that never
        ' touches the list reads "N" rather than an empty selection.
        item.Selected = True
        result = item
        Return result
    End Function

    ''' <summary>
    ''' Adds Yes before No, so index 0 is "Y" and index 1 is "N". With horizontal layout, Yes
    ''' renders to the left; swapping the calls changes both the display order and the indexes.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control173(ByVal __ctrl As ListItemCollection)
        Dim yesItem As ListItem = __BuildControl__control174()
        __ctrl.Add(yesItem)
        Dim noItem As ListItem = __BuildControl__control175()
        __ctrl.Add(noItem)
    End Sub

    ''' <summary>
    ''' Builds the previous-biopsy radio list. ApplyStyleSheetSkin runs before ID, RepeatDirection
    ''' and items are set, so those later assignments take precedence over any skin values for the
    ''' same properties.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlrbtnlPrevBiopsy() As RadioButtonList
        Dim result As RadioButtonList
        Dim ctrl As New RadioButtonList()
        rbtnlPrevBiopsy = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "rbtnlPrevBiopsy"
        ctrl.RepeatDirection = RepeatDirection.Horizontal
        ' Items are filled into the list's own collection rather than built separately and
        ' assigned afterwards.
        __BuildControl__control173(ctrl.Items)
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Free-text companion to the previous-biopsy Yes/No list, capped at 4000 characters in the
    ''' browser.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtPrevBiopsy() As HtmlTextArea
        Dim result As HtmlTextArea
        Dim ctrl As New HtmlTextArea()
        txtPrevBiopsy = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "txtPrevBiopsy"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%;")
        CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "4000")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Fresh Yes/No items are built for the biopsy list instead of reusing the previous-biopsy
    ''' ones. Each list therefore owns its own ListItem objects and its own Selected state.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control177() As ListItem
        Dim result As ListItem
        Dim item As New ListItem()
        item.Text = "Yes"
        item.Value = "Y"
        result = item
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control178() As ListItem
        Dim result As ListItem
        Dim item As New ListItem()
        item.Text = "No"
        item.Value = "N"
        ' As with the previous-biopsy list, "N" is the default until the user or page code changes
        ' it.
        item.Selected = True
        result = item
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control176(ByVal __ctrl As ListItemCollection)
        Dim yesItem As ListItem = __BuildControl__control177()
        __ctrl.Add(yesItem)
        Dim noItem As ListItem = __BuildControl__control178()
        __ctrl.Add(noItem)
    End Sub

    ''' <summary>
    ''' Biopsy radio list, configured identically to rbtnlPrevBiopsy: skin first, then ID,
    ''' horizontal layout and its own Yes/No items.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlrbtnlbiopsy() As RadioButtonList
        Dim result As RadioButtonList
        Dim ctrl As New RadioButtonList()
        rbtnlbiopsy = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "rbtnlbiopsy"
        ctrl.RepeatDirection = RepeatDirection.Horizontal
        __BuildControl__control176(ctrl.Items)
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Biopsy details text area with a 4000-character browser cap.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtBiopsyDetails() As HtmlTextArea
        Dim result As HtmlTextArea
        Dim ctrl As New HtmlTextArea()
        txtBiopsyDetails = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "txtBiopsyDetails"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%;")
        CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "4000")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Haematology text area; same width and 4000 cap as the other long-text fields.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtHaematology() As HtmlTextArea
        Dim result As HtmlTextArea
        Dim ctrl As New HtmlTextArea()
        txtHaematology = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "txtHaematology"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%;")
        CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "4000")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Catch-all text area with the smaller 2000-character cap.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtothers() As HtmlTextArea
        Dim result As HtmlTextArea
        Dim ctrl As New HtmlTextArea()
        txtothers = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "txtothers"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%;")
        CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "2000")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Date-time input carrying the datetimepick class. readonly is a boolean attribute, so even
    ''' the empty value makes the field read-only. Typing is blocked, and the value changes only
    ''' through script or server code.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtDatetime() As HtmlInputText
        Dim result As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtDatetime = ctrl
        ctrl.TemplateControl = Me
        ' type is set explicitly as an attribute so the rendered input is a text box.
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtDatetime"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "datetimepick")
        CType(ctrl, IAttributeAccessor).SetAttribute("readonly", "")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Apply button for the pathology form. Its type is button, so a click does not submit the form
    ''' through the browser. Its ID must stay "btnSavePathRequest" because the UpdatePanel4 trigger
    ''' refers to it by that string.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlbtnSavePathRequest() As HtmlInputButton
        Dim result As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        btnSavePathRequest = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnSavePathRequest"
        ctrl.Value = "Apply"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100px;")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Hidden field with no initial value; it posts back whatever client script or server code puts
    ''' in it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidProcedureCode() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidProcedureCode = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidProcedureCode"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Second hidden field, also empty at build time. The hidSerailNo ID is what both client script
    ''' and posted form data see, so renaming it changes the field name on both sides.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidSerailNo() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidSerailNo = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidSerailNo"
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Cancel button, styled like Apply. No async trigger is registered for it here.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlbtnCloseRequest() As HtmlInputButton
        Dim result As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        btnCloseRequest = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnCloseRequest"
        ctrl.Value = "Cancel"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100px;")
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Fills UpdatePanel4's content template by alternating slices of the page's string resource
    ''' with server controls, in exactly the order they render. The slices are contiguous: 12387 +
    ''' 1267 = 13654, the next offset, then 13654 + 452 = 14106, and so on. Reordering calls moves
    ''' controls relative to their surrounding markup.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control168(ByVal __ctrl As Control)
        Dim requestTypeList As RadioButtonList
        Dim biopsyDetailsArea, haematologyArea, othersArea As HtmlTextArea
        Dim datetimeInput As HtmlInputText
        Dim saveButton As HtmlInputButton
        Dim procedureCodeHidden, serialNoHidden As HtmlInputHidden
        Dim closeButton As HtmlInputButton
        Dim specimenArea, diagnosisArea, clinicalDetailArea, radioFindingsArea, preoperativeArea As HtmlTextArea
        Dim prevBiopsyList As RadioButtonList
        Dim prevBiopsyArea As HtmlTextArea
        Dim biopsyList As RadioButtonList
        ' AddParsedSubObject appends each child as if it had been parsed from markup, so the
        ' container's child order follows the call order below.
        Dim parser As IParserAccessor = __ctrl
        ' Each resource literal is read from the string resource registered in
        ' FrameworkInitialize, so this must run after SetStringResourcePointer.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12387, 1267, True))
        requestTypeList = __BuildControlrbtnlrequesttype()
        parser.AddParsedSubObject(requestTypeList)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(13654, 452, True))
        specimenArea = __BuildControltxtSpecimen()
        parser.AddParsedSubObject(specimenArea)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(14106, 452, True))
        diagnosisArea = __BuildControltxtDiagnosis()
        parser.AddParsedSubObject(diagnosisArea)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(14558, 450, True))
        clinicalDetailArea = __BuildControltxtClinicaldetail()
        parser.AddParsedSubObject(clinicalDetailArea)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(15008, 455, True))
        radioFindingsArea = __BuildControltxtRadioFindings()
        parser.AddParsedSubObject(radioFindingsArea)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(15463, 455, True))
        preoperativeArea = __BuildControltxtPreoperative()
        parser.AddParsedSubObject(preoperativeArea)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(15918, 466, True))
        prevBiopsyList = __BuildControlrbtnlPrevBiopsy()
        parser.AddParsedSubObject(prevBiopsyList)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(16384, 486, True))
        prevBiopsyArea = __BuildControltxtPrevBiopsy()
        parser.AddParsedSubObject(prevBiopsyArea)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(16870, 512, True))
        biopsyList = __BuildControlrbtnlbiopsy()
        parser.AddParsedSubObject(biopsyList)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(17382, 484, True))
        biopsyDetailsArea = __BuildControltxtBiopsyDetails()
        parser.AddParsedSubObject(biopsyDetailsArea)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(17866, 540, True))
        haematologyArea = __BuildControltxtHaematology()
        parser.AddParsedSubObject(haematologyArea)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(18406, 440, True))
        othersArea = __BuildControltxtothers()
        parser.AddParsedSubObject(othersArea)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(18846, 446, True))
        datetimeInput = __BuildControltxtDatetime()
        parser.AddParsedSubObject(datetimeInput)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19292, 527, True))
        saveButton = __BuildControlbtnSavePathRequest()
        parser.AddParsedSubObject(saveButton)
        ' Short whitespace runs use inline LiteralControls instead of resource slices; they only
        ' separate the hidden fields and buttons in the output.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        procedureCodeHidden = __BuildControlhidProcedureCode()
        parser.AddParsedSubObject(procedureCodeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        serialNoHidden = __BuildControlhidSerailNo()
        parser.AddParsedSubObject(serialNoHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        closeButton = __BuildControlbtnCloseRequest()
        parser.AddParsedSubObject(closeButton)
        ' The final literal writes a closing div and whitespace, ending the template's markup
        ' after the Cancel button.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </div>" & vbCrLf & "            "))
    End Sub

    ''' <summary>
    ''' The async trigger names the Save button by its ID string and its ServerClick event. A click
    ''' then becomes a partial postback that refreshes UpdatePanel4 instead of the whole page. The
    ''' string must match the ID set on the button.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control180() As AsyncPostBackTrigger
        Dim result As AsyncPostBackTrigger
        Dim trigger As New AsyncPostBackTrigger()
        trigger.ControlID = "btnSavePathRequest"
        trigger.EventName = "ServerClick"
        result = trigger
        Return result
    End Function

    ''' <summary>
    ''' Registers the single trigger; Cancel has none, so it causes no partial refresh of this
    ''' panel.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control179(ByVal __ctrl As UpdatePanelTriggerCollection)
        Dim trigger As AsyncPostBackTrigger = __BuildControl__control180()
        __ctrl.Add(trigger)
    End Sub

    ''' <summary>
    ''' Creates UpdatePanel4. The content is supplied as a CompiledTemplateBuilder around the
    ''' template-building method, so that method runs only when the panel instantiates its template,
    ''' not during this call. The fields assigned inside it are set at that later point.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlUpdatePanel4() As UpdatePanel
        Dim result As UpdatePanel
        Dim ctrl As New UpdatePanel()
        UpdatePanel4 = ctrl
        ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control168))
        ctrl.ID = "UpdatePanel4"
        __BuildControl__control179(ctrl.Triggers)
        result = ctrl
        Return result
    End Function

    ''' <summary>
    ''' Builds the page's form, named Laboratory, appending controls and markup in render order.
    ''' ScriptManager is added first because UpdatePanel and UpdateProgress require a ScriptManager
    ''' that appears before them in the control tree.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLaboratory() As HtmlForm
        Dim result As HtmlForm
        Dim form As New HtmlForm()
        Laboratory = form
        form.ID = "Laboratory"
        Dim scriptManager As ScriptManager
        Dim skipButton As HtmlButton
        Dim saveButton As Button
        Dim pdCodeHidden, prodescHidden, selectedRowHidden As HtmlInputHidden
        Dim pathologyPanel As UpdatePanel
        Dim progress As UpdateProgress
        Dim titleLabel As HtmlGenericControl
        Dim currentDateHidden As HtmlInputHidden
        Dim mainPanel As UpdatePanel
        Dim maxCreditCaption As HtmlGenericControl
        Dim maxCreditLabel As Label
        Dim printButton, prevButton As HtmlButton
        Dim parser As IParserAccessor = form
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        scriptManager = __BuildControlScriptManager1()
        parser.AddParsedSubObject(scriptManager)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        progress = __BuildControlupdateProgress1()
        parser.AddParsedSubObject(progress)
        ' Resource offsets continue where the pathology template stopped: 19292 + 527 = 19819, so
        ' template and form share one contiguous resource.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19819, 3393, True))
        titleLabel = __BuildControllblTitle()
        parser.AddParsedSubObject(titleLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "        "))
        currentDateHidden = __BuildControlhdnCurrentDate()
        parser.AddParsedSubObject(currentDateHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "       " & vbCrLf & "            "))
        mainPanel = __BuildControlupdPanel1()
        parser.AddParsedSubObject(mainPanel)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(23212, 619, True))
        maxCreditCaption = __BuildControllblcapMaxCredit()
        parser.AddParsedSubObject(maxCreditCaption)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        maxCreditLabel = __BuildControllblMaxCreditLimit()
        parser.AddParsedSubObject(maxCreditLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "        <div style=""padding-bottom: 3px;"">" & vbCrLf & "           "))
        printButton = __BuildControlbtnShowPrint()
        parser.AddParsedSubObject(printButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        prevButton = __BuildControlbtnPrev()
        parser.AddParsedSubObject(prevButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        skipButton = __BuildControlbtnSkip()
        parser.AddParsedSubObject(skipButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        saveButton = __BuildControlbtSave()
        parser.AddParsedSubObject(saveButton)
        ' BtnVerbalClose is plain markup, not a server control, and starts hidden through display:
        ' none; server code cannot reference it as a field.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <button id=""BtnVerbalClose"" class=""NewButton"" style=""width:75px;height:30px; display: none;"">" & vbCrLf & "                Back</button>" & vbCrLf & "        </div>" & vbCrLf & "        "))
        pdCodeHidden = __BuildControlhidPdCode()
        parser.AddParsedSubObject(pdCodeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        prodescHidden = __BuildControlhidProdesc()
        parser.AddParsedSubObject(prodescHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        selectedRowHidden = __BuildControlhdnSelectedRow()
        parser.AddParsedSubObject(selectedRowHidden)
        ' The pathology panel is placed inside divPathologyExam, which, like the overlay div
        ' before it, starts with display: none. The form stays invisible until its style is
        ' changed on the client; z-index 1000 stacks it above the page.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & "    <div id=""divOverlayAdvice"" class=""ui-widget-overlay ui-front"" style=""display: none;"">" & vbCrLf & "    </div>" & vbCrLf & "     <div id=""divPathologyExam"" style=""display: none; z-index: 1000;"" class=""LGBorder "">" & vbCrLf & "        "))
        pathologyPanel = __BuildControlUpdatePanel4()
        parser.AddParsedSubObject(pathologyPanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & "    "))
        result = form
        Return result
    End Function

    ''' <summary>
    ''' InitializeCulture runs before any control is built, so culture-dependent setup inside the
    ''' builders sees the request's culture. The form becomes the page's first child, and a render
    ''' delegate replaces default child rendering.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As emr_ipinvestigation_aspx)
        InitializeCulture()
        Dim form As HtmlForm = __BuildControlLaboratory()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(form)
        ' With this delegate set, the page renders through __Render__control1. That method writes
        ' the surrounding markup itself and renders Controls(0), which is the form added just
        ' above.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
    End Sub

    ''' <summary>
    ''' Request(name) searches query string, form, cookies and server variables.
    ''' JavaScriptStringEncode escapes quotes, backslashes and control characters without adding
    ''' quotes of its own. The result is meant to sit inside a single-quoted script literal that the
    ''' surrounding text opens and closes.
    ''' </summary>
    Private Function __JsRequestValue(ByVal name As String) As String
        Return Global.System.Web.HttpUtility.JavaScriptStringEncode(Request(name))
    End Function

    ''' <summary>
    ''' Writes the page text around the form: UTF-8 resource slices alternate with encoded request
    ''' values. The slices run contiguously, for example 23831 + 3472 = 27303 and 27303 + 1229 =
    ''' 28532. Keys like "PT_NO" and "Pt_No" read the same value because request collection lookups
    ''' ignore case.
    ''' </summary>
    Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        Me.WriteUTF8ResourceString(__w, 23831, 3472, True)
        __w.Write(__JsRequestValue("PageFrom"))
        Me.WriteUTF8ResourceString(__w, 27303, 1229, True)
        __w.Write(__JsRequestValue("Type"))
        Me.WriteUTF8ResourceString(__w, 28532, 1608, True)
        __w.Write(__JsRequestValue("DoCode"))
        Me.WriteUTF8ResourceString(__w, 30140, 5573, True)
        __w.Write(__JsRequestValue("PT_NO"))
        ' The leading quote closes the literal that PT_NO was written into. The text appends
        ' OpnKey from the #hdnOpnKey element through jQuery and reopens a literal for DoCode, so
        ' each encoded value lands between single quotes.
        __w.Write("' + '&OpnKey=' + $(""#hdnOpnKey"").val() + ""&DoCode="" + '")
        __w.Write(__JsRequestValue("DoCode"))
        __w.Write("' + ""&Type="" + sType + ""&IPNo="" + '")
        __w.Write(__JsRequestValue("IpNo"))
        Me.WriteUTF8ResourceString(__w, 35713, 1536, True)
        __w.Write(__JsRequestValue("DoCode"))
        Me.WriteUTF8ResourceString(__w, 37249, 639, True)
        __w.Write(__JsRequestValue("DoCode"))
        ' Ends the ShowAll branch and starts the else branch, whose URL targets the
        ' EMR-LoadInvgstTemplate request with the encoded DoCode appended.
        __w.Write("' + ""&ShowAll=true"";" & vbCrLf & "                }" & vbCrLf & "                else {" & vbCrLf & "                    RequestUrl = ""../AjaxRequest.aspx?ReqType=EMR-LoadInvgstTemplate&DoCode="" + '")
        __w.Write(__JsRequestValue("DoCode"))
        Me.WriteUTF8ResourceString(__w, 37888, 2280, True)
        __w.Write(__JsRequestValue("Pt_No"))
        __w.Write("' + ""&IpNo="" + '")
        __w.Write(__JsRequestValue("IpNo"))
        __w.Write("' + ""&DoCode="" + '")
        __w.Write(__JsRequestValue("DoCode"))
        Me.WriteUTF8ResourceString(__w, 40168, 7943, True)
        __w.Write(__JsRequestValue("Pt_No"))
        ' Same quoting pattern for an object property: the encoded DoCode goes between the quotes
        ' opened here and closed by the next resource slice.
        __w.Write("';" & vbCrLf & "                            paramData.docode = '")
        __w.Write(__JsRequestValue("DoCode"))
        Me.WriteUTF8ResourceString(__w, 48111, 4187, True)
        __w.Write(__JsRequestValue("PageFrom"))
        Me.WriteUTF8ResourceString(__w, 52298, 2667, True)
        __w.Write(__JsRequestValue("Pt_No"))
        __w.Write("' + ""&VisitNo="" + '")
        __w.Write(__JsRequestValue("VisitNo"))
        __w.Write("' + ""&DoCode="" + '")
        __w.Write(__JsRequestValue("DoCode"))
        ' The largest slice (54965 + 30359 = 85324 is its end) precedes the form, so all page text
        ' before the form is written before any control renders.
        Me.WriteUTF8ResourceString(__w, 54965, 30359, True)
        ' Controls(0) is the form only because __BuildControlTree adds it as the first child;
        ' adding another child before it would render the wrong control here.
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

    ''' <summary>
    ''' The order matters: the string resource pointer must be set before the tree is built, because
    ''' every resource-based literal and the render method read from it. Dependencies are registered
    ''' afterwards.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        ' ValidateInput marks the request collections for validation on their next access. The
        ' Request(name) reads during rendering are therefore checked, and markup-like input raises
        ' HttpRequestValidationException instead of being returned.
        Me.Request.ValidateInput()
    End Sub

    ''' <summary>
    ''' Returns a fixed literal rather than computing anything, so every instance of this page
    ''' reports the same value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Dim hash As Integer = -592282342
        Return hash
    End Function

    ''' <summary>
    ''' Delegates to the base Page pipeline, which runs FrameworkInitialize and the page lifecycle;
    ''' this override adds no behaviour of its own.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
