' Sets up an investigation ordering page: it reads hospital and doctor settings, adjusts the
' layout and fills hidden fields whose values the page's client script receives, then loads the
' investigation list. Page_Load reads the hospital settings first, because the decimal count and
' the rate-hiding flag are needed on every request. Doctor-setting work runs only on the first
' load. Script calls and paging follow on every request. View state carries the pending pathology
' table and the diagnosis-mandatory flag between postbacks, and SetScreen changes the title for a
' chosen investigation type.
Imports Cylaza.Mediware.CAS.Domain
Imports System.Data.SqlClient
Imports System.Data
Imports System.IO
Imports System.Security.AccessControl
Imports Cylaza.Mediware.CAS.Core


Partial Public Class EMR_IPInvestigation
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' WithEvents lets these markup controls be bound to handlers through Handles clauses in this
    ''' class.
    ''' </summary>
    Protected WithEvents txtOtherInvgst As System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents hdnOpnKey As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnInsuranceNo As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnSchemeCode As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnRoomCode As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnCVSlno As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnTRSlno As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnBedCode As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents dpSelect As System.Web.UI.HtmlControls.HtmlSelect
    Protected WithEvents lblUnbilledAmt As System.Web.UI.WebControls.Label
    Protected WithEvents lblBilledAmt As System.Web.UI.WebControls.Label
    Protected WithEvents txtUnbAmtOther As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtBilledAmtOther As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtSchemeAmtOther As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtSchemeAmount As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtTotalSchemeAmount As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidResultEntry As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidUnbilledEntry As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidDurationcheck As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnhidItemCommand As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents hiddelecteditem As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidIndex As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidInserttemplate As System.Web.UI.WebControls.Button
    Protected WithEvents hidValidationMessage As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnDecimalVal As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents updPanel1 As System.Web.UI.UpdatePanel
    Protected WithEvents lblcapMaxCredit As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lblMaxCreditLimit As System.Web.UI.WebControls.Label
    Protected WithEvents btnShowPrint As System.Web.UI.HtmlControls.HtmlButton
    Protected WithEvents btnPrev As System.Web.UI.HtmlControls.HtmlButton
    Protected WithEvents btnSkip As System.Web.UI.HtmlControls.HtmlButton
    Protected WithEvents btSave As System.Web.UI.WebControls.Button
    Protected WithEvents hidPdCode As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidProdesc As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnSelectedRow As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents rbtnlrequesttype As System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents txtSpecimen As System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents txtDiagnosis As System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents txtClinicaldetail As System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents txtRadioFindings As System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents txtPreoperative As System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents rbtnlPrevBiopsy As System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents txtPrevBiopsy As System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents rbtnlbiopsy As System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents txtBiopsyDetails As System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents txtHaematology As System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents txtothers As System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents txtDatetime As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnSavePathRequest As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents hidProcedureCode As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidSerailNo As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnCloseRequest As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents UpdatePanel4 As System.Web.UI.UpdatePanel
    Protected WithEvents Laboratory As System.Web.UI.HtmlControls.HtmlForm


#Region "Private declarations"

    '//Description - Class level variables
    '//Revision History: Created on- 10/07/2013

    ' The pathology requests applied and waiting for this order's Save, kept in the page's view
    ' state so that they stay with this order across its postbacks.
    Private ReadOnly Property _dtPathology As DataTable
        Get
            ' On first read, an empty table with no columns is created and stored, so this getter
            ' never returns Nothing; later reads return the stored table.
            If ViewState("Pathology") Is Nothing Then ViewState("Pathology") = New DataTable("Pathology")
            Return ViewState("Pathology")
        End Get
    End Property


#End Region

