Namespace ASP
Partial Public Class emr_ipinvestigation_aspx
    Inherits Global.EMR_IPInvestigation
    
    '''<summary>
    '''__BuildControllblBilledAmt method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControllblBilledAmt() As System.Web.UI.WebControls.Label
        Dim ctrl As System.Web.UI.WebControls.Label
        Dim parser As System.Web.UI.IParserAccessor
        ctrl = New System.Web.UI.WebControls.Label
        Me.lblBilledAmt = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me.Page)
        
        ctrl.ID = "lblBilledAmt"
        
        parser = CType(ctrl, System.Web.UI.IParserAccessor)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl("0.00"))
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControltxtUnbAmtOther method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControltxtUnbAmtOther() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        Me.txtUnbAmtOther = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        
        ctrl.ID = "txtUnbAmtOther"
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControltxtBilledAmtOther method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControltxtBilledAmtOther() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        Me.txtBilledAmtOther = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        
        ctrl.ID = "txtBilledAmtOther"
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControltxtSchemeAmtOther method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControltxtSchemeAmtOther() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        Me.txtSchemeAmtOther = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        
        ctrl.ID = "txtSchemeAmtOther"
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControltxtSchemeAmount method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControltxtSchemeAmount() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        Me.txtSchemeAmount = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        
        ctrl.ID = "txtSchemeAmount"
        
        ctrl.Value = "0.00"
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControltxtTotalSchemeAmount method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControltxtTotalSchemeAmount() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        Me.txtTotalSchemeAmount = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        
        ctrl.ID = "txtTotalSchemeAmount"
        
        ctrl.Value = "0.00"
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControlhidResultEntry method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControlhidResultEntry() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        Me.hidResultEntry = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        
        ctrl.ID = "hidResultEntry"
        
        ctrl.Value = "0"
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControlhidUnbilledEntry method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControlhidUnbilledEntry() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        Me.hidUnbilledEntry = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        
        ctrl.ID = "hidUnbilledEntry"
        
        ctrl.Value = "0"
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControlhidDurationcheck method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControlhidDurationcheck() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        Me.hidDurationcheck = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        
        ctrl.ID = "hidDurationcheck"
        
        ctrl.Value = "0"
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControlbtnhidItemCommand method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControlbtnhidItemCommand() As System.Web.UI.HtmlControls.HtmlInputButton
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputButton
        ctrl = New System.Web.UI.HtmlControls.HtmlInputButton
        Me.btnhidItemCommand = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
        
        ctrl.ID = "btnhidItemCommand"
        
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "display: none;")
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControlhiddelecteditem method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControlhiddelecteditem() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        Me.hiddelecteditem = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        
        ctrl.ID = "hiddelecteditem"
        
        ctrl.Value = ""
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControlhidIndex method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControlhidIndex() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        Me.hidIndex = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        
        ctrl.ID = "hidIndex"
        
        ctrl.Value = "0"
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControlhidInserttemplate method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControlhidInserttemplate() As System.Web.UI.WebControls.Button
        Dim ctrl As System.Web.UI.WebControls.Button
        ctrl = New System.Web.UI.WebControls.Button
        Me.hidInserttemplate = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me.Page)
        
        ctrl.ID = "hidInserttemplate"
        
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "display: none;")
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControlhidValidationMessage method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControlhidValidationMessage() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        Me.hidValidationMessage = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        
        ctrl.Value = ""
        
        ctrl.ID = "hidValidationMessage"
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControlhdnDecimalVal method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControlhdnDecimalVal() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        Me.hdnDecimalVal = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        
        ctrl.ID = "hdnDecimalVal"
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control3 method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub __BuildControl__control3(ByVal __ctrl As System.Web.UI.Control)
        Dim parser As System.Web.UI.IParserAccessor
        parser = CType(__ctrl, System.Web.UI.IParserAccessor)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                    <div id=""DivLeftSelection"" class=""LGBorder LGShadow"" style=""height: 238px; overflow: auto;"">" & vbCrLf & "                        <div id=""divItemSelection"" style=""height: 99%; overflow: hidden;"">" & vbCrLf & "                            "))
        
        Dim __ctrl5 As System.Web.UI.UpdatePanel
        __ctrl5 = Me.__BuildControlUpdatePanel1
        parser.AddParsedSubObject(__ctrl5)
        
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9053, 462, True))
        
        Dim __ctrl6 As System.Web.UI.HtmlControls.HtmlGenericControl
        __ctrl6 = Me.__BuildControldivInvestigationLegend
        parser.AddParsedSubObject(__ctrl6)
        
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9515, 288, True))
        
        Dim __ctrl7 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl7 = Me.__BuildControlhdnShowHideRateField
        parser.AddParsedSubObject(__ctrl7)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
        
        Dim __ctrl8 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl8 = Me.__BuildControlhdnApplyAll
        parser.AddParsedSubObject(__ctrl8)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
        
        Dim __ctrl9 As System.Web.UI.WebControls.GridView
        __ctrl9 = Me.__BuildControlgrdItem
        parser.AddParsedSubObject(__ctrl9)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
        
        Dim __ctrl10 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl10 = Me.__BuildControlhidProStatus
        parser.AddParsedSubObject(__ctrl10)
        
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9803, 880, True))
        
        Dim __ctrl11 As System.Web.UI.HtmlControls.HtmlTextArea
        __ctrl11 = Me.__BuildControltxtOtherInvgst
        parser.AddParsedSubObject(__ctrl11)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        
        Dim __ctrl12 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl12 = Me.__BuildControlhdnOpnKey
        parser.AddParsedSubObject(__ctrl12)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        
        Dim __ctrl13 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl13 = Me.__BuildControlhdnInsuranceNo
        parser.AddParsedSubObject(__ctrl13)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        
        Dim __ctrl14 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl14 = Me.__BuildControlhdnSchemeCode
        parser.AddParsedSubObject(__ctrl14)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        
        Dim __ctrl15 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl15 = Me.__BuildControlhdnRoomCode
        parser.AddParsedSubObject(__ctrl15)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        
        Dim __ctrl16 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl16 = Me.__BuildControlhdnCVSlno
        parser.AddParsedSubObject(__ctrl16)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        
        Dim __ctrl17 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl17 = Me.__BuildControlhdnTRSlno
        parser.AddParsedSubObject(__ctrl17)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        
        Dim __ctrl18 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl18 = Me.__BuildControlhdnBedCode
        parser.AddParsedSubObject(__ctrl18)
        
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(10683, 322, True))
        
        Dim __ctrl19 As System.Web.UI.HtmlControls.HtmlSelect
        __ctrl19 = Me.__BuildControldpSelect
        parser.AddParsedSubObject(__ctrl19)
        
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11005, 609, True))
        
        Dim __ctrl20 As System.Web.UI.WebControls.Label
        __ctrl20 = Me.__BuildControllblUnbilledAmt
        parser.AddParsedSubObject(__ctrl20)
        
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11614, 439, True))
        
        Dim __ctrl21 As System.Web.UI.WebControls.Label
        __ctrl21 = Me.__BuildControllblBilledAmt
        parser.AddParsedSubObject(__ctrl21)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    " & vbCrLf & "                                                    "))
        
        Dim __ctrl22 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl22 = Me.__BuildControltxtUnbAmtOther
        parser.AddParsedSubObject(__ctrl22)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))
        
        Dim __ctrl23 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl23 = Me.__BuildControltxtBilledAmtOther
        parser.AddParsedSubObject(__ctrl23)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))
        
        Dim __ctrl24 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl24 = Me.__BuildControltxtSchemeAmtOther
        parser.AddParsedSubObject(__ctrl24)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))
        
        Dim __ctrl25 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl25 = Me.__BuildControltxtSchemeAmount
        parser.AddParsedSubObject(__ctrl25)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))
        
        Dim __ctrl26 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl26 = Me.__BuildControltxtTotalSchemeAmount
        parser.AddParsedSubObject(__ctrl26)
        
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12053, 334, True))
        
        Dim __ctrl27 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl27 = Me.__BuildControlhidResultEntry
        parser.AddParsedSubObject(__ctrl27)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
        
        Dim __ctrl28 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl28 = Me.__BuildControlhidUnbilledEntry
        parser.AddParsedSubObject(__ctrl28)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
        
        Dim __ctrl29 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl29 = Me.__BuildControlhidDurationcheck
        parser.AddParsedSubObject(__ctrl29)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
        
        Dim __ctrl30 As System.Web.UI.HtmlControls.HtmlInputButton
        __ctrl30 = Me.__BuildControlbtnhidItemCommand
        parser.AddParsedSubObject(__ctrl30)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
        
        Dim __ctrl31 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl31 = Me.__BuildControlhiddelecteditem
        parser.AddParsedSubObject(__ctrl31)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
        
        Dim __ctrl32 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl32 = Me.__BuildControlhidIndex
        parser.AddParsedSubObject(__ctrl32)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
        
        Dim __ctrl33 As System.Web.UI.WebControls.Button
        __ctrl33 = Me.__BuildControlhidInserttemplate
        parser.AddParsedSubObject(__ctrl33)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
        
        Dim __ctrl34 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl34 = Me.__BuildControlhidValidationMessage
        parser.AddParsedSubObject(__ctrl34)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
        
        Dim __ctrl35 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl35 = Me.__BuildControlhdnDecimalVal
        parser.AddParsedSubObject(__ctrl35)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                    </div>" & vbCrLf & "                "))
        
    End Sub
    
    '''<summary>
    '''__BuildControlupdPanel1 method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControlupdPanel1() As System.Web.UI.UpdatePanel
        Dim ctrl As System.Web.UI.UpdatePanel
        ctrl = New System.Web.UI.UpdatePanel
        Me.updPanel1 = ctrl
        ctrl.ContentTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control3))
        
        ctrl.ID = "updPanel1"
        
        ctrl.UpdateMode = System.Web.UI.UpdatePanelUpdateMode.Conditional
        
        Me.__BuildControl__control162(ctrl.Triggers)
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control163 method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control163() As System.Web.UI.AsyncPostBackTrigger
        Dim ctrl As System.Web.UI.AsyncPostBackTrigger
        ctrl = New System.Web.UI.AsyncPostBackTrigger
        
        ctrl.ControlID = "grdItemSelection"
        
        ctrl.EventName = "RowCommand"
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control164 method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control164() As System.Web.UI.AsyncPostBackTrigger
        Dim ctrl As System.Web.UI.AsyncPostBackTrigger
        ctrl = New System.Web.UI.AsyncPostBackTrigger
        
        ctrl.ControlID = "btSave"
        
        ctrl.EventName = "Click"
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control165 method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control165() As System.Web.UI.AsyncPostBackTrigger
        Dim ctrl As System.Web.UI.AsyncPostBackTrigger
        ctrl = New System.Web.UI.AsyncPostBackTrigger
        
        ctrl.ControlID = "btnSearch"
        
        ctrl.EventName = "ServerClick"
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control166 method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control166() As System.Web.UI.AsyncPostBackTrigger
        Dim ctrl As System.Web.UI.AsyncPostBackTrigger
        ctrl = New System.Web.UI.AsyncPostBackTrigger
        
        ctrl.ControlID = "chkDispAll"
        
        ctrl.EventName = "CheckedChanged"
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control167 method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control167() As System.Web.UI.AsyncPostBackTrigger
        Dim ctrl As System.Web.UI.AsyncPostBackTrigger
        ctrl = New System.Web.UI.AsyncPostBackTrigger
        
        ctrl.ControlID = "btSave"
        
        ctrl.EventName = "Click"
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control162 method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub __BuildControl__control162(ByVal __ctrl As System.Web.UI.UpdatePanelTriggerCollection)
        Dim __ctrl36 As System.Web.UI.AsyncPostBackTrigger
        __ctrl36 = Me.__BuildControl__control163
        __ctrl.Add(__ctrl36)
        
        Dim __ctrl37 As System.Web.UI.AsyncPostBackTrigger
        __ctrl37 = Me.__BuildControl__control164
        __ctrl.Add(__ctrl37)
        
        Dim __ctrl38 As System.Web.UI.AsyncPostBackTrigger
        __ctrl38 = Me.__BuildControl__control165
        __ctrl.Add(__ctrl38)
        
        Dim __ctrl39 As System.Web.UI.AsyncPostBackTrigger
        __ctrl39 = Me.__BuildControl__control166
        __ctrl.Add(__ctrl39)
        
        Dim __ctrl40 As System.Web.UI.AsyncPostBackTrigger
        __ctrl40 = Me.__BuildControl__control167
        __ctrl.Add(__ctrl40)
        
    End Sub
    
    '''<summary>
    '''__BuildControllblcapMaxCredit method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControllblcapMaxCredit() As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim parser As System.Web.UI.IParserAccessor
        ctrl = New System.Web.UI.HtmlControls.HtmlGenericControl("label")
        Me.lblcapMaxCredit = ctrl
        
        ctrl.ID = "lblcapMaxCredit"
        
        parser = CType(ctrl, System.Web.UI.IParserAccessor)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                Maximum Credit Limit :"))
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControllblMaxCreditLimit method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControllblMaxCreditLimit() As System.Web.UI.WebControls.Label
        Dim ctrl As System.Web.UI.WebControls.Label
        Dim parser As System.Web.UI.IParserAccessor
        ctrl = New System.Web.UI.WebControls.Label
        Me.lblMaxCreditLimit = ctrl
        ctrl.ApplyStyleSheetSkin(Me.Page)
        
        ctrl.ID = "lblMaxCreditLimit"
        
        ctrl.CssClass = "hideclass"
        
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "font-weight: bold")
        
        parser = CType(ctrl, System.Web.UI.IParserAccessor)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl("0.00"))
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControlbtnShowPrint method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControlbtnShowPrint() As System.Web.UI.HtmlControls.HtmlButton
        Dim ctrl As System.Web.UI.HtmlControls.HtmlButton
        Dim parser As System.Web.UI.IParserAccessor
        ctrl = New System.Web.UI.HtmlControls.HtmlButton
        Me.btnShowPrint = ctrl
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
        
        ctrl.ID = "btnShowPrint"
        
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "NewButton")
        
        ctrl.Disabled = True
        
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "height:30px;")
        
        parser = CType(ctrl, System.Web.UI.IParserAccessor)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "            <img src=""../Img/print.png"" />Print [Alt+P]"))
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControlbtnPrev method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControlbtnPrev() As System.Web.UI.HtmlControls.HtmlButton
        Dim ctrl As System.Web.UI.HtmlControls.HtmlButton
        Dim parser As System.Web.UI.IParserAccessor
        ctrl = New System.Web.UI.HtmlControls.HtmlButton
        Me.btnPrev = ctrl
        
        ctrl.ID = "btnPrev"
        
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "NewButton hideclass")
        
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "font-weight: normal;height:30px;")
        
        parser = CType(ctrl, System.Web.UI.IParserAccessor)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                Go to Previous [Alt+Z]"))
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControlbtnSkip method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControlbtnSkip() As System.Web.UI.HtmlControls.HtmlButton
        Dim ctrl As System.Web.UI.HtmlControls.HtmlButton
        Dim parser As System.Web.UI.IParserAccessor
        ctrl = New System.Web.UI.HtmlControls.HtmlButton
        Me.btnSkip = ctrl
        
        ctrl.ID = "btnSkip"
        
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "NewButton hideclass")
        
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "font-weight: normal;height:30px;")
        
        parser = CType(ctrl, System.Web.UI.IParserAccessor)
        
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                Skip to Next [Alt+X]"))
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControlbtSave method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControlbtSave() As System.Web.UI.WebControls.Button
        Dim ctrl As System.Web.UI.WebControls.Button
        ctrl = New System.Web.UI.WebControls.Button
        Me.btSave = ctrl
        ctrl.ApplyStyleSheetSkin(Me.Page)
        
        ctrl.ID = "btSave"
        
        ctrl.CssClass = "NewButton"
        
        ctrl.Text = "Save [Alt+S]"
        
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "height:30px;")
        
        ctrl.UseSubmitBehavior = False
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControlhidPdCode method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControlhidPdCode() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        Me.hidPdCode = ctrl
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        
        ctrl.Value = ""
        
        ctrl.ID = "hidPdCode"
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControlhidProdesc method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControlhidProdesc() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        Me.hidProdesc = ctrl
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        
        ctrl.Value = ""
        
        ctrl.ID = "hidProdesc"
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControlhdnSelectedRow method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControlhdnSelectedRow() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        Me.hdnSelectedRow = ctrl
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        
        ctrl.ID = "hdnSelectedRow"
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControlrbtnlrequesttype method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControlrbtnlrequesttype() As System.Web.UI.WebControls.RadioButtonList
        Dim ctrl As System.Web.UI.WebControls.RadioButtonList
        ctrl = New System.Web.UI.WebControls.RadioButtonList
        Me.rbtnlrequesttype = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me.Page)
        
        ctrl.ID = "rbtnlrequesttype"
        
        ctrl.RepeatDirection = System.Web.UI.WebControls.RepeatDirection.Horizontal
        
        ctrl.CssClass = "Mandatory"
        
        Me.__BuildControl__control169(ctrl.Items)
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control170 method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control170() As System.Web.UI.WebControls.ListItem
        Dim ctrl As System.Web.UI.WebControls.ListItem
        ctrl = New System.Web.UI.WebControls.ListItem
        
        ctrl.Text = "Cytology"
        
        ctrl.Value = "C"
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control171 method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control171() As System.Web.UI.WebControls.ListItem
        Dim ctrl As System.Web.UI.WebControls.ListItem
        ctrl = New System.Web.UI.WebControls.ListItem
        
        ctrl.Text = "Biopsy"
        
        ctrl.Value = "B"
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control172 method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control172() As System.Web.UI.WebControls.ListItem
        Dim ctrl As System.Web.UI.WebControls.ListItem
        ctrl = New System.Web.UI.WebControls.ListItem
        
        ctrl.Text = "Bone Marrow"
        
        ctrl.Value = "M"
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control169 method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub __BuildControl__control169(ByVal __ctrl As System.Web.UI.WebControls.ListItemCollection)
        Dim __ctrl41 As System.Web.UI.WebControls.ListItem
        __ctrl41 = Me.__BuildControl__control170
        __ctrl.Add(__ctrl41)
        
        Dim __ctrl42 As System.Web.UI.WebControls.ListItem
        __ctrl42 = Me.__BuildControl__control171
        __ctrl.Add(__ctrl42)
        
        Dim __ctrl43 As System.Web.UI.WebControls.ListItem
        __ctrl43 = Me.__BuildControl__control172
        __ctrl.Add(__ctrl43)
        
    End Sub
    
    '''<summary>
    '''__BuildControltxtSpecimen method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControltxtSpecimen() As System.Web.UI.HtmlControls.HtmlTextArea
        Dim ctrl As System.Web.UI.HtmlControls.HtmlTextArea
        ctrl = New System.Web.UI.HtmlControls.HtmlTextArea
        Me.txtSpecimen = ctrl
        ctrl.TemplateControl = Me
        
        ctrl.ID = "txtSpecimen"
        
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 100%;")
        
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("maxlength", "1000")
        
        Return ctrl
    End Function
    
    '''<summary>
    '''__BuildControltxtDiagnosis method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method, as doing so could cause this page to malfunction.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControltxtDiagnosis() As System.Web.UI.HtmlControls.HtmlTextArea
        Dim ctrl As System.Web.UI.HtmlControls.HtmlTextArea
        ctrl = New System.Web.UI.HtmlControls.HtmlTextArea
        Me.txtDiagnosis = ctrl
        ctrl.TemplateControl = Me
        
        ctrl.ID = "txtDiagnosis"
        
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 100%;")
        
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("maxlength", "1000")
        
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("readonly", "")
        
        Return ctrl
    End Function
    
End Class
End Namespace
