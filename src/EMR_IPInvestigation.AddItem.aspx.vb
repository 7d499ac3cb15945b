' Adds a procedure chosen in the selection grid to the order grid grdItem, for the patient and
' admission given by the Pt_No and IpNo request values. The handler rebuilds grdItem's rows into a
' new DataTable from the posted controls. While doing so it runs a series of checks: ICD mapping,
' an earlier request not yet billed, a billed request with no result, and the repeat interval. Any
' of these checks can stop the postback by opening a confirmation dialog on the client. Each
' dialog saves the sender and event args in session, and hidden fields (hdnICDProMapBool,
' hidUnbilledEntry, hidResultEntry, hidDurationcheck) are read here as the user's earlier answers,
' so a confirmed check does not prompt again. When every check passes, the new row is appended,
' the grid is rebound, and client scripts re-initialise the page; exceptions are logged and
' swallowed.
Imports System
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports System.Web
Imports System.IO
Imports System.Globalization
Imports System.Web.Services
Imports System.Web.Script.Services

Partial Class EMR_IPInvestigation
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Only the AddItem command does any work. Any other command name skips straight to the
    ''' client-script refresh after the Select.
    ''' </summary>
    Protected Sub grdItemSelection_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles grdItemSelection.RowCommand

        Try
            ' Rebuilt from nothing on every call and then bound to grdItem, so its contents
            ' replace the grid. The existing grid rows are copied in first and the new item is
            ' added last.
            Dim dtDemandInvestigationBilling As New DataTable
            ' Holds the ItemSlno of the last grid row copied. The new item gets slNo + 1, so an
            ' empty grid gives it 1.
            Dim slNo As Integer = 0
            Dim gf As New GenFunction
            Dim dtCheckIfBilled As DataTable
            Dim investigationDll As New IPInvestigationBLL
            ' Becomes True once any grid row with the selected code has been accepted as a
            ' confirmed duplicate. It is never reset inside the loop.
            Dim duplicateCounted As Boolean = False
            ' Starts True, which adds the new item with no future date unless the loop turns it
            ' False.
            Dim FutureDateCheck As Boolean = True
            ' Counts the accepted duplicates of the selected code. Meeting another duplicate while
            ' this is already above zero shows the "two times" warning and stops the add.
            Dim clicknum As Integer = 0
            Select Case e.CommandName
                Case "AddItem"
                    ' The command source sits in a cell inside the row, so two Parent steps reach
                    ' the GridViewRow of the selection grid.
                    Dim row As GridViewRow = e.CommandSource.Parent.Parent
                    Dim hidTemplate As HtmlInputHidden = row.FindControl("hdnTemplate")
                    ' Template rows are not added here. The row's code is copied into the
                    ' page-level hidPdCode and the template insert handler takes over, so none of
                    ' the checks below run for templates.
                    If hidTemplate.Value = "Y" Then
                        Dim hiddenPDcode As HtmlInputHidden = row.FindControl("hidPdCode")
                        hidPdCode.Value = hiddenPDcode.Value
                        Me.hidInserttemplate_Click(sender, e)
                        Exit Sub
                    End If
                    Dim ShowProcViaICD As Boolean = False
                    Dim settingsDll As New SettingsBLL
                    ShowProcViaICD = settingsDll.GetDoctorSettings(Request("docode")).ShowProcViaICD
                    ' The ICD mapping check runs only when the doctor's setting enables it and the
                    ' user has not already accepted an unmapped procedure. hdnICDProMapBool goes
                    ' back to False after a successful add.
                    If ShowProcViaICD = True And hdnICDProMapBool.Value = False Then
                        Dim dtDiagnosis As New DataTable
                        Dim dtProcedure As New DataTable
                        Dim ipConsultationDto As New IPConsultDto
                        Dim ipConsultationDll As New IPConsultBLL
                        Dim ipDiagnosisDll As New IpDiagnosisBLL
                        Dim investigationType As InvestigationDto.InvestigationType
                        Dim icdCodeList As New List(Of String)
                        Dim schcode As String = ""
                        Dim insSlno As Boolean = False
                        Dim dtAdmitDetail As New DataTable
                        Dim RouteCode As String = ""
                        Dim doctorSettings As DoctorSettingsDto
                        investigationType = rbtnlType.SelectedValue
                        ' The admission row supplies the scheme code, route code and insurance
                        ' flag that narrow the mapped procedure list. With no admission row they
                        ' stay empty and False.
                        dtAdmitDetail = ipConsultationDll.Get_IPAdmissDetails(Request("IpNo"))
                        If dtAdmitDetail IsNot Nothing AndAlso dtAdmitDetail.Rows.Count > 0 Then
                            Dim admitRow As DataRow
                            admitRow = dtAdmitDetail.Rows(0)
                            ' insSlno only records whether INS_SLNO has a value; the value itself
                            ' is not used.
                            If Not IsDBNull(admitRow("INS_SLNO")) Then
                                insSlno = True
                            Else
                                insSlno = False
                            End If
                            If Not IsDBNull(admitRow("SC_CODE")) Then
                                schcode = admitRow("SC_CODE")
                            End If
                            If Not IsDBNull(admitRow("RC_CODE")) Then
                                RouteCode = admitRow("RC_CODE")
                            End If
                        End If
                        doctorSettings = settingsDll.GetDoctorSettings(Request("DoCode"))
                        ' The consultation's OpnKey scopes the diagnosis lookup on the next line.
                        ipConsultationDto = ipConsultationDll.GetIPConsultation(Request("IpNo"), Request("Pt_no"), Request("DoCode"))
                        dtDiagnosis = ipDiagnosisDll.LoadDiagnosis(Request("Pt_no"), ipConsultationDto.OpnKey, Nothing, Request("DoCode"), Request("IpNo"))
                        ' With no diagnoses, dtProcedure stays an empty table. The mapping test
                        ' below is then skipped and the item goes on to the other checks without
                        ' an ICD prompt.
                        If dtDiagnosis.Rows.Count > 0 Then
                            For Each drDiagnosis As DataRow In dtDiagnosis.Rows
                                icdCodeList.Add(drDiagnosis.Item("ICD_CODE"))
                            Next
                            ' chkDispAll decides the fourth argument (True when unchecked, False
                            ' when checked). The search mode passed is "S" when AnyWhereSearch is
                            ' off and an empty string otherwise.
                            If Me.chkDispAll.Checked = False Then
                                dtProcedure = investigationDll.GetItemsByICDMapping(icdCodeList, investigationType, Request("DoCode"), True, schcode, RouteCode, insSlno,
                                                                                 Me.txtSearch.Value, Session("HoCode").ToString.Trim, IIf(doctorSettings.AnyWhereSearch = False, "S", ""), "I")
                            Else
                                dtProcedure = investigationDll.GetItemsByICDMapping(icdCodeList, investigationType, Request("DoCode"), False, schcode, RouteCode, insSlno,
                                                                                Me.txtSearch.Value, Session("HoCode").ToString.Trim, IIf(doctorSettings.AnyWhereSearch = False, "S", ""), "I")
                            End If
                        End If
                        ' Only a non-empty mapped list can reject a selection. The code tested is
                        ' the first ';'-separated field of the command argument.
                        If dtProcedure.Rows.Count > 0 Then
                            Dim strArgumentIcd As String = e.CommandArgument.ToString
                            Dim separatorsIcd() As Char = New Char() {";"c}
                            Dim chPdCode = strArgumentIcd.Split(separatorsIcd)(0)
                            Dim procedureFil() As DataRow = dtProcedure.Select("PDCODE='" + chPdCode + "'", "")
                            ' When the code is not in the mapped list, the alert text is set and
                            ' the sender and args are kept under GridSelSender and
                            ' GridSelEventArg. Both keys are cleared again after a successful add.
                            If procedureFil.Length = 0 Then
                                Session("GridSelSender") = sender
                                Session("GridSelEventArg") = e
                                pICDMapAlertMessage.InnerText = "The selected Procedure is not mapped to patient's current diagnosed ICD's. Do you want to add the Procedure?"
                                gf.RunScript(Me, "DisplayUnmappedICDProcAlert()")
                                Exit Sub
                            End If
                        End If
                    End If

                    ' Same selection-grid row as above. The new item's description, hidden fields
                    ' and cell values are read from it further down.
                    Dim row1 As GridViewRow = e.CommandSource.Parent.Parent
                    ' The columns mirror the fields bound in grdItem. None of them is given a
                    ' type, so every value, including serial numbers and dates, is stored as a
                    ' string.
                    dtDemandInvestigationBilling.Columns.Add("PdCode")
                    dtDemandInvestigationBilling.Columns.Add("Description")
                    dtDemandInvestigationBilling.Columns.Add("CPT")
                    dtDemandInvestigationBilling.Columns.Add("Outlet")
                    dtDemandInvestigationBilling.Columns.Add("Rate")
                    dtDemandInvestigationBilling.Columns.Add("ReqDate")
                    dtDemandInvestigationBilling.Columns.Add("Remarks")
                    dtDemandInvestigationBilling.Columns.Add("Scheme")
                    dtDemandInvestigationBilling.Columns.Add("ApprovalRequired")
                    dtDemandInvestigationBilling.Columns.Add("OutletCode")
                    dtDemandInvestigationBilling.Columns.Add("ApprovalStatus")
                    dtDemandInvestigationBilling.Columns.Add("Billed")
                    dtDemandInvestigationBilling.Columns.Add("Status")

                    dtDemandInvestigationBilling.Columns.Add("ItemSlno")
                    dtDemandInvestigationBilling.Columns.Add("PROCNAME")
                    dtDemandInvestigationBilling.Columns.Add("LabStatus")

                    dtDemandInvestigationBilling.Columns.Add("FUTUREDATE")
                    dtDemandInvestigationBilling.Columns.Add("IsFutureRequest")
                    dtDemandInvestigationBilling.Columns.Add("RequestedDate")
                    dtDemandInvestigationBilling.Columns.Add("PRSlno")
                    dtDemandInvestigationBilling.Columns.Add("PROCD_PRIORITY")

                    dtDemandInvestigationBilling.Columns.Add("UserCode")

                    dtDemandInvestigationBilling.Columns.Add("ReportType")

                    dtDemandInvestigationBilling.Columns.Add("Plain")
                    dtDemandInvestigationBilling.Columns.Add("IVContrast")
                    dtDemandInvestigationBilling.Columns.Add("RectalContrast")
                    dtDemandInvestigationBilling.Columns.Add("OralContrast")
                    dtDemandInvestigationBilling.Columns.Add("Mannitol")

                    dtDemandInvestigationBilling.Columns.Add("pgc_OrderChecklist")
                    dtDemandInvestigationBilling.Columns.Add("pgc_checklistmandat")
                    dtDemandInvestigationBilling.Columns.Add("testGroup")

                    ' arr(0) is the procedure code compared with grid rows and sent to the
                    ' lookups. arr(1) is the text shown as the procedure in the warning messages.
                    Dim strArgument As String = e.CommandArgument.ToString
                    Dim separators() As Char = New Char() {";"c}
                    Dim arr As Array = strArgument.Split(separators)

                    ' Each pass checks one grid row against the selected code and also copies that
                    ' row into the new table, so edits posted in the grid survive the rebind.
                    For rowIndex As Integer = 0 To Me.grdItem.Rows.Count - 1
                        ' Overwritten on each pass, so after the loop hiddelecteditem holds the
                        ' code of the last grid row, not the selected code.
                        hiddelecteditem.Value = CType(grdItem.Rows(rowIndex).FindControl("txtPdCode"), HtmlInputHidden).Value

                        ' A saved row with the same code that is not billed and has no future date
                        ' leads to a database query for requests that are still unbilled.
                        If CType(grdItem.Rows(rowIndex).FindControl("txtPdCode"), HtmlInputHidden).Value = arr(0).ToString And CType(grdItem.Rows(rowIndex).FindControl("txtBilledStatus"), HtmlInputHidden).Value = "N" And CType(grdItem.Rows(rowIndex).FindControl("hdnStatus"), HtmlInputHidden).Value = "Saved" And CType(grdItem.Rows(rowIndex).FindControl("txtfuturedate"), HtmlInputText).Value = "" Then
                            dtCheckIfBilled = investigationDll.CheckItemBilled(arr(0).ToString.Trim, Request("Pt_No"), Request("IpNo"))

                            If dtCheckIfBilled IsNot Nothing AndAlso dtCheckIfBilled.Rows.Count > 0 Then
                                Dim drUnbilled() As DataRow = dtCheckIfBilled.Select("MARK='N'", "")
                                ' hidUnbilledEntry "0" means the user has not confirmed yet. The
                                ' dialog opens, sender and args are kept under Session "sender"
                                ' and "object", and the handler stops before anything is added.
                                ' With "1" the row is counted as an accepted duplicate instead.
                                If Not drUnbilled Is Nothing And drUnbilled.Count > 0 And hidUnbilledEntry.Value = "0" Then
                                    Dim strMessage As String
                                    strMessage = "<b> Procedure  already requested and   not billed yet. </b>"
                                    strMessage = strMessage & "<h4>Are you sure to continue with same procedure?</h4>"

                                    gf.RunScript(Me, " $('#divBilled').html('" + HttpUtility.JavaScriptStringEncode(strMessage) + "');", True)
                                    gf.RunScript(Me, "$('#dialogbilledconfirm').data('callfrom','grid');", True)
                                    gf.RunScript(Me, "$('#dialogbilledconfirm').dialog('open');", True)
                                    Session("sender") = sender
                                    Session("object") = e
                                    Exit Sub
                                Else
                                    If hidUnbilledEntry.Value = "1" Then
                                        duplicateCounted = True
                                        clicknum = clicknum + 1

                                    End If

                                End If
                            End If
                        End If


                        ' An unsaved New row with the same code counts as a pending duplicate.
                        ' Example: a confirmed saved row sets clicknum to 1, then a New row with
                        ' the same code finds clicknum > 0, shows the warning, and nothing is
                        ' added.
                        If CType(grdItem.Rows(rowIndex).FindControl("txtPdCode"), HtmlInputHidden).Value = arr(0).ToString And CType(grdItem.Rows(rowIndex).FindControl("txtBilledStatus"), HtmlInputHidden).Value = "N" And CType(grdItem.Rows(rowIndex).FindControl("hdnStatus"), HtmlInputHidden).Value = "New" Then

                            If clicknum > 0 Then
                                RunScript("ShowError('Warning','Procedure " + HttpUtility.JavaScriptStringEncode(HttpUtility.HtmlEncode(arr(1).ToString)) + " already requested  two times not billed yet. ');")
                                Exit Sub
                            Else
                                duplicateCounted = True
                                clicknum = clicknum + 1

                            End If

                        End If
                        '****If the Item is already consumed then Check whether is is billed or not
                        If duplicateCounted = False Then
                            ' Reached only while no duplicate has been counted. A billed row with
                            ' the same code and no future date is checked for a pending result.
                            If CType(grdItem.Rows(rowIndex).FindControl("txtBilledStatus"), HtmlInputHidden).Value = "Y" Then
                                If CType(grdItem.Rows(rowIndex).FindControl("txtPdCode"), HtmlInputHidden).Value = arr(0).ToString And CType(grdItem.Rows(rowIndex).FindControl("txtfuturedate"), HtmlInputText).Value = "" Then

                                    Dim Status As Integer = investigationDll.GetResultcheckedItem(arr(0).ToString, Request("Pt_No"), Request("IpNo"))
                                    ' A status of 2 opens the result-pending dialog when there has
                                    ' been no earlier confirmation. After confirmation
                                    ' (hidResultEntry 1) the row counts as a duplicate, or refuses
                                    ' the add if one was already counted.
                                    If hidResultEntry.Value = "0" And Status = 2 Then
                                        Dim strMessage As String
                                        strMessage = "<b> Procedure  already requested and  result not entered yet. </b>"
                                        strMessage = strMessage & "<h4>Are you sure to continue with same procedure?</h4>"

                                        gf.RunScript(Me, " $('#DivCon').html('" + HttpUtility.JavaScriptStringEncode(strMessage) + "');", True)
                                        gf.RunScript(Me, "$('#dialogconfirm').data('callfrom','grid');", True)
                                        gf.RunScript(Me, "$('#dialogconfirm').dialog('open');", True)
                                        Session("sender") = sender
                                        Session("object") = e
                                        Exit Sub
                                    Else
                                        If hidResultEntry.Value = 1 Then
                                            If clicknum > 0 Then
                                                RunScript("ShowError('Warning','Procedure " + HttpUtility.JavaScriptStringEncode(HttpUtility.HtmlEncode(arr(1).ToString)) + " already requested  two times not billed yet. ');")
                                                Exit Sub
                                            Else
                                                duplicateCounted = True
                                                clicknum = clicknum + 1

                                            End If

                                        End If
                                    End If
                                End If
                            End If

                        End If


                        '**************Checking for repeat duration ********
                        If hidDurationcheck.Value = 0 And CType(grdItem.Rows(rowIndex).FindControl("txtPdCode"), HtmlInputHidden).Value = arr(0).ToString Then
                            Dim dtRepeatdetail As DataTable
                            ' The repeat interval, description and last bill date are all taken
                            ' from the first returned row only.
                            dtRepeatdetail = investigationDll.CheckRepeatDuration(arr(0).ToString, Request("PT_NO").ToString.Trim)
                            If dtRepeatdetail IsNot Nothing AndAlso dtRepeatdetail.Rows.Count > 0 Then
                                ' A null interval, or one that is zero or less, turns the repeat
                                ' check off for this row.
                                If Not IsDBNull(dtRepeatdetail.Rows(0)("PDN_REPEATDURATION")) AndAlso dtRepeatdetail.Rows(0)("PDN_REPEATDURATION") > 0 Then
                                    If Not IsDBNull(dtRepeatdetail.Rows(0)("BillDate")) Then
                                        Dim dtNow As Date
                                        Dim dtBill As Date
                                        Dim DateDiff As Double
                                        ' Now is formatted with the invariant culture in the same
                                        ' 12-hour pattern used to convert BillDate, so both dates
                                        ' go through the same conversion before they are
                                        ' subtracted.
                                        gf.ConvertToDate(Date.Now.ToString("dd/MM/yyyy hh:mm:ss tt", CultureInfo.InvariantCulture), dtNow, "dd/MM/yyyy hh:mm:ss tt")
                                        gf.ConvertToDate(dtRepeatdetail.Rows(0)("BillDate"), dtBill, "dd/MM/yyyy hh:mm:ss tt")
                                        ' The difference is in fractional days. Example: an
                                        ' interval of 7 with a bill 3.5 days ago gives 3.5 < 7 and
                                        ' opens the dialog, while 7.2 days passes.
                                        DateDiff = (dtNow - dtBill).TotalDays
                                        If DateDiff < dtRepeatdetail.Rows(0)("PDN_REPEATDURATION") Then
                                            Dim strMessage As String
                                            strMessage = "<h3>Investigation Should Be Done Over A Specific Period.</h3></br>"
                                            strMessage = strMessage & "<span>Procedure  &nbsp; &nbsp; &nbsp;&nbsp; :</span> &nbsp; <b>" & HttpUtility.HtmlEncode(Convert.ToString(dtRepeatdetail.Rows(0)("PDC_DESC"))) & "</b></br></br>"
                                            strMessage = strMessage & "<span>Test duration  &nbsp; :</span> &nbsp; <b>" & HttpUtility.HtmlEncode(Convert.ToString(dtRepeatdetail.Rows(0)("PDN_REPEATDURATION"))) & " days</b></br></br>"
                                            strMessage = strMessage & "<span>Result Entered on &nbsp;  : </span> &nbsp; <b>" & HttpUtility.HtmlEncode(Convert.ToString(dtRepeatdetail.Rows(0)("BillDate"))) & "</b></br></br>"
                                            strMessage = strMessage & "<h4>Are you sure to continue with same procedure?</h4>"
                                            gf.RunScript(Me, " $('#divRepeat').html('" + HttpUtility.JavaScriptStringEncode(strMessage) + "');", True)
                                            gf.RunScript(Me, "$('#dialogDurationconfirm').data('callfrom','grid');", True)
                                            gf.RunScript(Me, "$('#dialogDurationconfirm').dialog('open');", True)
                                            Session("sender") = sender
                                            Session("object") = e
                                            Exit Sub
                                        End If
                                    End If
                                End If
                            End If
                        ElseIf hidDurationcheck.Value = "1" And CType(grdItem.Rows(rowIndex).FindControl("txtPdCode"), HtmlInputHidden).Value = arr(0).ToString Then
                            If clicknum > 0 Then
                                RunScript("ShowError('Warning','Procedure " + HttpUtility.JavaScriptStringEncode(HttpUtility.HtmlEncode(arr(1).ToString)) + " already requested  two times not billed yet. ');")
                                Exit Sub
                            Else
                                duplicateCounted = True
                                clicknum = clicknum + 1

                            End If

                        End If


                        ' Copies the posted values of this grid row. Each control is found by ID
                        ' and cast, so a missing control throws, and the Catch below logs it.
                        Dim dr1 As DataRow
                        dr1 = dtDemandInvestigationBilling.NewRow
                        dr1("PdCode") = CType(grdItem.Rows(rowIndex).FindControl("txtPdCode"), HtmlInputHidden).Value
                        dr1("Description") = CType(grdItem.Rows(rowIndex).FindControl("divItem"), HtmlGenericControl).InnerText

                        dr1("Remarks") = CType(grdItem.Rows(rowIndex).FindControl("txtRemarks"), HtmlTextArea).Value
                        dr1("Scheme") = CType(grdItem.Rows(rowIndex).FindControl("txtScheme"), HtmlInputHidden).Value
                        dr1("ApprovalRequired") = CType(grdItem.Rows(rowIndex).FindControl("txtApprovalRequired"), HtmlInputHidden).Value
                        dr1("OutletCode") = CType(grdItem.Rows(rowIndex).FindControl("txtOutletCode"), HtmlInputHidden).Value

                        dr1("ReqDate") = CType(grdItem.Rows(rowIndex).FindControl("divDate"), HtmlGenericControl).InnerText

                        dr1("CPT") = CType(grdItem.Rows(rowIndex).FindControl("hidCPT"), HtmlInputHidden).Value
                        dr1("Rate") = CType(grdItem.Rows(rowIndex).FindControl("txtRate"), HtmlInputText).Value
                        dr1("ApprovalStatus") = CType(grdItem.Rows(rowIndex).FindControl("txtApprovalStatus"), HtmlInputHidden).Value

                        dr1("Billed") = CType(grdItem.Rows(rowIndex).FindControl("txtBilledStatus"), HtmlInputHidden).Value
                        dr1("Status") = CType(grdItem.Rows(rowIndex).FindControl("hdnStatus"), HtmlInputHidden).Value

                        ' Val turns a blank or non-numeric serial into 0.
                        dr1("ItemSlno") = Val(CType(grdItem.Rows(rowIndex).FindControl("txtItemSlno"), HtmlInputHidden).Value)
                        dr1("PROCNAME") = CType(grdItem.Rows(rowIndex).FindControl("txtProcName"), HtmlInputHidden).Value
                        dr1("LabStatus") = CType(grdItem.Rows(rowIndex).FindControl("txtLabStatus"), HtmlInputHidden).Value
                        dr1("FUTUREDATE") = CType(grdItem.Rows(rowIndex).FindControl("txtfuturedate"), HtmlInputText).Value
                        ' A blank future date marks the row as immediate and clears the requested
                        ' date. Otherwise the requested date is kept only if the hidden field
                        ' holds one.
                        If dr1("FUTUREDATE") = "" Then
                            dr1("IsFutureRequest") = "false"
                            dr1("RequestedDate") = ""
                        Else
                            dr1("IsFutureRequest") = "true"
                            If CType(grdItem.Rows(rowIndex).FindControl("hdnReqestedDate"), HtmlInputHidden).Value <> "" Then
                                dr1("RequestedDate") = CType(grdItem.Rows(rowIndex).FindControl("hdnReqestedDate"), HtmlInputHidden).Value
                            Else
                                dr1("RequestedDate") = ""
                            End If
                        End If
                        ' Once duplicateCounted is set it stays True for the rest of the loop, so
                        ' every later row overwrites FutureDateCheck. The last row visited after
                        ' the first duplicate decides whether the new row is future-dated.
                        If dr1("IsFutureRequest") = "true" And duplicateCounted = True Then
                            FutureDateCheck = True
                        ElseIf duplicateCounted = True Then
                            FutureDateCheck = False
                        End If
                        dr1("PRslno") = CType(grdItem.Rows(rowIndex).FindControl("hdnPrSlno"), HtmlInputHidden).Value
                        ' Overwritten on each pass, so slNo ends as the serial of the last grid
                        ' row, not the largest serial.
                        slNo = Val(dr1("ItemSlno"))
                        ' The priority is the row's drop-down selection as posted, so a change
                        ' made in the grid is kept.
                        dr1("PROCD_PRIORITY") = CType(grdItem.Rows(rowIndex).FindControl("ddlPriority"), DropDownList).SelectedValue

                        dr1("UserCode") = CType(grdItem.Rows(rowIndex).FindControl("hdnUserCode"), HtmlInputHidden).Value

                        dr1("ReportType") = CType(grdItem.Rows(rowIndex).FindControl("hdnReportType"), HtmlInputHidden).Value


                        dr1("Plain") = CType(grdItem.Rows(rowIndex).FindControl("hdnPlain"), HtmlInputHidden).Value
                        dr1("IVContrast") = CType(grdItem.Rows(rowIndex).FindControl("hdnIVContrast"), HtmlInputHidden).Value
                        dr1("RectalContrast") = CType(grdItem.Rows(rowIndex).FindControl("hdnRectalContrast"), HtmlInputHidden).Value
                        dr1("OralContrast") = CType(grdItem.Rows(rowIndex).FindControl("hdnOralContrast"), HtmlInputHidden).Value
                        dr1("Mannitol") = CType(grdItem.Rows(rowIndex).FindControl("txtMannitol"), HtmlTextArea).Value

                        dr1("pgc_OrderChecklist") = CType(grdItem.Rows(rowIndex).FindControl("hdnChecklist"), HtmlInputHidden).Value
                        dr1("pgc_checklistmandat") = CType(grdItem.Rows(rowIndex).FindControl("hdnChecklistmandat"), HtmlInputHidden).Value
                        dr1("testGroup") = CType(grdItem.Rows(rowIndex).FindControl("hdntestGroup"), HtmlInputHidden).Value

                        dtDemandInvestigationBilling.Rows.Add(dr1)
                    Next

                    ' After the loop, the database is queried again for the selected code. This
                    ' happens even when no grid row has that code, so earlier requests outside the
                    ' grid are also caught.
                    dtCheckIfBilled = investigationDll.CheckItemBilled(arr(0).ToString.Trim, Request("Pt_No"), Request("IpNo"))
                    If dtCheckIfBilled IsNot Nothing AndAlso dtCheckIfBilled.Rows.Count > 0 Then
                        Dim drBilled() As DataRow = dtCheckIfBilled.Select("MARK='N'", "")
                        ' Uses the same hidUnbilledEntry gate as inside the loop. "0" opens the
                        ' unbilled dialog and stops; otherwise the billed entries are examined.
                        If Not drBilled Is Nothing And drBilled.Count > 0 And hidUnbilledEntry.Value = "0" Then
                            Dim strMessage As String
                            strMessage = "<b>Procedure  already requested and not billed yet.</b>"
                            strMessage = strMessage & "<h4>Are you sure to continue with same procedure?</h4>"
                            gf.RunScript(Me, " $('#divBilled').html('" + HttpUtility.JavaScriptStringEncode(strMessage) + "');", True)
                            gf.RunScript(Me, "$('#dialogbilledconfirm').data('callfrom','grid');", True)
                            gf.RunScript(Me, "$('#dialogbilledconfirm').dialog('open');", True)
                            Session("sender") = sender
                            Session("object") = e
                            Exit Sub
                        Else
                            ' Billed entries (MARK 'Y') lead to the result-status check. It
                            ' prompts only while hidResultEntry is "0" and the status is 2; in
                            ' every other case the add continues.
                            drBilled = dtCheckIfBilled.Select("MARK='Y'", "")
                            If drBilled.Count > 0 Then
                                Dim Status As Integer = investigationDll.GetResultcheckedItem(arr(0).ToString, Request("Pt_No"), Request("IpNo"))
                                If hidResultEntry.Value = "0" And Status = 2 Then
                                    Dim strMessage As String
                                    strMessage = "<b> Procedure  " + HttpUtility.HtmlEncode(arr(1).ToString()) + "  already requested and  result not entered yet. </b>"
                                    strMessage = strMessage & "<h4>Are you sure to continue with same procedure?</h4>"

                                    gf.RunScript(Me, " $('#DivCon').html('" + HttpUtility.JavaScriptStringEncode(strMessage) + "');", True)
                                    gf.RunScript(Me, "$('#dialogconfirm').data('callfrom','grid');", True)
                                    gf.RunScript(Me, "$('#dialogconfirm').dialog('open');", True)
                                    Session("sender") = sender
                                    Session("object") = e
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                    ' A page-level repeat-interval check for the selected code, whether or not it
                    ' is in the grid. It uses the same fractional-day comparison as inside the
                    ' loop.
                    If hidDurationcheck.Value = 0 Then
                        Dim dtRepeatdetail As DataTable
                        dtRepeatdetail = investigationDll.CheckRepeatDuration(arr(0).ToString, Request("PT_NO").ToString.Trim)
                        If dtRepeatdetail IsNot Nothing AndAlso dtRepeatdetail.Rows.Count > 0 Then
                            If Not IsDBNull(dtRepeatdetail.Rows(0)("PDN_REPEATDURATION")) AndAlso dtRepeatdetail.Rows(0)("PDN_REPEATDURATION") > 0 Then
                                If Not IsDBNull(dtRepeatdetail.Rows(0)("BillDate")) Then
                                    Dim dtNow As Date
                                    Dim dtBill As Date
                                    Dim DateDiff As Double
                                    gf.ConvertToDate(Date.Now.ToString("dd/MM/yyyy hh:mm:ss tt", CultureInfo.InvariantCulture), dtNow, "dd/MM/yyyy hh:mm:ss tt")
                                    gf.ConvertToDate(dtRepeatdetail.Rows(0)("BillDate"), dtBill, "dd/MM/yyyy hh:mm:ss tt")
                                    DateDiff = (dtNow - dtBill).TotalDays
                                    If DateDiff < dtRepeatdetail.Rows(0)("PDN_REPEATDURATION") Then
                                        Dim strMessage As String
                                        strMessage = "<h3>Investigation Should Be Done Over A Specific Period.</h3></br>"
                                        strMessage = strMessage & "<span>Procedure  &nbsp; &nbsp; &nbsp;&nbsp; :</span> &nbsp; <b>" & HttpUtility.HtmlEncode(Convert.ToString(dtRepeatdetail.Rows(0)("PDC_DESC"))) & "</b></br></br>"
                                        strMessage = strMessage & "<span>Test duration  &nbsp; :</span> &nbsp; <b>" & HttpUtility.HtmlEncode(Convert.ToString(dtRepeatdetail.Rows(0)("PDN_REPEATDURATION"))) & " days</b></br></br>"
                                        strMessage = strMessage & "<span>Result Entered On &nbsp;  : </span> &nbsp; <b>" & HttpUtility.HtmlEncode(Convert.ToString(dtRepeatdetail.Rows(0)("BillDate"))) & "</b></br></br>"
                                        strMessage = strMessage & "<h4>Are you sure to continue with same procedure?</h4>"
                                        gf.RunScript(Me, " $('#divRepeat').html('" + HttpUtility.JavaScriptStringEncode(strMessage) + "');", True)
                                        gf.RunScript(Me, "$('#dialogDurationconfirm').data('callfrom','grid');", True)
                                        gf.RunScript(Me, "$('#dialogDurationconfirm').dialog('open');", True)
                                        Session("sender") = sender
                                        Session("object") = e
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' The new row is appended after all the copied rows, so after binding it is
                    ' the last row of grdItem. The checklist and focus steps below depend on that.
                    Dim dr As DataRow
                    dr = dtDemandInvestigationBilling.NewRow
                    dr("PdCode") = arr(0).ToString
                    dr("Description") = CType(row1.FindControl("divItem"), HtmlGenericControl).InnerText
                    dr("ReqDate") = ""
                    dr("Remarks") = ""

                    ' CPT and rate are read from fixed cell positions 5 and 8 of the selection
                    ' row, so reordering that grid's columns changes what is stored here.
                    dr("CPT") = row1.Cells(5).Text
                    dr("Rate") = row1.Cells(8).Text
                    dr("Scheme") = CType(row1.FindControl("txtScheme"), HtmlInputHidden).Value
                    dr("ApprovalRequired") = CType(row1.FindControl("txtApprovalRequired"), HtmlInputHidden).Value
                    dr("OutletCode") = CType(row1.FindControl("txtOutletCode"), HtmlInputHidden).Value
                    dr("ApprovalStatus") = ""
                    dr("Billed") = "N"
                    dr("Status") = "New"
                    dr("PROCNAME") = CType(row1.FindControl("txtProcName"), HtmlInputHidden).Value
                    ' Example: if the last grid row has serial 4, the new item gets 5.
                    dr("ItemSlno") = slNo + 1
                    dr("LabStatus") = "N"
                    ' With no accepted duplicate, or when the last row examined after the first
                    ' duplicate was future-dated, the item is added for now. Otherwise a confirmed
                    ' duplicate is scheduled for the next day. The remaining case shows the
                    ' warning and adds nothing.
                    If FutureDateCheck = True Then
                        dr("FUTUREDATE") = ""
                        dr("IsFutureRequest") = "false"
                        dr("RequestedDate") = ""
                    ElseIf clicknum > 0 Then
                        ' The next day comes from the server clock and is written as dd/MM/yyyy.
                        dr("FUTUREDATE") = Date.Now.AddDays(1).ToString("dd/MM/yyyy")
                        dr("IsFutureRequest") = "true"
                        dr("RequestedDate") = ""
                    Else
                        dr("FUTUREDATE") = ""
                        dr("IsFutureRequest") = "false"
                        dr("RequestedDate") = ""
                        RunScript("ShowError('Warning','Procedure " + HttpUtility.JavaScriptStringEncode(HttpUtility.HtmlEncode(arr(1).ToString)) + " already requested  two times not billed yet.');", True)
                        Exit Sub


                    End If
                    dr("PRslno") = ""
                    ' A new item always starts with priority "L" and the current user's code from
                    ' session.
                    dr("PROCD_PRIORITY") = "L"
                    dr("UserCode") = Session("UserCode").ToString.Trim
                    dr("ReportType") = CType(row1.FindControl("hdnReportType"), HtmlInputHidden).Value

                    ' The contrast and mannitol fields start empty for a new item, unlike copied
                    ' rows, which keep their posted values.
                    dr("Plain") = ""
                    dr("IVContrast") = ""
                    dr("RectalContrast") = ""
                    dr("OralContrast") = ""
                    dr("Mannitol") = ""

                    ' The checklist values come from the Item-suffixed hidden fields of the
                    ' selection row. These IDs differ from the ones read from grdItem rows in the
                    ' loop.
                    dr("pgc_OrderChecklist") = CType(row1.FindControl("hdnChecklistItem"), HtmlInputHidden).Value
                    dr("pgc_checklistmandat") = CType(row1.FindControl("hdnChecklistmandatItem"), HtmlInputHidden).Value
                    dr("testGroup") = CType(row1.FindControl("hdntestGroupItem"), HtmlInputHidden).Value

                    dtDemandInvestigationBilling.Rows.Add(dr)
                    ' Marks all rows as unchanged before the table is bound.
                    dtDemandInvestigationBilling.AcceptChanges()
                    ' The billed, unbilled and scheme amounts are reset to zero, formatted with
                    ' _decimalCount decimal places. This happens before CheckCreditLimit runs
                    ' below.
                    Me.lblBilledAmt.Text = FormatNumber(0, Convert.ToInt32(_decimalCount))
                    Me.lblUnbilledAmt.Text = FormatNumber(0, Convert.ToInt32(_decimalCount))
                    Me.txtSchemeAmount.Value = FormatNumber(0, Convert.ToInt32(_decimalCount))
                    Me.txtSchemeAmtOther.Value = FormatNumber(0, Convert.ToInt32(_decimalCount))
                    Me.grdItem.DataSource = dtDemandInvestigationBilling
                    Me.grdItem.DataBind()
                    ' When the added item has a mandatory checklist, the overlay opens with the
                    ' item's description as its title. The checklist panel is then shown on the
                    ' last grid row, which is the new item.
                    If (CType(row1.FindControl("hdnChecklistmandatItem"), HtmlInputHidden).Value = "Y") Then
                        RunScript("$('#divOverlayAdvice').show();" &
                                       "$('.lblCheclistHead').text('Checklist for " & HttpUtility.JavaScriptStringEncode(CType(row1.FindControl("divItem"), HtmlGenericControl).InnerText.Trim()) & "')")
                        RunScript("$('#" & grdItem.Rows(grdItem.Rows.Count - 1).FindControl("divRadChecklist").ClientID & "').show();")
                        RunScript("Adjustpathology();setDatePicker();")
                    End If
                    ' Resetting hidResultEntry makes the next add ask about pending results again.
                    hidResultEntry.Value = 0
                    If dtDemandInvestigationBilling.Rows.Count > 0 Then
                        ' Focus goes to the remarks box of the new item, the last row.
                        grdItem.Rows(grdItem.Rows.Count - 1).FindControl("txtRemarks").Focus()
                    End If
                    ' Both checks run after binding, once the grid holds the new row.
                    CheckCreditLimit()
                    CheckRemarksrequired()
                    ' Clearing the ICD acceptance flag and the stored grid event means the next
                    ' selection is checked against the ICD mapping again.
                    hdnICDProMapBool.Value = False
                    Session("GridSelSender") = Nothing
                    Session("GridSelEventArg") = Nothing
                    Exit Select
            End Select
            ' These client scripts re-initialise the page after the postback. They run for any
            ' command name, but not when a check above exited early or an exception was thrown.
            RunScript(" $('#divDictIndicator').hide();")
            RunScript("SetInvesEnt();")
            RunScript("setDatePicker();")
            RunScript("setminimumDate();")
            RunScript("ShowFilledDateFiledForGridItem();")
            RunScript("$('#grdItemSelection').nodoubletapzoom();")
            RunScript("SetDivHeights();")
        Catch ex As Exception
            ' The error is logged with the method name, message and requested URL and is not
            ' rethrown, so this handler shows the user no error and skips the client scripts
            ' above.
            Dim gf As New GenFunction
            gf.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex)
        End Try

    End Sub

End Class