#Region "Functions and Methods"

    ''' <summary>
    ''' The hospital decimal count is read on every request. Doctor settings, the investigation list
    ''' and the layout are set up only on the first load. Any exception is logged and shown as an
    ''' error, and the rest of the set-up is skipped.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '         Description:   Calls the function InitializeTable(), loads the investigations and applies the settings at the time of page load
        '         Revision History: Created on- 10/07/2013-12:41 PM

        '-------------------Rev Begin---Rev 1---July 22,13---------------------------

        Dim _commonFunctions As New GenFunction
        ' One settings object serves both the hospital settings and every doctor-settings lookup
        ' below.
        Dim _setBLLobj As New SettingsBLL
        Dim _hospitalSettings As Cylaza.Mediware.CAS.Core.HospitalSettingsDto

        Try
            _hospitalSettings = _setBLLobj.GetHospitalSettings()
            ' The hospital decimal setting is converted to a number, so a value of "2" gives 2,
            ' which goes to hdnDecimalVal as "2". A non-numeric value throws, and the catch block
            ' then skips all later set-up.
            _decimalCount = Convert.ToDecimal(_hospitalSettings.HospitalDecimal)
            hdnDecimalVal.Value = _decimalCount

            ' Everything in this branch runs only on the first request; postbacks keep these
            ' control states through the page's own state.
            If Not Page.IsPostBack Then

                ' The session is checked before any query string value is used.
                _commonFunctions.CheckSession()

                '-------------------Rev Begin---Rev 68---Nov 29,2017---------------------------

                If _setBLLobj.GetDoctorSettings(Request("docode")).ShowAllInvgst = True Then 'Rev 6.3 Based on the Dr settings show hide the blue color of dispall text 
                    ' The checkbox state follows ShowAllInvgst. The label class is touched only
                    ' when HidePrescriptionColumns is set, because in that mode the checkbox
                    ' itself is hidden and the label's class shows its state.
                    chkDispAll.Checked = True
                    If _setBLLobj.GetDoctorSettings(Request("docode")).HidePrescriptionColumns = True Then
                        RunScript("$('#lblForchkDispAll').addClass('CheckBoxButtonChecked');", True)
                    End If
                Else
                    ' Mirrors the branch above: unchecked, and the checked style is removed from
                    ' the label when it stands in for the hidden checkbox.
                    chkDispAll.Checked = False
                    If _setBLLobj.GetDoctorSettings(Request("docode")).HidePrescriptionColumns = True Then
                        RunScript("$('#lblForchkDispAll').removeClass('CheckBoxButtonChecked');", True)
                    End If
                End If
                '-------------------Rev End---Rev 68---Nov 29,2017---------------------------

                Call InitializeTable()
                ' This is a generic title; SetScreen replaces it with a type-specific one when
                ' called.
                lblTitle.InnerHtml = "Investigations"
                ' The query string values are copied into hidden fields so they are still posted
                ' back after the first request.
                hdnCVSlno.Value = Request("CvSlno")
                hdnTRSlno.Value = Request("TrSlno")

                ' The item list is filled for whichever type rbtnlType has selected at first load.
                Call LoadItems(rbtnlType.SelectedValue)
                '-------------------Rev Begin---Rev 1---Aug 27,13---------------------------
                Dim _doctorSettings As Cylaza.Mediware.CAS.Core.DoctorSettingsDto

                ' ASP.NET request keys are case-insensitive, so "DoCode" here and "docode" above
                ' read the same value.
                _doctorSettings = _setBLLobj.GetDoctorSettings(Request("DoCode"))
                ' The diagnosis-mandatory setting is kept in view state so later postbacks can use
                ' it without reading the settings again.
                ViewState("DiagnosisMust") = _doctorSettings.DoctorDiagMandatory

                ' The investigations load only after the doctor settings above have been applied.
                LoadInvestigations()

                ' With prescription columns hidden, the legend is removed, the type filter is
                ' restyled, and the checkbox is hidden so that its label acts as the button.
                If _doctorSettings.HidePrescriptionColumns Then
                    divInvestigationLegend.Visible = False
                    rbtnlType.CssClass = "InvestFilter"
                    chkDispAll.Attributes.Add("style", "display:none")
                    lblForchkDispAll.Attributes.Add("class", "CheckBoxButton")
                    trradiotype.Attributes.Add("style", "background-color: rgb(191, 193, 194)")
                Else
                    divInvestigationLegend.Visible = True
                End If

                '-------------------Rev End---Rev 1---Aug 27,13---------------------------

                hdnICDProMapBool.Value = False

                '-------------------Rev Begin---Rev 34---June 13 2017--------------------------
                ' The ICD mapping flag is passed to client script as the string "Y" or "N", not as
                ' a Boolean.
                If _setBLLobj.GetDoctorSettings(Request("docode")).ShowProcViaICD Then
                    ' The ICD legend is shown only when the flag is "Y", so the visible legend and
                    ' the flag always agree.
                    hdnSetICDMapping.Value = "Y"
                    divLegendICDMap.Visible = True
                Else
                    divLegendICDMap.Visible = False
                    hdnSetICDMapping.Value = "N"
                End If
                'Rev Bgin--Rev 52.0-- Sep 21 2017--
                If _setBLLobj.GetDoctorSettings(Request("docode")).EnableProcRateEditing Then
                    ' Both branches register the same ShowHideGridItemRate call; the only
                    ' difference is the "Y" or "N" written to hdnShowHideRateField beforehand.
                    hdnShowHideRateField.Value = "Y"
                    _commonFunctions.RunScript(Me, "ShowHideGridItemRate()", True)
                Else
                    hdnShowHideRateField.Value = "N"
                    _commonFunctions.RunScript(Me, "ShowHideGridItemRate()", True)
                End If
                'Rev End-- Rev 52.0-- Sep 21 2017--
                '-------------------Rev End---Rev 34---June 13 2017--------------------------
                hdnCurrentDate.Value = DateTime.Now.Date.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)


            Else
                ' On postback none of the first-load set-up runs; only these scripts are
                ' registered again, and ShowHideGridItemRate is registered with False here, where
                ' the first load uses True.
                RunScript("IpadChanges();", True)
                '-------------------Rev Begin---Rev 1---July 22,13---------------------------

                _commonFunctions.RunScript(Me, "ShowHideGridItemRate()", False)

                '-------------------Rev End---Rev 1---July 22,13---------------------------

            End If
            ' An empty hdnInSchemeCheck hides both the show and hide images of the insured filter,
            ' on every request.
            If (String.IsNullOrEmpty(hdnInSchemeCheck.Value) = True) Then
                RunScript("$('#ImgInsuredFilterHide').hide();$('#ImgInsuredFilterShow').hide();", True)
            End If

            '--------------Rev Start 36.0---------------
            If _hospitalSettings.HideInvgstPrescRates = "Y" Then
                ' Only an exact "Y" hides the rate columns; any other value, including "y" or
                ' empty, leaves them shown.
                _commonFunctions.RunScript(Me, "$('.EMRInvgstRateHide').css('display', 'none');", True)
                _commonFunctions.RunScript(Me, "$('.RateHideColumnAdjust').css('padding-right', '5px');", True)
            End If
            '--------------Rev End 36.0---------------
            '-----------------------Rev Begin 57.0----------------------------------
            _commonFunctions.RunScript(Me, "HideData('" & System.Web.HttpUtility.JavaScriptStringEncode(Request("PageFrom")) & "');", False)

            ' Like the HideData call, whose PageFrom argument is JavaScript-encoded so a quote in
            ' it cannot end the script string, these run on every request, first load or postback.
            RunScript("ShowFilledDateFiledForGridItem();", False)
            RunScript("HighlightInvestFilter();", False)
            RunScript("CheckShowAllMed();", False)
            '-----------------------Rev End 57.0----------------------------------


            Call SetPager()

        Catch ex As Exception

            ' The log entry records the method name, the message and the raw URL; the exception is
            ' not rethrown, and the user is told.
            _commonFunctions.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            ' All set-up shares one Try, so a failure at any step, such as the settings read,
            ' skips SetPager and everything after that step.
            RunScript("ShowError('Error','Failed to Load Investigation');", False)

        End Try
    End Sub

    ''' <summary>
    ''' Maps an investigation type to the page title; a type not listed in the Select leaves the
    ''' current title unchanged.
    ''' </summary>
    Private Sub SetScreen(ByVal InvType As Cylaza.Mediware.CAS.Core.InvestigationDto.InvestigationType)
        '         Description:  Sets lblTitle for different investigation type
        '         Revision History: Created on- 10/07/2013-12:40 PM

        Try
            ' There is no Case Else, so an unmatched value simply falls through without error.
            Select Case InvType
                Case Cylaza.Mediware.CAS.Core.InvestigationDto.InvestigationType.Laboratory
                    lblTitle.InnerHtml = "Laboratory Investigations"
                Case Cylaza.Mediware.CAS.Core.InvestigationDto.InvestigationType.Radiology
                    lblTitle.InnerHtml = "Radiology Investigations"
                Case Cylaza.Mediware.CAS.Core.InvestigationDto.InvestigationType.InvestigativeProcedure
                    lblTitle.InnerHtml = "Investigative Procedures"
                Case Cylaza.Mediware.CAS.Core.InvestigationDto.InvestigationType.TreatmentProcedure
                    lblTitle.InnerHtml = "Treatment Procedures"
            End Select

        Catch ex As Exception
            ' Errors are logged in the same format as in Page_Load but are not rethrown, and no
            ' message is shown to the user.
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

#End Region

End Class
