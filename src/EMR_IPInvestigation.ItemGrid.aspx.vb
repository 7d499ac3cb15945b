' Drives the item grid of the inpatient investigation page: saving it, reloading it by the
' selected type, deciding per bound row which controls stay editable, keeping running amount
' totals, flagging the credit limit, and replaying a stored grid command. btnSave_ServerClick asks
' IPDischargeBLL for the discharge status first and calls SaveInvestigation only when that status
' is empty. grdItem_RowDataBound adds each row's rate into lblBilledAmt, lblUnbilledAmt,
' txtSchemeAmount and txtTotalSchemeAmount, and CheckCreditLimit reads txtTotalSchemeAmount, so
' its result depends on the totals built during binding. btnhidItemCommand_ServerClick needs
' Session("sender") and Session("object") to be stored before it runs. Client-side effects are
' sent back as script blocks through RunScript.
Imports System.Data
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain

Partial Public Class EMR_IPInvestigation
    Inherits System.Web.UI.Page

    '*****************************
    '*  Type     : SET
    '*  Purpose  : To save IP Investigation
    '******************************
    Protected Sub btnSave_ServerClick(sender As Object, e As EventArgs) Handles btSave.Click

        Try
            Dim objIPDischarge As New Cylaza.Mediware.CAS.Domain.IPDischargeBLL
            ' CheckDischarge is keyed by the IPNo query or form value; any non-empty status it
            ' returns blocks the save below.
            Dim Status As String = objIPDischarge.CheckDischarge(Request("IPNo"))
            'Check whether patient is discharged 
            If Status <> "" Then
                RunScript("ShowError('Warning','Patient Already Discharged');", False)
                ' Disabling is wrapped for document ready because #btSave may not be rendered yet
                ' when the script block executes.
                RunScript("$('#btSave').attr('disabled', 'disabled'); ", True)
                ' Returning here skips SaveInvestigation and the date picker script, so a
                ' discharged patient's investigation is never written by this handler.
                Return
            End If
            Call SaveInvestigation()
            ' Registered only after SaveInvestigation returns without throwing; on an exception
            ' the catch shows the failure message instead.
            RunScript("setDatePicker();", False)
        Catch ex As Exception
            ' Errors are logged and the user is told that saving failed.
            Dim strMessage As String = "Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl
            ' The log entry carries the method name, the exception message and the raw URL, so the
            ' failing request can be traced.
            _genfun.AddToLogFile(strMessage, ex, "", "")
            RunScript("ShowError('Error','Failed to Save Investigation');", False)
        End Try

    End Sub
    '*****************************
    '*  Type     : GET
    '*  Purpose  : To display Records on Grid based on Selected Tab
    '******************************

    Protected Sub Loadtype(sender As Object, e As EventArgs)
        Try
            ' The change flag is cleared before reloading, so a fresh load of items starts out
            ' marked unchanged.
            hdnChanged.Value = "0"
            ' The radio list's selected value picks which type of items LoadItems fills the grid
            ' with.
            LoadItems(rbtnlType.SelectedValue)
            Dim objGenFunction As New GenFunction()
            ' This call goes through GenFunction.RunScript rather than the page's own RunScript,
            ' so it does not use the key scheme built there.
            objGenFunction.RunScript(Me, "HighlightInvestFilter();", False)
        Catch ex As Exception
            Dim strMessage As String = "Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl
            _genfun.AddToLogFile(strMessage, ex, "", "")
        End Try
    End Sub
    '*****************************
    '*  Type     : SET
    '*  Purpose  : To register a client script
    '******************************

    Private Sub RunScript(ByVal Script As Global.System.String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag = True Then
            ' With addScriptTag the script waits for document ready, so it can use elements such
            ' as #btSave and #MaxLimitDiv that may not exist yet when the block runs.
            Script = "$(document).ready(function() {   " & Script & "});"
        End If

        ' ScriptManager skips a second block registered with the same type and key; the timestamp
        ' alone repeats within one second, so the Rnd suffix keeps keys different when several
        ' scripts are registered in the same request.
        ScriptManager.RegisterClientScriptBlock(Me, Me.[GetType](), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub
    '*****************************
    '*  Type     : GET/SET
    '*  Purpose  : To set row controls and totals based on item status
    '******************************

    Protected Sub grdItem_RowDataBound(sender As Object, e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles grdItem.RowDataBound
        Try

            ' Header, footer and pager rows skip all per-row logic but still reach the script
            ' registrations after this block.
            If e.Row.RowType = DataControlRowType.DataRow Then
                Dim hdnStatus As New HtmlInputHidden
                hdnStatus = e.Row.FindControl("hdnStatus")
                If hdnStatus.Value = "Removed" Then
                    ' Removed rows remain in the grid's row collection and only stop rendering, so
                    ' later code still sees their controls.
                    e.Row.Visible = False
                End If

                Dim hdnFutureReq As New HtmlInputHidden
                hdnFutureReq = e.Row.FindControl("hdnFutureRequest")
                Dim txtfuturedate As New HtmlInputText
                txtfuturedate = e.Row.FindControl("txtfuturedate")

                If hdnFutureReq.Value = "true" Then
                    txtfuturedate.Visible = True
                    Dim btnfuturereq As ImageButton = CType(e.Row.FindControl("btnfuturereq"), ImageButton)
                    btnfuturereq.ImageUrl = "../Img/GreenLetters.png"

                Else
                    ' Hidden with CSS rather than Visible = False so the input is still rendered
                    ' and can be shown on the client without a postback.
                    txtfuturedate.Style.Add("display", "none")
                    Dim btnfuturereq As ImageButton = CType(e.Row.FindControl("btnfuturereq"), ImageButton)
                    btnfuturereq.ImageUrl = "../Img/Letters.png"
                End If

                Dim ddlPriority As DropDownList = CType(e.Row.FindControl("ddlPriority"), DropDownList)
                ' Priority maps L and S straight across; any other stored value, including an
                ' empty one, falls back to H.
                If CType(e.Row.FindControl("hdnPriority"), HtmlInputHidden).Value = "L" Then
                    ddlPriority.SelectedValue = "L"
                ElseIf CType(e.Row.FindControl("hdnPriority"), HtmlInputHidden).Value = "S" Then
                    ddlPriority.SelectedValue = "S"
                Else
                    ddlPriority.SelectedValue = "H"
                End If

                Dim imgApproval As New HtmlImage
                Dim imgInsurance As New HtmlImage
                imgInsurance = e.Row.FindControl("imgInsurance")
                Dim strScheme = CType(e.Row.FindControl("txtScheme"), HtmlInputHidden).Value
                If strScheme = "I" Then
                    imgInsurance.Visible = True
                    imgInsurance.Src = "../img/Umbrella.png"
                    imgInsurance.Attributes("title") = "Under Insurance"
                    CType(e.Row.FindControl("txtRate"), HtmlInputText).Disabled = True
                ElseIf strScheme = "Y" Then
                    imgInsurance.Visible = True
                    imgInsurance.Src = "../img/Scheme.png"
                    imgInsurance.Attributes("title") = "Under Scheme"
                    CType(e.Row.FindControl("txtRate"), HtmlInputText).Disabled = True
                Else
                    imgInsurance.Visible = False
                    imgInsurance.Src = ""
                    imgInsurance.Attributes("title") = ""
                End If
                imgApproval = e.Row.FindControl("imgApproval")
                Dim strApprovalStatus = CType(e.Row.FindControl("txtApprovalStatus"), HtmlInputHidden).Value
                ' An approved row locks remarks, future date, priority and rate and hides the
                ' remove button, so the approved item cannot be altered from this grid.
                If strApprovalStatus = "Approved" Then

                    CType(e.Row.FindControl("txtRemarks"), HtmlTextArea).Disabled = True
                    CType(e.Row.FindControl("btnRemove"), ImageButton).Visible = False
                    CType(e.Row.FindControl("btnfuturereq"), ImageButton).Enabled = False
                    CType(e.Row.FindControl("txtfuturedate"), HtmlInputText).Disabled = True
                    imgApproval.Visible = True
                    imgApproval.Src = "../img/Approved.png"
                    imgApproval.Attributes("title") = "Approved"
                    CType(e.Row.FindControl("ddlPriority"), DropDownList).Enabled = False
                    CType(e.Row.FindControl("txtRate"), HtmlInputText).Disabled = True

                ElseIf strApprovalStatus = "NotRequired" Or strApprovalStatus = "NotApproved" Or strApprovalStatus = "" Then
                    ' For items with no final decision, the approval icon appears only when the
                    ' item is flagged as needing approval.
                    If CType(e.Row.FindControl("txtApprovalRequired"), HtmlInputHidden).Value = "Y" Then
                        imgApproval.Visible = True
                        imgApproval.Src = "../img/ApprovalReq.png"
                        imgApproval.Attributes("title") = "Approval Required"
                    Else
                        imgApproval.Visible = False
                        imgApproval.Src = ""
                        imgApproval.Attributes("title") = ""
                    End If
                ElseIf strApprovalStatus = "Rejected" Then

                    CType(e.Row.FindControl("txtRemarks"), HtmlTextArea).Disabled = True
                    CType(e.Row.FindControl("btnRemove"), ImageButton).Visible = False
                    CType(e.Row.FindControl("btnfuturereq"), ImageButton).Enabled = False
                    CType(e.Row.FindControl("txtfuturedate"), HtmlInputText).Disabled = True
                    imgApproval.Visible = True
                    imgApproval.Src = "../img/Rejected.png"
                    imgApproval.Attributes("title") = "Rejected"
                    CType(e.Row.FindControl("ddlPriority"), DropDownList).Enabled = False
                    CType(e.Row.FindControl("txtRate"), HtmlInputText).Disabled = True
                End If

                Dim strBillStatus = CType(e.Row.FindControl("txtBilledStatus"), HtmlInputHidden).Value
                ' The billed check runs after the approval branches, so a billed row is locked
                ' whatever its approval status.
                If strBillStatus = "Y" Then
                    CType(e.Row.FindControl("txtRemarks"), HtmlTextArea).Disabled = True
                    CType(e.Row.FindControl("btnRemove"), ImageButton).Visible = False
                    CType(e.Row.FindControl("btnfuturereq"), ImageButton).Enabled = False
                    CType(e.Row.FindControl("txtfuturedate"), HtmlInputText).Disabled = True
                    CType(e.Row.FindControl("ddlPriority"), DropDownList).Enabled = False
                    Dim imgBillStatus As HtmlImage = CType(e.Row.FindControl("imgBillStatus"), HtmlImage)
                    imgBillStatus.Visible = True
                    imgBillStatus.Src = "../img/Billed.png"
                    imgBillStatus.Attributes("title") = "Billed"
                    CType(e.Row.FindControl("txtRate"), HtmlInputText).Disabled = True
                End If

                'Total Amount
                Dim hdnTxt As HtmlInputHidden = CType(e.Row.FindControl("txtBilledStatus"), HtmlInputHidden)
                ' Status is read again here; removed rows are left out of the billed, unbilled and
                ' scheme totals.
                hdnStatus = e.Row.FindControl("hdnStatus")
                If hdnStatus.Value <> "Removed" Then
                    If hdnTxt.Value = "Y" Then
                        Dim txtBilled As HtmlInputText = (CType(e.Row.FindControl("txtRate"), HtmlInputText))
                        ' Running totals are kept as formatted text, so each row parses the label
                        ' back to a number. Example with two decimals: label 100.00 and a billed
                        ' rate of 50 gives 150.00. Non-numeric text in the label or rate makes
                        ' CDbl throw, and the catch then skips the rest of that row.
                        lblBilledAmt.Text = FormatNumber(CDbl(lblBilledAmt.Text) + CDbl(txtBilled.Value), _decimalCount)
                    Else
                        Dim txtUnbilled As HtmlInputText = (CType(e.Row.FindControl("txtRate"), HtmlInputText))
                        lblUnbilledAmt.Text = FormatNumber(CDbl(lblUnbilledAmt.Text) + CDbl(txtUnbilled.Value), _decimalCount)
                    End If

                    If (CType(e.Row.FindControl("txtScheme"), HtmlInputHidden).Value = "I") Then
                        Dim txtSchemeAmt As HtmlInputText = (CType(e.Row.FindControl("txtRate"), HtmlInputText))
                        ' Only insurance rows (I) add their rate to txtSchemeAmount; scheme rows
                        ' (Y) do not.
                        txtSchemeAmount.Value = FormatNumber(CDbl(txtSchemeAmount.Value) + CDbl(txtSchemeAmt.Value), _decimalCount)
                    End If
                    ' The total scheme amount is rebuilt from the other scheme amount plus the
                    ' running insurance amount on every row. Example: other 300.00 and insurance
                    ' 200.00 give 500.00.
                    txtTotalSchemeAmount.Value = FormatNumber(CDbl(txtSchemeAmtOther.Value) + CDbl(txtSchemeAmount.Value), _decimalCount)
                Else
                    ' Removed rows still refresh the total, so it stays current even when the last
                    ' bound row is removed.
                    txtTotalSchemeAmount.Value = FormatNumber(CDbl(txtSchemeAmtOther.Value) + CDbl(txtSchemeAmount.Value), _decimalCount)
                End If

                ' Each stored Y/N value checks one box of a yes/no pair; any other value clears
                ' both boxes. The same rule applies to IV, rectal and oral contrast below.
                If (CType(e.Row.FindControl("hdnPlain"), HtmlInputHidden).Value = "Y") Then
                    CType(e.Row.FindControl("chkPlainYes"), HtmlInputCheckBox).Checked = True
                ElseIf (CType(e.Row.FindControl("hdnPlain"), HtmlInputHidden).Value = "N") Then
                    CType(e.Row.FindControl("chkPlainNo"), HtmlInputCheckBox).Checked = True
                Else
                    CType(e.Row.FindControl("chkPlainYes"), HtmlInputCheckBox).Checked = False
                    CType(e.Row.FindControl("chkPlainNo"), HtmlInputCheckBox).Checked = False
                End If
                If (CType(e.Row.FindControl("hdnIVContrast"), HtmlInputHidden).Value = "Y") Then
                    CType(e.Row.FindControl("chkIVContrastYes"), HtmlInputCheckBox).Checked = True
                ElseIf (CType(e.Row.FindControl("hdnIVContrast"), HtmlInputHidden).Value = "N") Then
                    CType(e.Row.FindControl("chkIVContrastNo"), HtmlInputCheckBox).Checked = True
                Else
                    CType(e.Row.FindControl("chkIVContrastYes"), HtmlInputCheckBox).Checked = False
                    CType(e.Row.FindControl("chkIVContrastNo"), HtmlInputCheckBox).Checked = False
                End If

                If (CType(e.Row.FindControl("hdnRectalContrast"), HtmlInputHidden).Value = "Y") Then
                    CType(e.Row.FindControl("chkRectalContrastYes"), HtmlInputCheckBox).Checked = True
                ElseIf (CType(e.Row.FindControl("hdnRectalContrast"), HtmlInputHidden).Value = "N") Then
                    CType(e.Row.FindControl("chkRectalContrastNo"), HtmlInputCheckBox).Checked = True
                Else
                    CType(e.Row.FindControl("chkRectalContrastYes"), HtmlInputCheckBox).Checked = False
                    CType(e.Row.FindControl("chkRectalContrastNo"), HtmlInputCheckBox).Checked = False
                End If

                If (CType(e.Row.FindControl("hdnOralContrast"), HtmlInputHidden).Value = "Y") Then
                    CType(e.Row.FindControl("chkOralContrastYes"), HtmlInputCheckBox).Checked = True
                ElseIf (CType(e.Row.FindControl("hdnOralContrast"), HtmlInputHidden).Value = "N") Then
                    CType(e.Row.FindControl("chkOralContrastNo"), HtmlInputCheckBox).Checked = True
                Else
                    CType(e.Row.FindControl("chkOralContrastYes"), HtmlInputCheckBox).Checked = False
                    CType(e.Row.FindControl("chkOralContrastNo"), HtmlInputCheckBox).Checked = False
                End If

            End If

            ' These scripts are registered on every RowDataBound event, header and footer
            ' included, so one set is added per row, each with its own key.
            RunScript(" $('#divDictIndicator').hide();", False)
            RunScript("setDatePicker();", False)
            RunScript("setminimumDate();", False)
        Catch ex As Exception

            Dim objGenFunction = New GenFunction()
            Dim strMessage As String = "Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl
            objGenFunction.AddToLogFile(strMessage, ex, "", "")
        End Try
    End Sub


    '*****************************
    '*  Type     : GET
    '*  Purpose  : To Check patients credit limit
    '******************************
    Private Sub CheckCreditLimit()
        Try
            ' A limit of zero or below turns the warning off. Example: limit 1000 and total 1200
            ' highlight and pulsate #MaxLimitDiv; limit 1000 and total 900 remove the highlight.
            If CDbl(lblMaxCreditLimit.Text) < CDbl(txtTotalSchemeAmount.Value) And CDbl(lblMaxCreditLimit.Text) > 0 Then
                ' Both effects wait for document ready because #MaxLimitDiv must exist before the
                ' class and the effect can be applied.
                RunScript("$('#MaxLimitDiv').addClass('MaxLimit');", True)
                RunScript("$('#MaxLimitDiv').effect('pulsate',3000);", True)
            Else
                RunScript("$('#MaxLimitDiv').removeClass('MaxLimit');", True)
            End If

        Catch ex As Exception
            Dim objGenFunction = New GenFunction()
            Dim strMessage As String = "Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl
            objGenFunction.AddToLogFile(strMessage, ex, "", "")
        End Try
    End Sub

    '******************************
    '*  Type     : SET
    '*  Purpose  : To run the stored grid item command
    '******************************
    Protected Sub btnhidItemCommand_ServerClick(sender As Object, e As EventArgs) Handles btnhidItemCommand.ServerClick
        Try
            ' The grid and the event arguments are read back from session and handed to
            ' grdItemSelection_RowCommand as if that grid had raised the command.
            Dim senderGrid = Session("sender")
            Dim e1 As GridViewCommandEventArgs = Session("object")
            grdItemSelection_RowCommand(senderGrid, e1)
            ' The duration check flag is reset only after the replayed command returns without
            ' throwing.
            hidDurationcheck.Value = 0
        Catch ex As Exception
            Dim strMessage As String = "Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl
            _genfun.AddToLogFile(strMessage, ex, "", "")
        End Try
    End Sub

End Class
