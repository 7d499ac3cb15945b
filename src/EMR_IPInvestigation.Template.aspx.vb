' Handles postbacks of an inpatient investigation page that merge the items of a chosen radiology
' template into the order grid. The click handler first reads every grid row back into a
' DataTable. It then looks up the admission's insurance, scheme, room and bed, and fetches the
' template items priced for that scheme and room. Each template item passes an ICD-mapping check,
' a duplicate check, a requested-but-unbilled check, a pending-result check and a repeat-duration
' check. The last two can pause the loop with a client confirm dialog, saving the position in
' hidIndex so a later postback resumes there. Toggling the scheme-only box reloads the item list
' for the selected investigation type.
Imports System.Web
Imports System.Web.Services
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain


Partial Class EMR_IPInvestigation
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Hidden on the client by its id through script at the end of the template insert.
    ''' </summary>
    Protected WithEvents divTemplateItems As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' Compared against False before the ICD-mapping check; while it reads anything else the check
    ''' is skipped, and it is set back to False once a template item is accepted.
    ''' </summary>
    Protected WithEvents hdnICDProMapBool As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Only the value "Y" turns on the check that template items map to the patient's ICD codes.
    ''' </summary>
    Protected WithEvents hdnSetICDMapping As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Receives the prompt text shown when a template item is not mapped to the patient's
    ''' diagnoses.
    ''' </summary>
    Protected WithEvents pTemplateUnmappedICDProMsg As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    ''' <summary>
    ''' Runs once per template insert and again after each confirmed dialog; hidIndex,
    ''' hidResultEntry and hidDurationcheck carry the loop position and the confirm state between
    ''' these postbacks.
    ''' </summary>
    Protected Sub hidInserttemplate_Click(sender As Object, e As EventArgs) Handles hidInserttemplate.Click
        Try
            Dim dtDirItem As New DataTable
            Dim row As DataRow
            Dim Itmcount As Integer = 0
            Dim ipbll As New IPConsultBLL
            Dim InsBll As New InsuranceBLL
            Dim InsDto As New InsuranceDto
            Dim scode As String = ""
            Dim Rcode As String = ""
            Dim Bcode As String = ""
            Dim Fn As New GenFunction
            Dim dtAdmsn As New DataTable
            Dim isInsId As Boolean = False
            Dim invBll As New IPInvestigationBLL
            Dim cnslDto As New IPConsultDto
            Dim sSetting As New SettingsBLL
            Dim showDesc As String = "N"
            ' Cleared first so the warning names only items skipped in this postback.
            hidValidationMessage.Value = ""
            ' The column set mirrors the controls read from each grid row below and the values set
            ' for new template rows, so one table can be rebound to grdItem; a new column needs
            ' both a control read and a default for new rows.
            dtDirItem.Columns.Add("PdCode")
            dtDirItem.Columns.Add("Description")
            dtDirItem.Columns.Add("CPT")
            dtDirItem.Columns.Add("Outlet")
            dtDirItem.Columns.Add("Rate")


            dtDirItem.Columns.Add("ReqDate")
            dtDirItem.Columns.Add("Remarks")
            dtDirItem.Columns.Add("Scheme")
            dtDirItem.Columns.Add("ApprovalRequired")
            dtDirItem.Columns.Add("OutletCode")
            dtDirItem.Columns.Add("ApprovalStatus")
            dtDirItem.Columns.Add("Billed")

            dtDirItem.Columns.Add("Status")
            dtDirItem.Columns.Add("ItemSlno")
            dtDirItem.Columns.Add("PROCNAME")
            dtDirItem.Columns.Add("LabStatus")
            dtDirItem.Columns.Add("FUTUREDATE")
            dtDirItem.Columns.Add("IsFutureRequest")
            dtDirItem.Columns.Add("RequestedDate")
            dtDirItem.Columns.Add("PRSlno")
            dtDirItem.Columns.Add("PROCD_PRIORITY")
            dtDirItem.Columns.Add("UserCode")
            dtDirItem.Columns.Add("REPORTTYPE")
            dtDirItem.Columns.Add("Plain")
            dtDirItem.Columns.Add("IVContrast")
            dtDirItem.Columns.Add("RectalContrast")
            dtDirItem.Columns.Add("OralContrast")
            dtDirItem.Columns.Add("Mannitol")
            dtDirItem.Columns.Add("pgc_OrderChecklist")
            dtDirItem.Columns.Add("pgc_checklistmandat")
            dtDirItem.Columns.Add("testGroup")
            ' The doctor's secondary-description setting is passed to the client through a hidden
            ' field.
            showDesc = sSetting.GetDoctorSettings(Request("Docode")).ShowSecondaryDesc
            hdnShowDesc.Value = showDesc
            ' Rebuilds the current order list from the posted grid so existing rows, including
            ' ones added by an earlier pass of this handler, survive the rebind; the grid is the
            ' only store of pending rows here.
            For rowIndex As Integer = 0 To grdItem.Rows.Count - 1
                row = dtDirItem.NewRow()
                row("PdCode") = CType(grdItem.Rows(rowIndex).FindControl("txtPdCode"), HtmlInputHidden).Value
                row("Description") = CType(grdItem.Rows(rowIndex).FindControl("divItem"), HtmlGenericControl).InnerText
                row("Remarks") = CType(grdItem.Rows(rowIndex).FindControl("txtRemarks"), HtmlTextArea).Value
                row("Scheme") = CType(grdItem.Rows(rowIndex).FindControl("txtScheme"), HtmlInputHidden).Value
                row("ApprovalRequired") = CType(grdItem.Rows(rowIndex).FindControl("txtApprovalRequired"), HtmlInputHidden).Value
                row("OutletCode") = CType(grdItem.Rows(rowIndex).FindControl("txtOutletCode"), HtmlInputHidden).Value
                row("ReqDate") = CType(grdItem.Rows(rowIndex).FindControl("divDate"), HtmlGenericControl).InnerText
                row("CPT") = CType(grdItem.Rows(rowIndex).FindControl("hidCPT"), HtmlInputHidden).Value
                row("Rate") = CType(grdItem.Rows(rowIndex).FindControl("txtRate"), HtmlInputText).Value
                row("ApprovalStatus") = CType(grdItem.Rows(rowIndex).FindControl("txtApprovalStatus"), HtmlInputHidden).Value
                row("Billed") = CType(grdItem.Rows(rowIndex).FindControl("txtBilledStatus"), HtmlInputHidden).Value

                row("Status") = CType(grdItem.Rows(rowIndex).FindControl("hdnStatus"), HtmlInputHidden).Value
                ' Val turns an empty or non-numeric serial into 0.
                row("ItemSlno") = Val(CType(grdItem.Rows(rowIndex).FindControl("txtItemSlno"), HtmlInputHidden).Value)
                row("PROCNAME") = CType(grdItem.Rows(rowIndex).FindControl("txtProcName"), HtmlInputHidden).Value
                row("LabStatus") = CType(grdItem.Rows(rowIndex).FindControl("txtLabStatus"), HtmlInputHidden).Value
                row("FUTUREDATE") = CType(grdItem.Rows(rowIndex).FindControl("txtfuturedate"), HtmlInputText).Value
                ' Whether a row is a future request is read from its posted flag, from which
                ' RowDataBound hides its date box. A row for now drops any requested date.
                If CType(grdItem.Rows(rowIndex).FindControl("hdnFutureRequest"), HtmlInputHidden).Value <> "true" Then
                    row("IsFutureRequest") = "false"
                    row("RequestedDate") = ""
                Else
                    row("IsFutureRequest") = "true"
                    If (CType(grdItem.Rows(rowIndex).FindControl("hdnReqestedDate"), HtmlInputHidden).Value = "") Then
                        row("RequestedDate") = ""
                    Else
                        row("RequestedDate") = CType(grdItem.Rows(rowIndex).FindControl("hdnReqestedDate"), HtmlInputHidden).Value
                    End If
                End If
                row("PRslno") = CType(grdItem.Rows(rowIndex).FindControl("hdnPrSlno"), HtmlInputHidden).Value
                row("PROCD_PRIORITY") = CType(grdItem.Rows(rowIndex).FindControl("ddlPriority"), DropDownList).SelectedValue
                row("UserCode") = CType(grdItem.Rows(rowIndex).FindControl("hdnUserCode"), HtmlInputHidden).Value
                row("ReportType") = CType(grdItem.Rows(rowIndex).FindControl("hdnReportType"), HtmlInputHidden).Value
                row("Plain") = CType(grdItem.Rows(rowIndex).FindControl("hdnPlain"), HtmlInputHidden).Value
                row("IVContrast") = CType(grdItem.Rows(rowIndex).FindControl("hdnIVContrast"), HtmlInputHidden).Value
                row("RectalContrast") = CType(grdItem.Rows(rowIndex).FindControl("hdnRectalContrast"), HtmlInputHidden).Value
                row("OralContrast") = CType(grdItem.Rows(rowIndex).FindControl("hdnOralContrast"), HtmlInputHidden).Value
                row("Mannitol") = CType(grdItem.Rows(rowIndex).FindControl("txtMannitol"), HtmlTextArea).Value
                row("pgc_OrderChecklist") = CType(grdItem.Rows(rowIndex).FindControl("hdnChecklist"), HtmlInputHidden).Value
                row("pgc_checklistmandat") = CType(grdItem.Rows(rowIndex).FindControl("hdnChecklistmandat"), HtmlInputHidden).Value
                row("testGroup") = CType(grdItem.Rows(rowIndex).FindControl("hdntestGroup"), HtmlInputHidden).Value
                ' Itmcount ends as the serial of the last grid row, not the largest, and new
                ' template rows are numbered after it; with rows 1, 2, 3 the next added row gets
                ' 4.
                Itmcount = Val(row("ItemSlno"))
                dtDirItem.Rows.Add(row)
            Next
            ' Only the first admission row is used; when none is returned, scode, Rcode and Bcode
            ' stay empty and isInsId stays False, so pricing falls to the non-scheme branch.
            dtAdmsn = ipbll.Get_IPAdmissDetails(Request("IpNo"))
            If (dtAdmsn IsNot Nothing AndAlso dtAdmsn.Rows.Count > 0) Then
                Dim dtRw As DataRow = dtAdmsn.Rows(0)
                If (IsDBNull(dtRw("INS_SLNO")) = False) Then
                    isInsId = True
                    InsDto = InsBll.GetInsurancesByInsSlNo(dtRw("INS_SLNO"))
                    lblMaxCreditLimit.Text = InsDto.IpMaxLimit
                    hdnInsuranceNo.Value = dtRw("INS_SLNO")
                    lblcapMaxCredit.Visible = True
                    lblMaxCreditLimit.Visible = True
                Else
                    isInsId = False
                    lblMaxCreditLimit.Text = CDbl(0)
                    lblcapMaxCredit.Visible = False
                    lblMaxCreditLimit.Visible = False
                End If

                If (IsDBNull(dtRw("SC_CODE")) = False) Then
                    scode = dtRw("SC_CODE")
                    hdnSchemeCode.Value = dtRw("SC_CODE")
                End If
                If (IsDBNull(dtRw("RC_CODE")) = False) Then
                    Rcode = dtRw("RC_CODE")
                    hdnRoomCode.Value = dtRw("RC_CODE")
                End If
                If (IsDBNull(dtRw("BD_CODE")) = False) Then
                    Bcode = dtRw("BD_CODE")
                    hdnBedCode.Value = dtRw("BD_CODE")
                End If
            End If

            Dim dtTemplateItems As New DataTable
            ' Template items come back for radiology, priced with the scheme, room and insurance
            ' flag; hidPdCode holds the template code and is also handed to the confirm dialog.
            dtTemplateItems = invBll.GetTemplateItems(InvestigationDto.InvestigationType.Radiology, Request("DoCode"), True, scode, Rcode, isInsId,
                                              hidPdCode.Value, Session("HoCode").ToString.Trim)
            If hdnSetICDMapping.Value = "Y" And hdnICDProMapBool.Value = False Then
                Dim ipDiagBll As New IpDiagnosisBLL()
                Dim dtPrvDiagnosis As New DataTable()
                Dim lstPrvICDCodes As New List(Of String)
                Dim diagbll As New DiagnosisBLL()
                Dim validFlag As Boolean = True
                ' The ICD check applies only when the consultation's visit date is today;
                ' comparing dd/MM/yyyy strings ignores the time, so a visit from yesterday skips
                ' the check.
                cnslDto = ipbll.GetIPConsultation(Request("IpNo"), Request("Pt_no"), Request("DoCode"))
                Dim dtVisitDt As String = cnslDto.VisitDate.ToString("dd/MM/yyyy")
                Dim dtCurrent As String = Date.Now.ToString("dd/MM/yyyy")
                If (dtVisitDt <> dtCurrent) Then validFlag = False

                ' Codes from the patient's earlier diagnoses for this admission and doctor form
                ' the list each template code is tested against.
                dtPrvDiagnosis = ipDiagBll.LoadDiagnosis(Request("Pt_no"), cnslDto.OpnKey, Nothing, Request("DoCode"), Request("IpNo"), "")
                If (dtPrvDiagnosis.Rows.Count > 0) Then
                    For Each r As DataRow In dtPrvDiagnosis.Rows
                        lstPrvICDCodes.Add(r("ICD_CODE"))
                    Next
                End If

                If (dtTemplateItems.Rows.Count > 0 And validFlag = True) Then
                    For Each r As DataRow In dtTemplateItems.Rows
                        ' The first unmapped item stops the whole insert: sender and event args
                        ' are kept in session and the alert is shown, so nothing from the template
                        ' is added in this postback.
                        If (diagbll.CheckIfProcMappedToICD(lstPrvICDCodes, r("PDCode").ToString.Trim, False) = False) Then
                            Session("TempAddSender") = sender
                            Session("TempAddEvent") = e
                            pTemplateUnmappedICDProMsg.InnerHtml = "One or  more Investigations set for the Template are not mapped to Patient's ICD's. Do you want to add this Template?"
                            Fn.RunScript(Me, "DisplayUnmappedTemplatedICDProcAlert()", False)
                            Exit Sub
                        End If
                    Next
                End If
            End If

            ' Four columns are added to hold the per-item pricing, approval and scheme values
            ' derived below.
            If (dtTemplateItems IsNot Nothing AndAlso dtTemplateItems.Rows.Count > 0) Then
                dtTemplateItems.Columns.Add(New DataColumn("SchemeCode"))
                dtTemplateItems.Columns.Add(New DataColumn("ApprovalRequired"))
                dtTemplateItems.Columns.Add(New DataColumn("Scheme"))
                dtTemplateItems.Columns.Add(New DataColumn("Rate"))
                ' Starts at hidIndex, which is 0 on a fresh insert and the index of the item that
                ' raised a dialog on a resumed one; items before it were already handled.
                For intI As Integer = hidIndex.Value To dtTemplateItems.Rows.Count - 1
                    ' An item already listed as unbilled is skipped and named in the warning; a
                    ' billed row with the same code does not block it.
                    If (dtDirItem.Select("PDCode='" & dtTemplateItems.Rows(intI)("PDCode") & "' and Billed='N' ").Count = 0) Then
                        Dim drTmpl As DataRow
                        drTmpl = dtTemplateItems.Rows(intI)
                        ' With a scheme, iprate wins over PDNRATE, which wins over ProcRate;
                        ' without one, only PDNRATE then ProcRate apply. For example, iprate null
                        ' and PDNRATE 500 give Rate 500 in either branch.
                        If scode.Length > 0 Then
                            If (Not IsDBNull(drTmpl("iprate"))) Then
                                drTmpl("Rate") = drTmpl("iprate")
                            ElseIf Not IsDBNull(drTmpl("PDNRATE")) Then
                                drTmpl("Rate") = drTmpl("PDNRATE")
                            Else
                                drTmpl("Rate") = drTmpl("ProcRate")
                            End If
                            If (Not IsDBNull(drTmpl("ipApproved"))) Then
                                drTmpl("ApprovalRequired") = drTmpl("ipApproved")
                            Else
                                drTmpl("ApprovalRequired") = "N"
                            End If
                            If (isInsId = True) Then
                                If (Not IsDBNull(drTmpl("IpSchemeCovered"))) Then
                                    drTmpl("Scheme") = "I"
                                Else
                                    drTmpl("Scheme") = "N"
                                End If
                            Else
                                If (Not IsDBNull(drTmpl("IpSchemeCovered"))) Then
                                    drTmpl("Scheme") = "Y"
                                Else
                                    drTmpl("Scheme") = "N"
                                End If
                            End If
                            drTmpl("SchemeCode") = scode
                        Else
                            If (Not IsDBNull(drTmpl("PDNRATE"))) Then
                                drTmpl("Rate") = drTmpl("PDNRATE")
                            Else
                                drTmpl("Rate") = drTmpl("ProcRate")
                            End If
                            drTmpl("ApprovalRequired") = "N"
                            drTmpl("Scheme") = "N"
                            drTmpl("SchemeCode") = ""
                        End If
                        Dim requestedProc As DataTable
                        ' Rows with MARK N are treated as requested and not yet billed, so the
                        ' item is named in the warning and skipped without a prompt.
                        requestedProc = invBll.CheckItemBilled(dtTemplateItems.Rows(intI)("PDCode").ToString.Trim, Request("PT_No"), Request("IpNo"))
                        If Not (requestedProc Is Nothing) AndAlso requestedProc.Rows.Count > 0 Then
                            Dim dr As DataRow() = requestedProc.Select("MARK='N'", "")
                            If Not (dr Is Nothing) And dr.Count > 0 Then
                                If (hidValidationMessage.Value <> "") Then
                                    hidValidationMessage.Value = hidValidationMessage.Value.ToString & " , " & dtTemplateItems.Rows(intI)("DESCRIPTION").ToString
                                Else
                                    hidValidationMessage.Value = dtTemplateItems.Rows(intI)("DESCRIPTION").ToString
                                End If
                                Continue For
                            Else
                                Dim checkeditem As Integer
                                ' A result of 2 prompts only while hidResultEntry is 0; the index
                                ' is saved so the postback after the dialog resumes on this same
                                ' item, which skips the prompt only if hidResultEntry is no longer
                                ' 0.
                                checkeditem = invBll.GetResultcheckedItem(dtTemplateItems.Rows(intI)("PDCode").ToString.Trim, Request("Pt_No"), Request("IpNo"))
                                If (hidResultEntry.Value = "0" And checkeditem = 2) Then
                                    Dim strMessage As String = "<b>" & dtTemplateItems.Rows(intI)("DESCRIPTION").ToString & "  already requested and  result not entered yet.</b>"
                                    strMessage = strMessage & "<h4>Are you sure to continue with same procedure?</h4>"
                                    ' The message is JavaScript-encoded before going into the
                                    ' script string, so quotes in a description do not end the
                                    ' string literal.
                                    Fn.RunScript(Me, " $('#DivCon').html('" & HttpUtility.JavaScriptStringEncode(strMessage) & "');", True)
                                    Fn.RunScript(Me, "$('#dialogconfirm').data('callfrom','template');", True)
                                    Fn.RunScript(Me, "$('#dialogconfirm').attr('callfrom','template');$('#dialogconfirm').attr('CoCode','" & HttpUtility.JavaScriptStringEncode(hidPdCode.Value) & "');", True)
                                    Fn.RunScript(Me, "$('#dialogconfirm').dialog('open');", True)
                                    hidIndex.Value = intI
                                    Exit Sub
                                End If
                            End If
                        End If
                        ' The repeat-duration check runs only while hidDurationcheck is 0; it
                        ' compares the days since the last bill with the procedure's repeat
                        ' interval when both are present and the interval is positive.
                        If hidDurationcheck.Value = 0 Then
                            Dim dtRepeatdetail As DataTable
                            dtRepeatdetail = invBll.CheckRepeatDuration(dtTemplateItems.Rows(intI)("PDCode").ToString.Trim, Request("PT_NO").ToString.Trim)
                            If Not (dtRepeatdetail Is Nothing) AndAlso dtRepeatdetail.Rows.Count > 0 Then
                                If Not IsDBNull(dtRepeatdetail.Rows(0)("PDN_REPEATDURATION")) AndAlso dtRepeatdetail.Rows(0)("PDN_REPEATDURATION") > 0 Then
                                    If Not IsDBNull(dtRepeatdetail.Rows(0)("BillDate")) Then
                                        Dim dtBill As Date
                                        Dim dtNow As Date
                                        Dim DateDiff As Double
                                        ' Both times go through the same dd/MM/yyyy hh:mm:ss tt
                                        ' format, so the subtraction works on values parsed alike;
                                        ' the difference is in fractional days.
                                        Fn.ConvertToDate(Date.Now.ToString("dd/MM/yyyy hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture), dtNow, "dd/MM/yyyy hh:mm:ss tt")
                                        Fn.ConvertToDate(dtRepeatdetail.Rows(0)("BillDate"), dtBill, "dd/MM/yyyy hh:mm:ss tt")
                                        DateDiff = (dtNow - dtBill).TotalDays

                                        ' For example, a 7-day interval and a bill 3.5 days ago
                                        ' give 3.5 < 7, so the dialog opens; at 8 days the item
                                        ' passes.
                                        If DateDiff < dtRepeatdetail.Rows(0)("PDN_REPEATDURATION") Then
                                            Dim strMessage As String = "<h3>Investigation Should Be Done Over A Specific Period.</h3></br>"
                                            strMessage = strMessage & "<span>Procedure  &nbsp; &nbsp; &nbsp;&nbsp; :</span> &nbsp; <b>" & dtRepeatdetail.Rows(0)("PDC_DESC") & "</b></br></br>"
                                            strMessage = strMessage & "<span>Test duration  &nbsp; :</span> &nbsp; <b>" & dtRepeatdetail.Rows(0)("PDN_REPEATDURATION") & " days</b></br></br>"
                                            strMessage = strMessage & "<span>Result Entered On &nbsp;  : </span> &nbsp; <b>" & dtRepeatdetail.Rows(0)("BillDate") & "</b></br></br>"
                                            strMessage = strMessage & "<h4>Are you sure to continue with same procedure?</h4>"
                                            hidIndex.Value = intI
                                            Fn.RunScript(Me, " $('#divRepeat').html('" & HttpUtility.JavaScriptStringEncode(strMessage) & "');", True)
                                            Fn.RunScript(Me, "$('#dialogDurationconfirm').data('callfrom','template');", True)
                                            Fn.RunScript(Me, "$('#dialogDurationconfirm').dialog('open');", True)
                                            Exit Sub
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        ' From here the item is accepted, and the ICD gate is reopened for the
                        ' next insert.
                        hdnICDProMapBool.Value = False
                        ' New rows start unbilled with status New, priority L, no dates or
                        ' contrast values, testGroup N and the current user's code.
                        row = dtDirItem.NewRow()
                        row("PdCode") = dtTemplateItems.Rows(intI)("PDCode")

                        row("Description") = dtTemplateItems.Rows(intI)("Description")

                        row("ReqDate") = ""
                        row("Remarks") = ""
                        row("CPT") = dtTemplateItems.Rows(intI)("CPT")

                        row("Rate") = dtTemplateItems.Rows(intI)("Rate")

                        row("Scheme") = dtTemplateItems.Rows(intI)("Scheme")
                        row("ApprovalRequired") = dtTemplateItems.Rows(intI)("ApprovalRequired")
                        row("OutletCode") = dtTemplateItems.Rows(intI)("OutletCode")
                        row("ApprovalStatus") = ""

                        row("Billed") = "N"
                        row("Status") = "New"
                        row("PROCNAME") = dtTemplateItems.Rows(intI)("PROCNAME")
                        row("FUTUREDATE") = ""
                        row("IsFutureRequest") = "false"
                        row("RequestedDate") = ""
                        row("PRslno") = ""
                        row("PROCD_PRIORITY") = "L"
                        row("ItemSlno") = Itmcount + 1
                        Itmcount += 1
                        row("UserCode") = Session("UserCode").ToString.Trim()
                        row("Plain") = ""
                        row("IVContrast") = ""
                        row("RectalContrast") = ""
                        row("OralContrast") = ""
                        row("Mannitol") = ""
                        row("pgc_OrderChecklist") = dtTemplateItems.Rows(intI)("pgc_OrderChecklist")
                        row("pgc_checklistmandat") = dtTemplateItems.Rows(intI)("pgc_checklistmandat")
                        row("testGroup") = "N"
                        dtDirItem.Rows.Add(row)
                        ' AcceptChanges marks the row as unchanged before binding.
                        dtDirItem.AcceptChanges()
                        ' Both confirm flags are reset after each accepted item, so a confirmation
                        ' covers only that item and the next one is checked again.
                        hidDurationcheck.Value = "0"
                        hidResultEntry.Value = "0"
                        ' Amount fields are zeroed here, and CheckCreditLimit runs once the loop
                        ' ends.
                        lblBilledAmt.Text = FormatNumber(0, _decimalCount)
                        lblUnbilledAmt.Text = FormatNumber(0, _decimalCount)

                        txtSchemeAmount.Value = FormatNumber(0, _decimalCount)
                        txtSchemeAmtOther.Value = FormatNumber(0, _decimalCount)

                        ' The grid is rebound after every accepted item, not once at the end.
                        ' Items added before a dialog stops the loop are therefore already in the
                        ' grid that the resumed postback reads back.
                        grdItem.DataSource = dtDirItem
                        grdItem.DataBind()
                        CheckRemarksrequired()
                        If (hidValidationMessage.Value <> "") Then
                            Fn.RunScript(Me, "ShowError('Warning','" & HttpUtility.JavaScriptStringEncode(hidValidationMessage.Value.ToString) & " already requested and  not billed yet. ');", True)
                        End If
                        ' Focus goes to the remarks box of the last grid row, which is the item
                        ' just added.
                        Dim remarksBox As System.Web.UI.Control = grdItem.Rows(grdItem.Rows.Count - 1).FindControl("txtRemarks")
                        remarksBox.Focus()
                    Else
                        ' Duplicate unbilled items are only collected here, and the warning
                        ' listing them is raised later.
                        If (hidValidationMessage.Value <> "") Then
                            hidValidationMessage.Value = hidValidationMessage.Value.ToString & " , " & dtTemplateItems.Rows(intI)("DESCRIPTION").ToString
                        Else
                            hidValidationMessage.Value = dtTemplateItems.Rows(intI)("DESCRIPTION").ToString
                        End If
                    End If
                Next
                ' The collected names are shown after the loop too, covering items skipped after
                ' the last accepted one.
                If (hidValidationMessage.Value <> "") Then
                    Fn.RunScript(Me, "ShowError('Warning','" & HttpUtility.JavaScriptStringEncode(hidValidationMessage.Value.ToString) & " already requested and  not billed yet. ');", True)
                End If
            End If
            ' Reached only when the loop finishes without a dialog, so the resume index and both
            ' confirm flags start over for the next insert.
            hidResultEntry.Value = 0
            hidIndex.Value = 0
            hidDurationcheck.Value = 0
            CheckCreditLimit()
            ' The dictation indicator and the template picker are hidden, and SetInvesEnt is run
            ' on the client.
            RunScript(" $('#divDictIndicator').hide();", False)
            RunScript(" $('#divTemplateItems').hide();", False)
            RunScript("SetInvesEnt();", False)
        Catch ex As Exception
            ' Errors are logged with the method name, message and raw URL and are not rethrown, so
            ' the page still renders with whatever was bound before the failure.
            Dim errFn As New GenFunction
            errFn.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try


    End Sub
    ''' <summary>
    ''' Reloads the item list for the investigation type selected in rbtnlType, cast to the enum,
    ''' whenever the scheme-only box changes.
    ''' </summary>
    Protected Sub chkSchemeOnly_CheckedChanged(sender As Object, e As EventArgs) Handles chkSchemeOnly.CheckedChanged
        LoadItems(CType(rbtnlType.SelectedValue, InvestigationDto.InvestigationType))
    End Sub

End Class
