' Builds the investigation grid for an inpatient consultation from query-string values.
' LoadInvestigations reads the doctor's secondary-description setting, checks the admit date and
' fetches the current consultation. It then loads either that consultation's saved investigations
' or, when the page is opened with a PageFrom value, a verbal order's investigations. Both paths
' add a "Status" column defaulting to "Saved", bind grdItem and fill amount fields. When
' ViewState("DiagnosisMust") is "Y", a missing principal diagnosis disables the inputs; afterwards
' other investigations, credit-limit and remarks checks and date-picker scripts follow.
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports System.Data
Imports System.IO
Imports System.Web.HttpContext
Imports System.Web
Imports System.Web.UI

Partial Class EMR_IPInvestigation
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Number of decimal places passed to FormatNumber for every amount field; it is converted with
    ''' CInt, so any fraction is rounded.
    ''' </summary>
    Private _decimalCount As Decimal

    ''' <summary>
    ''' Loading investigation details to the grid
    ''' </summary>
    Private Function LoadInvestigations() As Boolean
        Dim objIpInvestigationBll As New IPInvestigationBLL()
        Dim ipConsultBll As New IpConsultBLL()
        Dim objConsult As New IPConsultDto()
        Dim objIPDiagBll As New IpDiagnosisBLL()
        Dim genFun As New GenFunction
        Dim dt As New DataTable

        Dim dtDate As DateTime
        Dim dtPrimaryDiagnosis As New DataTable

        Dim dtOtherInvgst As New DataTable
        Dim strShowDesc As String = "N"
        Dim ObjSettings As New SettingsBLL
        Try

            ' The setting is copied into hdnShowDesc so it is sent to the browser with the page.
            strShowDesc = ObjSettings.GetDoctorSettings(Request("Docode")).ShowSecondaryDesc
            hdnShowDesc.Value = strShowDesc
            ' Admitdate must parse as dd/MM/yyyy; otherwise the method returns False before any
            ' data is loaded.
            If genFun.ConvertToDate(Request("Admitdate"), dtDate, "dd/MM/yyyy") = False Then
                Return False
            End If

            'Consultation Details

            objConsult = ipConsultBll.GetIPConsultation(Request("IpNo"), Request("pt_no"), Request("DoCode"), DateTime.Now, hdnCVSlno.Value, hdnTRSlno.Value, DateTime.MinValue)

            hdnOpnKey.Value = objConsult.OpnKey

            ' A positive OpnKey means a consultation exists, but a PageFrom value still sends
            ' control to the verbal-order branch.
            If objConsult.OpnKey > 0 And Request("PageFrom") Is Nothing Then
                If ViewState("DiagnosisMust") = "Y" Then
                    dtPrimaryDiagnosis = objIPDiagBll.CheckPrimaryDiagnosis(Request("IpNo"))
                    If dtPrimaryDiagnosis.Rows.Count = 0 Then
                        RunScript("ShowError('Warning','Investigation not allowed without principal diagnosis.');", True)
                        RunScript("$('input, select,  textarea, #btnShowPrint, #btSave').attr('disabled','disabled');", True)
                    End If
                End If

                ' The four Nothing arguments leave those filters unset, so only the consultation
                ' key and doctor code narrow the result.
                dt = objIpInvestigationBll.LoadInvestigations(objConsult.OpnKey, Nothing, Nothing, Nothing, Nothing, Request("DoCode"))

                Dim statusColumn As New DataColumn
                statusColumn.ColumnName = "Status"
                statusColumn.DefaultValue = "Saved"
                dt.Columns.Add(statusColumn)
                ' Compute returns DBNull when no row matches; appending "" and calling Val turns
                ' that into 0. For example, unbilled rates of 100 and 50 give 150.
                txtUnbAmtOther.Value = Val(dt.Compute("sum(Rate)", "Billed='N'") & "")
                txtBilledAmtOther.Value = Val(dt.Compute("sum(Rate)", "Billed='Y'") & "")
                txtSchemeAmtOther.Value = Val(dt.Compute("sum(Rate)", "Scheme='I'") & "")
                ' With _decimalCount at 2, each of these fields shows "0.00".
                lblUnbilledAmt.Text = FormatNumber(0, CInt(_decimalCount))
                lblBilledAmt.Text = FormatNumber(0, CInt(_decimalCount))
                txtSchemeAmount.Value = FormatNumber(0, CInt(_decimalCount))
                txtSchemeAmtOther.Value = FormatNumber(0, CInt(_decimalCount))

                grdItem.DataSource = dt
                grdItem.DataBind()

                If dt.Rows.Count > 0 Then
                    btnShowPrint.Disabled = False
                    RunScript("$('#btnShowPrint').removeAttr('disabled');", True)
                    ' Any row with priority "H" selects the second dpSelect entry; null priorities
                    ' are skipped before the comparison.
                    For i As Integer = 0 To dt.Rows.Count - 1
                        If Not IsDBNull(dt.Rows(i).Item("Priority")) Then
                            If dt.Rows(i).Item("Priority") = "H" Then
                                dpSelect.SelectedIndex = 1
                            End If
                        End If
                    Next
                Else
                    RunScript("$('#btnShowPrint').attr('disabled','disabled');", True)
                    ' With no rows, the total scheme amount shows the zero just written to
                    ' txtSchemeAmtOther.
                    txtTotalSchemeAmount.Value = FormatNumber(CDbl(txtSchemeAmtOther.Value), CInt(_decimalCount))
                End If
            Else
                ''First Check Diagnosis was done or not
                If ViewState("DiagnosisMust") = "Y" Then
                    dtPrimaryDiagnosis = objIPDiagBll.CheckPrimaryDiagnosis(Request("IpNo"))
                    If dtPrimaryDiagnosis.Rows.Count = 0 Then
                        RunScript("ShowError('Warning','Investigation not allowed without principal diagnosis.');", True)
                        RunScript("$('input, select,  textarea, #btnShowPrint, #btSave').attr('disabled','disabled');", True)
                    End If
                End If

                ' VoSlno is read with Val, so a non-numeric value becomes 0. With a zero number dt
                ' stays the empty table created above, and the grid binds with no rows.
                If Request("PageFrom") IsNot Nothing AndAlso Not Request("PageFrom").Trim() = "" Then
                    If Request("VoSlno") <> "" Then
                        _VonSlno = Val(Request("VoSlno"))
                    End If
                    If _VonSlno <> 0 Then dt = objIpInvestigationBll.LoadInvestigationsForVerbalOrder(_VonSlno, Request("IpNo").Trim(), Request("Docode"))
                End If

                Dim statusColumn As New DataColumn
                statusColumn.ColumnName = "Status"
                statusColumn.DefaultValue = "Saved"
                dt.Columns.Add(statusColumn)
                lblUnbilledAmt.Text = FormatNumber(0, CInt(_decimalCount))
                lblBilledAmt.Text = FormatNumber(0, CInt(_decimalCount))
                txtSchemeAmount.Value = FormatNumber(0, CInt(_decimalCount))
                txtSchemeAmtOther.Value = FormatNumber(0, CInt(_decimalCount))

                grdItem.DataSource = dt
                grdItem.DataBind()

                If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                    ' The sums are computed only after binding and only when rows exist, so the
                    ' zeroed fields stay in place for an empty result.
                    txtUnbAmtOther.Value = Val(dt.Compute("sum(Rate)", "Billed='N'") & "")
                    txtBilledAmtOther.Value = Val(dt.Compute("sum(Rate)", "Billed='Y'") & "")
                    txtSchemeAmtOther.Value = Val(dt.Compute("sum(Rate)", "Scheme='I'") & "")
                End If
            End If
            ' Only the first row's INVGST is shown; a null value leaves txtOtherInvgst unchanged.
            dtOtherInvgst = objIpInvestigationBll.GetAllOtherInvgst(Request("IPNo"), Request("PT_No"))
            If dtOtherInvgst IsNot Nothing AndAlso dtOtherInvgst.Rows.Count > 0 AndAlso Not IsDBNull(dtOtherInvgst.Rows(0).Item("INVGST")) Then
                txtOtherInvgst.Value = dtOtherInvgst.Rows(0).Item("INVGST")
            End If

            ' These checks run after the grid and totals are filled, on both branches.
            CheckCreditLimit()
            CheckRemarksrequired()
            RunScript("setDatePicker();", False)
            RunScript("setminimumDate();", False)

            Return True
        Catch ex As Exception
            ' Logs the method name, the message and the request URL; the caller then receives
            ' False.
            genFun.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & Current.Request.RawUrl & "", ex, "", "")
            Return False
        Finally
            ' Runs on every exit, including the early return after the date check.
            dt.Dispose()
        End Try
    End Function

End Class
