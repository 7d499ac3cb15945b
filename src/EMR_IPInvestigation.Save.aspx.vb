Imports System.Reflection
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain

Imports System.Data
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.IO

Imports System.Web
Imports System.Collections.Generic

Partial Public Class EMR_IPInvestigation
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Turns every grdItem row into an IpInvestigationDTO, validates it, and attaches the pathology
    ''' requests staged in _dtPathology plus any radiology checklist. It then saves the list with an
    ''' IPConsultDto header through IPInvestigationBLL.Save. A validation failure shows a warning,
    ''' focuses the offending control and returns False before Save is reached. On success the grids
    ''' are reloaded and True is returned; exceptions are logged, shown as a generic error and
    ''' return False.
    ''' </summary>
    Private Function SaveInvestigation() As Boolean
        Try
            Dim lstInvestigations As New List(Of IpInvestigationDTO)
            Dim bllIpInv As New IPInvestigationBLL
            Dim ipConsult As New IPConsultDto
            Dim genfun As New GenFunction
            Dim bllSettings As New SettingsBLL
            Dim hospsetting As HospitalSettingsDto
            Dim dtAIChk As New DataTable
            Dim objPath As PathologyDTO
            Dim InvBLL As New InvestigationBLL
            Dim blnPriority As Boolean = False

            '--- Procedure List
            If grdItem.Rows.Count = 0 And txtOtherInvgst.Value.Length = 0 Then
                ' With no grid rows and no free-text investigation there is nothing to save, and
                ' hdnChanged is reset to 0 just as after a successful save.
                RunScript("ShowError('Warning','No Procedures Selected.');", False)
                Me.hdnChanged.Value = "0"
                Return False
            End If

            For ct As Integer = 0 To grdItem.Rows.Count - 1
                Dim ipInv = New IpInvestigationDTO

                ipInv.ProcedureCode = DirectCast(grdItem.Rows(ct).FindControl("txtPdCode"), HtmlInputHidden).Value
                ipInv.ProcedureName = DirectCast(grdItem.Rows(ct).FindControl("txtProcName"), HtmlInputHidden).Value

                ' The Mandatory class comes from CheckRemarksrequired; one marked row with empty
                ' remarks stops the whole save.
                If DirectCast(grdItem.Rows(ct).FindControl("txtRemarks"), HtmlTextArea).Attributes("class").Contains("Mandatory") AndAlso String.IsNullOrEmpty(DirectCast(grdItem.Rows(ct).FindControl("txtRemarks"), HtmlTextArea).Value) Then
                    RunScript("ShowError('Warning','Remarks Required.');", False)
                    DirectCast(grdItem.Rows(ct).FindControl("txtRemarks"), HtmlTextArea).Focus()
                    Return False
                End If
                ipInv.Remarks = DirectCast(grdItem.Rows(ct).FindControl("txtRemarks"), HtmlTextArea).Value
                ' Remarks keep their quotes, doubled, whereas the pathology text fields had quotes
                ' removed.
                ipInv.Remarks = ipInv.Remarks.Replace("'", "''")

                ipInv.OutletCode = DirectCast(grdItem.Rows(ct).FindControl("txtOutletCode"), HtmlInputHidden).Value
                ' A positive credit limit below the total scheme amount requires approval on
                ' scheme "I" rows, e.g. a limit of 1000 against a total of 1500. Otherwise, with
                ' an insurance number, the row's txtApprovalRequired flag decides; without one, no
                ' approval is needed. A limit of 0 skips the first test. An empty or non-numeric
                ' total makes CDbl throw and ends in the Catch with the failure message.
                If Val(lblMaxCreditLimit.Text) < CDbl(txtTotalSchemeAmount.Value) And Val(lblMaxCreditLimit.Text) > 0 And DirectCast(grdItem.Rows(ct).FindControl("txtScheme"), HtmlInputHidden).Value = "I" Then
                    ipInv.ApprovalReq = True
                ElseIf Me.hdnInsuranceNo.Value <> "" Then
                    ipInv.ApprovalReq = IIf(DirectCast(grdItem.Rows(ct).FindControl("txtApprovalRequired"), HtmlInputHidden).Value = "Y", True, False)
                Else
                    ipInv.ApprovalReq = False
                End If

                If DirectCast(grdItem.Rows(ct).FindControl("txtScheme"), HtmlInputHidden).Value = "I" Then
                    ipInv.InsuranceCoverd = "Y"
                Else
                    ipInv.InsuranceCoverd = "N"
                End If

                ' hdnStatus "New" marks an item added on this page, which takes the current time
                ' as its visit date. Any other status is treated as an existing item, whose stored
                ' visit date is parsed back with dd/MM/yyyy hh:mm:ss tt.
                ipInv.ItemEditted = IIf(DirectCast(grdItem.Rows(ct).FindControl("hdnStatus"), HtmlInputHidden).Value = "New", False, True)

                If ipInv.ItemEditted Then
                    genfun.ConvertToDate(DirectCast(grdItem.Rows(ct).FindControl("txtVisitDate"), HtmlInputHidden).Value.Trim, ipInv.VisitDate, "dd/MM/yyyy hh:mm:ss tt")
                Else
                    ipInv.VisitDate = Date.Now()
                End If

                ' Rows hidden in the grid are still sent, flagged Removed, rather than left out of
                ' the list.
                ipInv.Removed = Not grdItem.Rows(ct).Visible

                ' Rate is set only for a positive number; empty, zero or non-numeric text leaves
                ' the DTO's default.
                If Not String.IsNullOrEmpty(DirectCast(grdItem.Rows(ct).FindControl("txtRate"), HtmlInputText).Value) Then
                    If Val(DirectCast(grdItem.Rows(ct).FindControl("txtRate"), HtmlInputText).Value) > 0 Then
                        ipInv.Rate = Val(DirectCast(grdItem.Rows(ct).FindControl("txtRate"), HtmlInputText).Value)
                    End If
                End If

                ' For scheme "N" rows the entered rate is compared with PDN_RATE from
                ' InvestigationBLL.CheckNNullPdCode, e.g. 250 entered against 200 gives "Y". Equal
                ' rates or no rate row give "N", and other schemes leave DocRateEdited unset.
                If DirectCast(grdItem.Rows(ct).FindControl("txtScheme"), HtmlInputHidden).Value = "N" Then
                    dtAIChk = InvBLL.CheckNNullPdCode(DirectCast(grdItem.Rows(ct).FindControl("txtPdCode"), HtmlInputHidden).Value, Session("HoCode"))
                    If dtAIChk.Rows.Count > 0 Then
                        If Val(DirectCast(grdItem.Rows(ct).FindControl("txtRate"), HtmlInputText).Value) <> Val(dtAIChk.Rows(0)("PDN_RATE")) Then
                            ipInv.DocRateEdited = "Y"
                        Else
                            ipInv.DocRateEdited = "N"
                        End If
                    Else
                        ipInv.DocRateEdited = "N"
                    End If
                End If
                ipInv.UserCode = DirectCast(grdItem.Rows(ct).FindControl("hdnUserCode"), HtmlInputHidden).Value
                ipInv.InsuranceSlno = hdnInsuranceNo.Value

                ' The scheme code goes only on scheme "Y" or "I" rows, while the room code needs
                ' both an insurance number and a scheme code on the page.
                If DirectCast(grdItem.Rows(ct).FindControl("txtScheme"), HtmlInputHidden).Value = "Y" Or DirectCast(grdItem.Rows(ct).FindControl("txtScheme"), HtmlInputHidden).Value = "I" Then
                    ipInv.Schemecode = hdnSchemeCode.Value
                End If
                If hdnInsuranceNo.Value <> "" AndAlso hdnSchemeCode.Value <> "" Then
                    ipInv.RoomCode = hdnRoomCode.Value
                Else
                    ipInv.RoomCode = ""
                End If

                ipInv.Serialno = Val(DirectCast(grdItem.Rows(ct).FindControl("txtItemSlno"), HtmlInputHidden).Value)
                ipInv.CVSlno = hdnCVSlno.Value
                ipInv.TRSlno = hdnTRSlno.Value
                ipInv.PRSlno = DirectCast(grdItem.Rows(ct).FindControl("hdnPrSlno"), HtmlInputHidden).Value

                ' A future date, when given, must parse as dd/MM/yyyy or the save stops. The
                ' requested date is read only together with a future date; without one, both are
                ' cleared.
                If DirectCast(grdItem.Rows(ct).FindControl("txtfuturedate"), HtmlInputText).Value <> "" Then
                    Dim dateStr As String = DirectCast(grdItem.Rows(ct).FindControl("txtfuturedate"), HtmlInputText).Value
                    Dim dtFuturedate As DateTime
                    If genfun.ConvertToDate(dateStr, dtFuturedate, "dd/MM/yyyy") = False Then
                        genfun.RunScript(Me, "ShowError('Warning','Invalid Future Date')", False)
                        genfun.AddToLogFile("IPInvestigation.aspx: SaveInvestigation: Invalid Future Request Date,RowNo:" & ct + 1, Nothing, "", "")
                        DirectCast(grdItem.Rows(ct).FindControl("txtfuturedate"), HtmlInputText).Focus()
                        Return False
                    Else
                        ipInv.FutureReqDate = dtFuturedate
                    End If

                    If DirectCast(grdItem.Rows(ct).FindControl("hdnReqestedDate"), HtmlInputHidden).Value <> "" Then
                        Dim dtReqDate As String = DirectCast(grdItem.Rows(ct).FindControl("hdnReqestedDate"), HtmlInputHidden).Value
                        Dim dtRequest As DateTime
                        If genfun.ConvertToDate(dtReqDate, dtRequest, "dd/MM/yyyy") = False Then
                            ipInv.Requesteddate = Nothing
                            genfun.RunScript(Me, "ShowError('Warning','Invalid Request Date')", False)
                            genfun.AddToLogFile("IPInvestigation.aspx: SaveInvestigation: Invalid Request Date,RowNo:" & ct + 1, Nothing, "", "")
                            DirectCast(grdItem.Rows(ct).FindControl("hdnReqestedDate"), HtmlInputHidden).Focus()
                            Return False
                        Else
                            ipInv.Requesteddate = dtRequest
                        End If
                    End If
                Else
                    ipInv.FutureReqDate = Nothing
                    ipInv.Requesteddate = Nothing
                End If

                ' Any row with priority "H" raises the header priority to "H" after the loop,
                ' whatever dpSelect says.
                ipInv.ProcdPriority = DirectCast(grdItem.Rows(ct).FindControl("ddlPriority"), DropDownList).SelectedValue
                If ipInv.ProcdPriority = "H" Then
                    blnPriority = True
                End If

                ''----------pathology investigations
                If _dtPathology IsNot Nothing AndAlso _dtPathology.Rows.Count > 0 Then
                    If _dtPathology.Select("Pdcode='" & ipInv.ProcedureCode & "' and ItemSlno='" & ipInv.Serialno & "' ").Count > 0 Then
                        Dim row() As DataRow = _dtPathology.Select("Pdcode='" & ipInv.ProcedureCode & "' and ItemSlno='" & ipInv.Serialno & "' ")
                        If row.Count > 0 Then
                            Dim ProcPat As DataRow
                            For Each ProcPat In row
                                objPath = New PathologyDTO
                                objPath.ProcedureCode = ProcPat("Pdcode")
                                objPath.RequestType = ProcPat("ReqType")
                                objPath.Specimen = ProcPat("Specimen")
                                objPath.ClinicalDetail = ProcPat("ClinicalDetail")
                                objPath.Radiologyfinding = ProcPat("Radiology")
                                objPath.PreOperativeFind = ProcPat("PreOperative")
                                ' The "Y"/"N" text flags become Booleans; anything other than "Y"
                                ' is False.
                                If ProcPat("IsPrevBiopsy") = "Y" Then
                                    objPath.IsPrevBiopsy = True
                                Else
                                    objPath.IsPrevBiopsy = False
                                End If
                                objPath.PrevBiopsyDetail = ProcPat("PrevBiopsyDetail")
                                If ProcPat("IsFuturebiopsy") = "Y" Then
                                    objPath.IsfutureBiopsy = True
                                Else
                                    objPath.IsfutureBiopsy = False
                                End If

                                objPath.futureBiopsyDetail = ProcPat("FutureBiopsyDet")
                                objPath.haematologyDetail = ProcPat("Haematology")
                                objPath.Comments = ProcPat("Comments")
                                ' The Datetime column holds text, which is parsed here with the
                                ' 24-hour dd/MM/yyyy HH:mm:ss layout.
                                genfun.ConvertToDate(ProcPat("Datetime"), objPath.Pathdate, "dd/MM/yyyy HH:mm:ss")
                                ipInv.lstPathology.Add(objPath)
                            Next
                        End If
                    End If
                End If
                ''--- radiology checklist-----
                If DirectCast(grdItem.Rows(ct).FindControl("hdnPlain"), HtmlInputHidden).Value.Trim <> "" Or DirectCast(grdItem.Rows(ct).FindControl("hdnIVContrast"), HtmlInputHidden).Value.Trim <> "" Or DirectCast(grdItem.Rows(ct).FindControl("hdnRectalContrast"), HtmlInputHidden).Value.Trim <> "" Or DirectCast(grdItem.Rows(ct).FindControl("hdnOralContrast"), HtmlInputHidden).Value.Trim <> "" Or DirectCast(grdItem.Rows(ct).FindControl("txtMannitol"), HtmlTextArea).Value.Trim <> "" Then
                    ' A non-blank plain, IV, rectal or oral contrast field or mannitol note
                    ' produces one checklist entry tied to the procedure code and serial number;
                    ' the mannitol text has its quotes doubled.
                    Dim LstRadCheck = New List(Of RadChecklist)
                    Dim radcheck = New RadChecklist
                    radcheck.Plain = DirectCast(grdItem.Rows(ct).FindControl("hdnPlain"), HtmlInputHidden).Value
                    radcheck.IVContrast = DirectCast(grdItem.Rows(ct).FindControl("hdnIVContrast"), HtmlInputHidden).Value
                    radcheck.RectalContrast = DirectCast(grdItem.Rows(ct).FindControl("hdnRectalContrast"), HtmlInputHidden).Value
                    radcheck.OralContrast = DirectCast(grdItem.Rows(ct).FindControl("hdnOralContrast"), HtmlInputHidden).Value
                    radcheck.Mannitol = DirectCast(grdItem.Rows(ct).FindControl("txtMannitol"), HtmlTextArea).Value.Replace("'", "''")
                    radcheck.ProcCode = ipInv.ProcedureCode
                    radcheck.RCOrder = ipInv.Serialno
                    ipInv.RadChecklist.Add(radcheck)
                ElseIf DirectCast(grdItem.Rows(ct).FindControl("hdnChecklistmandat"), HtmlInputHidden).Value = "Y" Then
                    RunScript("ShowError('Warning','Please enter Radiology checklist for " & HttpUtility.JavaScriptStringEncode(HttpUtility.HtmlEncode(DirectCast(grdItem.Rows(ct).FindControl("divItem"), HtmlGenericControl).InnerText.Trim.Replace("'", ""))) & "')", True)
                    DirectCast(grdItem.Rows(ct).FindControl("txtRemarks"), HtmlTextArea).Focus()
                    Return False
                End If
                lstInvestigations.Add(ipInv)
            Next

            Dim admitDate As DateTime
            ' AdmitDate from the query string must parse as dd/MM/yyyy; otherwise the thrown
            ' exception ends in the generic failure message, after every row has already passed
            ' validation.
            If genfun.ConvertToDate(Request("AdmitDate"), admitDate, "dd/MM/yyyy") = False Then
                Throw New Exception("Invalid Visit Date")
            End If

            '-----------------  header details

            ipConsult.CurrentDateTime = DateTime.Now
            ipConsult.DoctorCode = Request("DoCode")
            ipConsult.VisitSlNo = Request("IPNo")
            ipConsult.PatientNo = Request("pt_no")
            ipConsult.VisitDate = admitDate
            ipConsult.UserCode = Session("UserCode")
            ipConsult.InsuranceNo = Me.hdnInsuranceNo.Value
            ipConsult.CVSlno = Me.hdnCVSlno.Value
            ipConsult.TRSlno = Me.hdnTRSlno.Value

            ipConsult.IPOthrInvestigation = Me.txtOtherInvgst.Value.Replace("'", " ")

            ' dpSelect index 0, 1 and 2 map to "L", "H" and "S"; the comparisons with "1" and "2"
            ' rely on VB converting those strings to numbers. Any other index leaves Priority
            ' unset unless a row forced "H".
            If dpSelect.SelectedIndex = 0 Then
                ipConsult.Priority = "L"
            ElseIf dpSelect.SelectedIndex = "1" Then
                ipConsult.Priority = "H"
            ElseIf dpSelect.SelectedIndex = "2" Then
                ipConsult.Priority = "S"
            End If
            If blnPriority = True Then
                ipConsult.Priority = "H"
            End If
            ipConsult.BedCode = hdnBedCode.Value
            hospsetting = bllSettings.GetHospitalSettings()

            ' A non-empty PageFrom switches to a verbal order save. The call details come from the
            ' query string, and the slno from VoSlno or, when that is empty, from ViewState. A
            ' missing DblVerifyChk or EyeWitnessChk query value makes ToString throw and ends in
            ' the Catch.
            If (Request("PageFrom") IsNot Nothing) AndAlso Request("PageFrom").Trim.Length > 0 Then
                Dim objIPVerborder = New IPVerbalOrderDto()
                objIPVerborder.IP_NO = Request("IpNo")
                objIPVerborder.UserCode = Session("UserCode")
                objIPVerborder.VOC_ADMDOCODE = Request("DoCode")
                objIPVerborder.VOC_CALLDOCODE = Request("VOC_CALLDOCODE")
                objIPVerborder.VOC_CALLUSCODE = Session("UserCode")
                objIPVerborder.VOC_INSTRCTIONS = Request("VOC_INSTRCTIONS")
                objIPVerborder.VOC_VERIFYINSTR = Request("VOC_VERIFYINSTR")
                genfun.ConvertToDate(Request("VOD_CALLDATE"), objIPVerborder.VOD_CALLDATE, "dd/MM/yyyy hh:mm:ss tt")

                If Request("VoSlno") <> "" Then
                    _VonSlno = Val(Request("VoSlno"))
                Else

                    _VonSlno = Val(ViewState("VonSlno"))
                End If

                If Request("DblVerifyChk").ToString().Trim() = "Y" Then
                    objIPVerborder.dblVerifChk = True
                    objIPVerborder.dblVerifUser = Request("DblVerifyUser")
                End If
                If Request("EyeWitnessChk").ToString().Trim() = "Y" Then
                    objIPVerborder.EyeWitnessChk = True
                    objIPVerborder.EyeWitnessUser = Request("EyeWitnessUser")
                End If

                bllIpInv.Save(lstInvestigations, ipConsult, hospsetting.EnableInvgstRequest, "", "VO", Val(_VonSlno), objIPVerborder)
                ' After Save, the order's VON_SLNO is read back from the DTO and kept in both the
                ' field and ViewState, so a later save on this page without a VoSlno reuses it.
                ' The parent window also receives the number in hidReqNo and reloads through
                ' BtnLoadPrev.
                _VonSlno = objIPVerborder.VON_SLNO
                Me.ViewState("VonSlno") = objIPVerborder.VON_SLNO
                RunScript("window.parent.$('#hidReqNo').val(" & objIPVerborder.VON_SLNO & ");", False)
                RunScript("window.parent.$('#BtnLoadPrev').click();", False)
            Else
                bllIpInv.Save(lstInvestigations, ipConsult, hospsetting.EnableInvgstRequest, "", "", 0, Nothing)
            End If
            ' The grids are reloaded after saving, and printing is enabled only if grdItem still
            ' has rows.
            LoadItems(rbtnlType.SelectedValue)
            LoadInvestigations()
            Me.hdnChanged.Value = "0"
            RunScript("ShowSuccess();", False)
            If Me.grdItem.Rows.Count > 0 Then
                btnShowPrint.Disabled = False
            End If
            Return True
        Catch ex As Exception
            Dim logFun As New GenFunction
            logFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , " & "Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Save Investigation');", False)
            Return False
        Finally
            ' Runs on every exit, including validation returns and exceptions, so the save button
            ' is always re-enabled.
            RunScript("$('#btSave').removeAttr('disabled');", False)
        End Try
    End Function

    ''' <summary>
    ''' Applies thead/tfoot sectioning to grdItem after each bind, skipping rows that are Nothing.
    ''' </summary>
    Protected Sub grdItem_DataBound(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdItem.DataBound
        Try
            grdItem.UseAccessibleHeader = True
            If Not IsNothing(grdItem.HeaderRow) Then
                grdItem.HeaderRow.TableSection = TableRowSection.TableHeader
            End If
            If Not IsNothing(grdItem.TopPagerRow) Then
                grdItem.TopPagerRow.TableSection = TableRowSection.TableHeader
            End If
            If Not IsNothing(grdItem.BottomPagerRow) Then
                grdItem.BottomPagerRow.TableSection = TableRowSection.TableFooter
            End If
        Catch ex As Exception
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , " & "Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

End Class
