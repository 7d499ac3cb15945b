' Handles the row commands of the investigation item grid: removing an item, switching an item
' between an immediate and a future request, opening the pathology request form and showing a
' radiology checklist. For the remove and future commands it reads every rendered row's posted
' controls into a new string-typed DataTable. It re-queries billing for saved items through
' IPInvestigationBLL.CheckItemBilling, changes the clicked row, then rebinds grdItem from that
' table. The pathology and checklist commands leave the grid alone and instead fill or reveal
' overlay panels through client script queued with RunScript. After any command name, matched or
' not, CheckCreditLimit runs; any exception inside the Try is logged and reported to the user as a
' client-side error.
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Cylaza.Mediware.CAS.Domain
Imports System.IO
Imports System.Web
Partial Class EMR_IPInvestigation
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    ''' <summary>
    ''' Dispatches on e.CommandName. The clicked row is found from the control that raised the
    ''' command, not from e.CommandArgument, which only the PATHREQUEST branch reads.
    ''' </summary>
    Protected Sub grdItem_RowCommand(sender As Object, e As GridViewCommandEventArgs) Handles grdItem.RowCommand
        ' Each column is added without a type, so each is a String column. The copied control
        ' values stay text, and later tests such as Billed <> "Y" compare strings.
        Dim dtNewItemGrid As New System.Data.DataTable
        ' gen is used for logging in the Catch and for date parsing in the PATHREQUEST branch.
        Dim gen As New GenFunction
        dtNewItemGrid.Columns.Add("PdCode")
        dtNewItemGrid.Columns.Add("Description")
        dtNewItemGrid.Columns.Add("CPT")
        dtNewItemGrid.Columns.Add("Outlet")
        dtNewItemGrid.Columns.Add("Rate")
        dtNewItemGrid.Columns.Add("ReqDate")
        dtNewItemGrid.Columns.Add("Remarks")
        dtNewItemGrid.Columns.Add("Scheme")
        dtNewItemGrid.Columns.Add("ApprovalRequired")
        dtNewItemGrid.Columns.Add("OutletCode")
        dtNewItemGrid.Columns.Add("ApprovalStatus")
        dtNewItemGrid.Columns.Add("Billed")
        dtNewItemGrid.Columns.Add("Status")
        dtNewItemGrid.Columns.Add("ItemSlno")
        dtNewItemGrid.Columns.Add("PROCNAME")
        dtNewItemGrid.Columns.Add("LabStatus")
        dtNewItemGrid.Columns.Add("FUTUREDATE")
        dtNewItemGrid.Columns.Add("IsFutureRequest")
        dtNewItemGrid.Columns.Add("RequestedDate")
        dtNewItemGrid.Columns.Add("PRSlno")
        dtNewItemGrid.Columns.Add("PROCD_PRIORITY")
        dtNewItemGrid.Columns.Add("UserCode")
        dtNewItemGrid.Columns.Add("ReportType")
        dtNewItemGrid.Columns.Add("Plain")
        dtNewItemGrid.Columns.Add("IVContrast")
        dtNewItemGrid.Columns.Add("RectalContrast")
        dtNewItemGrid.Columns.Add("OralContrast")
        dtNewItemGrid.Columns.Add("Mannitol")
        dtNewItemGrid.Columns.Add("pgc_OrderChecklist")
        dtNewItemGrid.Columns.Add("pgc_checklistmandat")
        dtNewItemGrid.Columns.Add("testGroup")
        Dim drn As System.Data.DataRow
        ' The command control is expected to sit directly in a cell, whose parent is the
        ' GridViewRow. This cast runs before the Try, so a source nested any other way throws
        ' here, and this method's Catch does not handle it.
        Dim row As GridViewRow = DirectCast(DirectCast(e.CommandSource, Control).Parent.Parent, GridViewRow)
        ' hidStatus is reassigned to each row's hdnStatus inside the loops. "Saved" is the only
        ' value these branches test it against.
        Dim hidStatus As System.Web.UI.HtmlControls.HtmlInputHidden
        Try
            Select Case e.CommandName
                Case "RemoveItem"
                    ' Totals are reset to zero with _decimalCount decimal places, so a count of 2
                    ' gives 0.00. Convert.ToInt32 throws if _decimalCount is not numeric, which
                    ' lands in the Catch before the grid is touched.
                    lblBilledAmt.Text = FormatNumber(0, Convert.ToInt32(_decimalCount))
                    lblUnbilledAmt.Text = FormatNumber(0, Convert.ToInt32(_decimalCount))
                    txtSchemeAmount.Value = FormatNumber(0, Convert.ToInt32(_decimalCount))
                    txtSchemeAmtOther.Value = FormatNumber(0, Convert.ToInt32(_decimalCount))
                    ' The table was just created, so Clear has nothing to remove; the rebuild
                    ' starts from an empty row set.
                    dtNewItemGrid.Clear()

                    ' A row is copied unless it is the clicked row and not yet saved. An unsaved
                    ' clicked row disappears, while a saved clicked row is kept and flagged below.
                    ' Example: rows 0 Saved, 1 new, 2 Saved. Removing row 1 leaves two rows;
                    ' removing row 2 keeps all three, with row 2 marked.
                    For i As Integer = 0 To grdItem.Rows.Count - 1
                        hidStatus = CType(grdItem.Rows(i).FindControl("hdnStatus"), HtmlInputHidden)
                        If (row.RowIndex <> i) Or (hidStatus.Value = "Saved") Then
                            drn = dtNewItemGrid.NewRow

                            ' Each field is read back from the same-named posted control in that
                            ' row. FindControl returns Nothing for an absent id, and reading
                            ' .Value then throws, so each of these controls has to exist in every
                            ' row.
                            drn("PdCode") = CType(grdItem.Rows(i).FindControl("txtPdCode"), HtmlInputHidden).Value
                            drn("Description") = CType(grdItem.Rows(i).FindControl("divItem"), HtmlGenericControl).InnerText
                            drn("Remarks") = CType(grdItem.Rows(i).FindControl("txtRemarks"), HtmlTextArea).Value
                            drn("Scheme") = CType(grdItem.Rows(i).FindControl("txtScheme"), HtmlInputHidden).Value
                            drn("ApprovalRequired") = CType(grdItem.Rows(i).FindControl("txtApprovalRequired"), HtmlInputHidden).Value
                            drn("CPT") = CType(grdItem.Rows(i).FindControl("hidCPT"), HtmlInputHidden).Value
                            drn("Rate") = CType(grdItem.Rows(i).FindControl("txtRate"), HtmlInputText).Value
                            drn("ReqDate") = CType(grdItem.Rows(i).FindControl("txtVisitDate"), HtmlInputHidden).Value
                            drn("OutletCode") = CType(grdItem.Rows(i).FindControl("txtOutletCode"), HtmlInputHidden).Value
                            drn("ApprovalStatus") = CType(grdItem.Rows(i).FindControl("txtApprovalStatus"), HtmlInputHidden).Value
                            drn("Billed") = CType(grdItem.Rows(i).FindControl("txtBilledStatus"), HtmlInputHidden).Value
                            drn("Status") = CType(grdItem.Rows(i).FindControl("hdnStatus"), HtmlInputHidden).Value
                            drn("PROCNAME") = CType(grdItem.Rows(i).FindControl("txtProcName"), HtmlInputHidden).Value
                            drn("ItemSlno") = CType(grdItem.Rows(i).FindControl("txtItemSlno"), HtmlInputHidden).Value
                            Dim objIPInvestigationBLL As New IPInvestigationBLL
                            Dim procCode As String = CType(grdItem.Rows(i).FindControl("txtPdCode"), HtmlInputControl).Value

                            drn("PRSlno") = CType(grdItem.Rows(i).FindControl("hdnPrSlno"), HtmlInputHidden).Value

                            ' Billing is re-queried for each kept row, using the item code, the
                            ' visit date, the DoCode and pt_no query-string values, the PRSlno and
                            ' 0. Request returns Nothing for a missing query key, and .Trim on it
                            ' throws into the Catch.
                            Dim billedStatus As String = objIPInvestigationBLL.CheckItemBilling(procCode.Trim, drn("ReqDate").ToString.Trim, Request("DoCode").Trim, Request("pt_no").Trim, CStr(drn("PRSlno")), 0)
                            ' Only "N" and "Y" overwrite the posted billed flag. Any other reply
                            ' leaves the posted txtBilledStatus value in place and just rewrites
                            ' Status with the value it already had.
                            If billedStatus = "N" Then
                                drn("Billed") = "N"
                            ElseIf billedStatus = "Y" Then
                                drn("Billed") = "Y"
                                drn("Status") = CType(grdItem.Rows(i).FindControl("hdnStatus"), HtmlInputHidden).Value

                            Else

                                drn("Status") = CType(grdItem.Rows(i).FindControl("hdnStatus"), HtmlInputHidden).Value
                            End If
                            ' Only a clicked, saved row whose Billed value is not "Y" becomes
                            ' "Removed". A billed row keeps its posted status, so it stays
                            ' unchanged through this branch. The Billed value tested is the one
                            ' after the check above.
                            If (row.RowIndex = i And hidStatus.Value = "Saved") And (drn("Billed") <> "Y") Then
                                drn("Status") = "Removed"
                            End If

                            drn("LabStatus") = CType(grdItem.Rows(i).FindControl("txtLabStatus"), HtmlInputHidden).Value
                            drn("FUTUREDATE") = CType(grdItem.Rows(i).FindControl("txtfuturedate"), HtmlInputText).Value
                            ' Here the future flag comes from the row's posted flag, from which
                            ' RowDataBound hides the date box, not from whether it holds a date.
                            If CType(grdItem.Rows(i).FindControl("hdnFutureRequest"), HtmlInputHidden).Value <> "true" Then
                                drn("IsFutureRequest") = "false"
                                drn("RequestedDate") = ""
                            Else
                                drn("IsFutureRequest") = "true"
                                ' The requested date is copied only when the hidden field has a
                                ' value; otherwise RequestedDate is empty.
                                If CType(grdItem.Rows(i).FindControl("hdnReqestedDate"), HtmlInputHidden).Value <> "" Then
                                    drn("RequestedDate") = CType(grdItem.Rows(i).FindControl("hdnReqestedDate"), HtmlInputHidden).Value
                                Else
                                    drn("RequestedDate") = ""
                                End If

                            End If

                            ' The priority chosen in the row's dropdown is carried across the
                            ' rebuild through SelectedValue.
                            drn("PROCD_PRIORITY") = CType(grdItem.Rows(i).FindControl("ddlPriority"), DropDownList).SelectedValue
                            drn("UserCode") = CType(grdItem.Rows(i).FindControl("hdnUserCode"), HtmlInputHidden).Value
                            drn("ReportType") = CType(grdItem.Rows(i).FindControl("hdnReportType"), HtmlInputHidden).Value
                            drn("Plain") = CType(grdItem.Rows(i).FindControl("hdnPlain"), HtmlInputHidden).Value
                            drn("IVContrast") = CType(grdItem.Rows(i).FindControl("hdnIVContrast"), HtmlInputHidden).Value
                            drn("RectalContrast") = CType(grdItem.Rows(i).FindControl("hdnRectalContrast"), HtmlInputHidden).Value
                            drn("OralContrast") = CType(grdItem.Rows(i).FindControl("hdnOralContrast"), HtmlInputHidden).Value
                            drn("Mannitol") = CType(grdItem.Rows(i).FindControl("txtMannitol"), HtmlTextArea).Value
                            drn("pgc_OrderChecklist") = CType(grdItem.Rows(i).FindControl("hdnChecklist"), HtmlInputHidden).Value
                            drn("pgc_checklistmandat") = CType(grdItem.Rows(i).FindControl("hdnChecklistmandat"), HtmlInputHidden).Value
                            drn("testGroup") = CType(grdItem.Rows(i).FindControl("hdntestGroup"), HtmlInputHidden).Value

                            dtNewItemGrid.Rows.Add(drn)
                        End If
                    Next
                    ' AcceptChanges marks the newly added rows as unchanged before they are bound.
                    dtNewItemGrid.AcceptChanges()
                    ' Rebinding recreates grdItem's rows from the table, so the old GridViewRow
                    ' objects, row included, no longer belong to the grid. Only row.RowIndex is
                    ' used after this point.
                    grdItem.DataSource = dtNewItemGrid
                    grdItem.DataBind()
                    CheckRemarksrequired()
                    ' Focus goes to the remarks box one row above the clicked position, and only
                    ' when the clicked index was 2 or more. Even after an unsaved row is dropped
                    ' and the grid is one shorter, RowIndex - 1 is still in range.
                    If row.RowIndex > 1 Then
                        CType(grdItem.Rows(row.RowIndex - 1).FindControl("txtRemarks"), HtmlTextArea).Focus()
                    End If

                ' Switches the clicked row between an immediate and a next-day request. Unlike
                ' RemoveItem, every row is kept, and each row's future flag follows whether its
                ' date box holds text rather than the hidden flag.
                Case "ChangetoFuture"

                    lblBilledAmt.Text = FormatNumber(0, Convert.ToInt32(_decimalCount))
                    lblUnbilledAmt.Text = FormatNumber(0, Convert.ToInt32(_decimalCount))
                    txtSchemeAmount.Value = FormatNumber(0, Convert.ToInt32(_decimalCount))
                    txtSchemeAmtOther.Value = FormatNumber(0, Convert.ToInt32(_decimalCount))
                    dtNewItemGrid.Clear()

                    ' Saved rows go through the billing check. Unsaved rows, in the Else branch,
                    ' skip it and get Billed "N".
                    For i As Integer = 0 To grdItem.Rows.Count - 1
                        hidStatus = CType(grdItem.Rows(i).FindControl("hdnStatus"), HtmlInputHidden)
                        If hidStatus.Value = "Saved" Then
                            drn = dtNewItemGrid.NewRow

                            drn("PdCode") = CType(grdItem.Rows(i).FindControl("txtPdCode"), HtmlInputHidden).Value
                            drn("Description") = CType(grdItem.Rows(i).FindControl("divItem"), HtmlGenericControl).InnerText
                            drn("Remarks") = CType(grdItem.Rows(i).FindControl("txtRemarks"), HtmlTextArea).Value
                            drn("Scheme") = CType(grdItem.Rows(i).FindControl("txtScheme"), HtmlInputHidden).Value
                            drn("ApprovalRequired") = CType(grdItem.Rows(i).FindControl("txtApprovalRequired"), HtmlInputHidden).Value
                            drn("CPT") = CType(grdItem.Rows(i).FindControl("hidCPT"), HtmlInputHidden).Value
                            drn("Rate") = CType(grdItem.Rows(i).FindControl("txtRate"), HtmlInputText).Value
                            drn("ReqDate") = CType(grdItem.Rows(i).FindControl("txtVisitDate"), HtmlInputHidden).Value
                            drn("OutletCode") = CType(grdItem.Rows(i).FindControl("txtOutletCode"), HtmlInputHidden).Value
                            drn("ApprovalStatus") = CType(grdItem.Rows(i).FindControl("txtApprovalStatus"), HtmlInputHidden).Value
                            drn("Billed") = CType(grdItem.Rows(i).FindControl("txtBilledStatus"), HtmlInputHidden).Value
                            drn("Status") = CType(grdItem.Rows(i).FindControl("hdnStatus"), HtmlInputHidden).Value
                            drn("PROCNAME") = CType(grdItem.Rows(i).FindControl("txtProcName"), HtmlInputHidden).Value
                            drn("ItemSlno") = CType(grdItem.Rows(i).FindControl("txtItemSlno"), HtmlInputHidden).Value
                            Dim objIPInvestigationBLL As New IPInvestigationBLL
                            Dim procCode As String = CType(grdItem.Rows(i).FindControl("txtPdCode"), HtmlInputControl).Value
                            drn("PRSlno") = CType(grdItem.Rows(i).FindControl("hdnPrSlno"), HtmlInputHidden).Value

                            ' This is the same billing query as in RemoveItem. Its result decides
                            ' below whether a saved clicked row may be toggled.
                            Dim billedStatus As String = objIPInvestigationBLL.CheckItemBilling(procCode.Trim, drn("ReqDate").ToString.Trim, Request("DoCode").Trim, Request("pt_no").Trim, CStr(drn("PRSlno")), 0)
                            If billedStatus = "N" Then
                                drn("Billed") = "N"
                            ElseIf billedStatus = "Y" Then
                                drn("Billed") = "Y"
                                drn("Status") = CType(grdItem.Rows(i).FindControl("hdnStatus"), HtmlInputHidden).Value

                            Else
                                drn("Status") = CType(grdItem.Rows(i).FindControl("hdnStatus"), HtmlInputHidden).Value
                            End If


                            drn("FUTUREDATE") = CType(grdItem.Rows(i).FindControl("txtfuturedate"), HtmlInputText).Value
                            ' For a saved clicked row not billed "Y", an empty date box becomes a
                            ' future request dated the next day from the server clock, in
                            ' dd/MM/yyyy form. A filled box is cleared and the request becomes
                            ' immediate. RequestedDate is blanked either way.
                            If (row.RowIndex = i And hidStatus.Value = "Saved") And (drn("Billed") <> "Y") Then
                                If drn("FUTUREDATE") = "" Then
                                    drn("IsFutureRequest") = "true"
                                    drn("RequestedDate") = ""
                                    drn("FUTUREDATE") = DateTime.Now.AddDays(1).ToString("dd/MM/yyyy")
                                Else
                                    drn("IsFutureRequest") = "false"
                                    drn("RequestedDate") = ""
                                    drn("FUTUREDATE") = ""
                                End If
                            ElseIf (row.RowIndex = i And hidStatus.Value = "Saved") And (drn("Billed") = "Y") Then

                                drn("FUTUREDATE") = CType(grdItem.Rows(i).FindControl("txtfuturedate"), HtmlInputText).Value
                                If drn("FUTUREDATE") = "" Then
                                    drn("IsFutureRequest") = "false"
                                    drn("RequestedDate") = ""
                                Else
                                    drn("IsFutureRequest") = "true"
                                    If CType(grdItem.Rows(i).FindControl("hdnReqestedDate"), HtmlInputHidden).Value <> "" Then
                                        drn("RequestedDate") = CType(grdItem.Rows(i).FindControl("hdnReqestedDate"), HtmlInputHidden).Value
                                    Else
                                        drn("RequestedDate") = ""
                                    End If

                                End If
                            Else

                                ' Saved rows that were not clicked keep their posted date. A
                                ' non-empty box means a future request, and the posted requested
                                ' date is carried over when present.
                                drn("FUTUREDATE") = CType(grdItem.Rows(i).FindControl("txtfuturedate"), HtmlInputText).Value
                                If drn("FUTUREDATE") = "" Then
                                    drn("IsFutureRequest") = "false"
                                    drn("RequestedDate") = ""
                                Else
                                    drn("IsFutureRequest") = "true"
                                    If CType(grdItem.Rows(i).FindControl("hdnReqestedDate"), HtmlInputHidden).Value <> "" Then
                                        drn("RequestedDate") = CType(grdItem.Rows(i).FindControl("hdnReqestedDate"), HtmlInputHidden).Value
                                    Else
                                        drn("RequestedDate") = ""
                                    End If

                                End If

                            End If
                            drn("LabStatus") = CType(grdItem.Rows(i).FindControl("txtLabStatus"), HtmlInputHidden).Value
                            drn("PROCD_PRIORITY") = CType(grdItem.Rows(i).FindControl("ddlPriority"), DropDownList).SelectedValue
                            drn("UserCode") = CType(grdItem.Rows(i).FindControl("hdnUserCode"), HtmlInputHidden).Value
                            drn("ReportType") = CType(grdItem.Rows(i).FindControl("hdnReportType"), HtmlInputHidden).Value
                            drn("Plain") = CType(grdItem.Rows(i).FindControl("hdnPlain"), HtmlInputHidden).Value
                            drn("IVContrast") = CType(grdItem.Rows(i).FindControl("hdnIVContrast"), HtmlInputHidden).Value
                            drn("RectalContrast") = CType(grdItem.Rows(i).FindControl("hdnRectalContrast"), HtmlInputHidden).Value
                            drn("OralContrast") = CType(grdItem.Rows(i).FindControl("hdnOralContrast"), HtmlInputHidden).Value
                            drn("Mannitol") = CType(grdItem.Rows(i).FindControl("txtMannitol"), HtmlTextArea).Value
                            drn("pgc_OrderChecklist") = CType(grdItem.Rows(i).FindControl("hdnChecklist"), HtmlInputHidden).Value
                            drn("pgc_checklistmandat") = CType(grdItem.Rows(i).FindControl("hdnChecklistmandat"), HtmlInputHidden).Value
                            drn("testGroup") = CType(grdItem.Rows(i).FindControl("hdntestGroup"), HtmlInputHidden).Value

                            dtNewItemGrid.Rows.Add(drn)
                        Else
                            ' Unsaved rows are rebuilt without a billing call. The posted billed
                            ' value is copied first and then replaced with "N".
                            drn = dtNewItemGrid.NewRow

                            drn("PdCode") = CType(grdItem.Rows(i).FindControl("txtPdCode"), HtmlInputHidden).Value
                            drn("Description") = CType(grdItem.Rows(i).FindControl("divItem"), HtmlGenericControl).InnerText
                            drn("Remarks") = CType(grdItem.Rows(i).FindControl("txtRemarks"), HtmlTextArea).Value
                            drn("Scheme") = CType(grdItem.Rows(i).FindControl("txtScheme"), HtmlInputHidden).Value
                            drn("ApprovalRequired") = CType(grdItem.Rows(i).FindControl("txtApprovalRequired"), HtmlInputHidden).Value
                            drn("CPT") = CType(grdItem.Rows(i).FindControl("hidCPT"), HtmlInputHidden).Value
                            drn("Rate") = CType(grdItem.Rows(i).FindControl("txtRate"), HtmlInputText).Value
                            drn("ReqDate") = CType(grdItem.Rows(i).FindControl("txtVisitDate"), HtmlInputHidden).Value
                            drn("OutletCode") = CType(grdItem.Rows(i).FindControl("txtOutletCode"), HtmlInputHidden).Value
                            drn("ApprovalStatus") = CType(grdItem.Rows(i).FindControl("txtApprovalStatus"), HtmlInputHidden).Value
                            drn("Billed") = CType(grdItem.Rows(i).FindControl("txtBilledStatus"), HtmlInputHidden).Value
                            drn("Status") = CType(grdItem.Rows(i).FindControl("hdnStatus"), HtmlInputHidden).Value
                            drn("PROCNAME") = CType(grdItem.Rows(i).FindControl("txtProcName"), HtmlInputHidden).Value
                            drn("ItemSlno") = CType(grdItem.Rows(i).FindControl("txtItemSlno"), HtmlInputHidden).Value
                            drn("PRSlno") = CType(grdItem.Rows(i).FindControl("hdnPrSlno"), HtmlInputHidden).Value
                            drn("Billed") = "N"
                            drn("Status") = CType(grdItem.Rows(i).FindControl("hdnStatus"), HtmlInputHidden).Value

                            drn("LabStatus") = CType(grdItem.Rows(i).FindControl("txtLabStatus"), HtmlInputHidden).Value
                            drn("FUTUREDATE") = CType(grdItem.Rows(i).FindControl("txtfuturedate"), HtmlInputText).Value
                            ' The unsaved clicked row toggles the same way as a saved one, but
                            ' only when hdnApplyAll is not "Y". With "Y" it keeps its posted date
                            ' like the other rows, while a saved clicked row toggles regardless of
                            ' hdnApplyAll.
                            If ((row.RowIndex = i) And Not (hdnApplyAll.Value = "Y")) Then
                                If drn("FUTUREDATE") <> "" Then
                                    drn("IsFutureRequest") = "false"
                                    drn("RequestedDate") = ""
                                    drn("FUTUREDATE") = ""
                                Else
                                    drn("IsFutureRequest") = "true"
                                    drn("FUTUREDATE") = DateTime.Now.AddDays(1).ToString("dd/MM/yyyy")
                                    drn("RequestedDate") = ""
                                End If
                            Else
                                ' For the remaining unsaved rows, the flag follows the date box.
                                ' Here the requested-date hidden value is copied even when it is
                                ' empty.
                                If drn("FUTUREDATE") <> "" Then
                                    drn("IsFutureRequest") = "true"
                                    drn("RequestedDate") = CType(grdItem.Rows(i).FindControl("hdnReqestedDate"), HtmlInputHidden).Value
                                Else
                                    drn("IsFutureRequest") = "false"
                                    drn("FUTUREDATE") = ""
                                    drn("RequestedDate") = ""
                                End If
                            End If
                            drn("PROCD_PRIORITY") = CType(grdItem.Rows(i).FindControl("ddlPriority"), DropDownList).SelectedValue
                            drn("UserCode") = CType(grdItem.Rows(i).FindControl("hdnUserCode"), HtmlInputHidden).Value
                            drn("ReportType") = CType(grdItem.Rows(i).FindControl("hdnReportType"), HtmlInputHidden).Value
                            drn("Plain") = CType(grdItem.Rows(i).FindControl("hdnPlain"), HtmlInputHidden).Value
                            drn("IVContrast") = CType(grdItem.Rows(i).FindControl("hdnIVContrast"), HtmlInputHidden).Value
                            drn("RectalContrast") = CType(grdItem.Rows(i).FindControl("hdnRectalContrast"), HtmlInputHidden).Value
                            drn("OralContrast") = CType(grdItem.Rows(i).FindControl("hdnOralContrast"), HtmlInputHidden).Value
                            drn("Mannitol") = CType(grdItem.Rows(i).FindControl("txtMannitol"), HtmlTextArea).Value
                            drn("pgc_OrderChecklist") = CType(grdItem.Rows(i).FindControl("hdnChecklist"), HtmlInputHidden).Value
                            drn("pgc_checklistmandat") = CType(grdItem.Rows(i).FindControl("hdnChecklistmandat"), HtmlInputHidden).Value
                            drn("testGroup") = CType(grdItem.Rows(i).FindControl("hdntestGroup"), HtmlInputHidden).Value

                            dtNewItemGrid.Rows.Add(drn)
                        End If
                    Next
                    ' As in RemoveItem, the rebuilt table replaces the grid's rows, and the
                    ' remarks rule is checked again on the new rows.
                    dtNewItemGrid.AcceptChanges()
                    grdItem.DataSource = dtNewItemGrid
                    grdItem.DataBind()
                    CheckRemarksrequired()

                    ' This branch keeps the grid's length, so focus goes to the clicked row's own
                    ' remarks box, again only for an index of 2 or more.
                    If row.RowIndex > 1 Then
                        CType(grdItem.Rows(row.RowIndex).FindControl("txtRemarks"), HtmlTextArea).Focus()
                    End If
                    ' hdnApplyAll is reset so that a "Y" in it affects only this postback. It is
                    ' reset only when this branch finishes without an exception.
                    hdnApplyAll.Value = "N"
                ' ChangePriority only clears the empty table. The grid is not rebuilt or rebound,
                ' so the posted rows stand, and only the common steps after the Select run.
                Case "ChangePriority"
                    dtNewItemGrid.Clear()

                Case "PATHREQUEST"

                    ' Prepares the pathology request overlay for the clicked item, either from a
                    ' request already held in _dtPathology or through LoadPathologyrequestForm.
                    Dim objIpDiagBLL As New IpDiagnosisBLL
                    Dim diagCode As Long = 0
                    Dim diagDesc As String = ""
                    ' hdnOpnKey has to be empty or a whole number. Anything else makes CLng throw,
                    ' and the Catch reports the failure before the overlay opens.
                    If hdnOpnKey.Value <> "" Then
                        diagCode = CLng(hdnOpnKey.Value.Trim)
                    End If
                    ' dtNewItemGrid is reused to hold the diagnosis rows, replacing the item table
                    ' built above, which this branch does not fill.
                    dtNewItemGrid = objIpDiagBLL.LoadDiagnosis(Request("pt_no"), 0, Nothing, Request("DoCode"), Request("IPNo"), "")
                    If Not dtNewItemGrid Is Nothing Then
                        If dtNewItemGrid.Rows.Count > 0 Then
                            For Each drDiagnosis As System.Data.DataRow In dtNewItemGrid.Rows
                                ' Each diagnosis adds a comma before itself, so the text starts
                                ' with a comma whenever any exist. Rows (A, X) and (B, Y) give
                                ' ",A(X),B(Y)"; with no rows or a Nothing table, diagDesc stays
                                ' empty.
                                diagDesc = diagDesc & "," & drDiagnosis("ICD_DESC") & "(" & drDiagnosis("ICD_CODE") & ")"
                            Next
                        End If
                    End If
                    txtDiagnosis.Value = diagDesc

                    ' The loop serves only to reach the clicked row; every other index is skipped.
                    For i As Integer = 0 To grdItem.Rows.Count - 1
                        If row.RowIndex = i Then
                            ' CommandArgument is split on ';', and its second part is taken as the
                            ' item serial number, so "P1;3" gives 3. An argument without a ';'
                            ' throws IndexOutOfRangeException, which the Catch handles.
                            Dim itemdetail() As String = e.CommandArgument.ToString.Split(";"c)
                            hidSerailNo.Value = itemdetail(1).ToString()
                            Dim procedureCode As String = CType(grdItem.Rows(i).FindControl("txtPdCode"), HtmlInputHidden).Value
                            hidProcedureCode.Value = procedureCode
                            Dim drPathology() As DataRow
                            If Not _dtPathology Is Nothing Then
                                If _dtPathology.Rows.Count > 0 Then
                                    ' A saved request has to match on both the procedure code and
                                    ' the serial number, compared as quoted text in the DataTable
                                    ' filter.
                                    If _dtPathology.Select("Pdcode='" & hidProcedureCode.Value & "' and ItemSlno='" & hidSerailNo.Value & "' ").Count > 0 Then
                                        drPathology = _dtPathology.Select("Pdcode='" & hidProcedureCode.Value & "' and ItemSlno='" & hidSerailNo.Value & "' ")
                                        If drPathology.Count > 0 Then
                                            ' Each matching row writes into the same form fields,
                                            ' so with several matches the last one wins. A DBNull
                                            ' column leaves that field's current value as it was.
                                            ' drn is reused here as the loop variable.
                                            For Each drn In drPathology
                                                If IsDBNull(drn("ReqType")) = False Then
                                                    rbtnlrequesttype.SelectedValue = drn("ReqType").ToString()
                                                End If
                                                If IsDBNull(drn("Specimen")) = False Then
                                                    txtSpecimen.Value = drn("Specimen").ToString()
                                                End If
                                                If IsDBNull(drn("ClinicalDetail")) = False Then
                                                    txtClinicaldetail.Value = drn("ClinicalDetail").ToString()
                                                End If
                                                If IsDBNull(drn("Radiology")) = False Then
                                                    txtRadioFindings.Value = drn("Radiology").ToString()
                                                End If
                                                If IsDBNull(drn("PreOperative")) = False Then
                                                    txtPreoperative.Value = drn("PreOperative").ToString()
                                                End If
                                                If IsDBNull(drn("IsPrevBiopsy")) = False Then

                                                    ' "Y" selects Yes and shows the previous-biopsy
                                                    ' detail cell and caption. Any other non-null value
                                                    ' selects No and hides them.
                                                    If drn("IsPrevBiopsy") = "Y" Then
                                                        rbtnlPrevBiopsy.SelectedValue = "Y"
                                                        RunScript("$('#tdPrevbiopsydetail').css('display', 'block');", False)
                                                        RunScript("$('#tdcapprev').show();", False)
                                                    Else
                                                        rbtnlPrevBiopsy.SelectedValue = "N"
                                                        RunScript("$('#tdPrevbiopsydetail').css('display', 'none');", False)
                                                        RunScript("$('#tdcapprev').hide();", False)
                                                    End If


                                                End If
                                                If IsDBNull(drn("PrevBiopsyDetail")) = False Then
                                                    txtPrevBiopsy.Value = drn("PrevBiopsyDetail").ToString()
                                                End If
                                                If IsDBNull(drn("IsFuturebiopsy")) = False Then
                                                    ' The future-biopsy answer follows the same pattern:
                                                    ' "Y" shows its detail cell and caption, and any
                                                    ' other value hides them.
                                                    If drn("IsFuturebiopsy") = "Y" Then
                                                        rbtnlbiopsy.SelectedValue = "Y"
                                                        RunScript("$('#tdbiopsydetail').css('display', 'block');", False)
                                                        RunScript("$('#tdcapfuture').show();", False)
                                                    Else
                                                        rbtnlbiopsy.SelectedValue = "N"
                                                        RunScript("$('#tdbiopsydetail').css('display', 'none');", False)
                                                        RunScript("$('#tdcapfuture').hide();", False)
                                                    End If
                                                End If
                                                If IsDBNull(drn("FutureBiopsyDet")) = False Then
                                                    txtBiopsyDetails.Value = drn("FutureBiopsyDet").ToString()
                                                End If
                                                If IsDBNull(drn("Haematology")) = False Then
                                                    txtHaematology.Value = drn("Haematology").ToString()
                                                End If
                                                If IsDBNull(drn("Comments")) = False Then
                                                    txtothers.Value = drn("Comments").ToString()
                                                End If
                                                ' The stored time is parsed as dd/MM/yyyy HH:mm:ss
                                                ' and shown in 12-hour form, so 14:30:00 becomes
                                                ' 02:30 PM. If parsing fails, txtDatetime keeps its
                                                ' previous value.
                                                If IsDBNull(drn("Datetime")) = False Then
                                                    Dim strDateTime As String = CStr(drn("Datetime"))
                                                    Dim tempDateTime As DateTime
                                                    If gen.ConvertToDate(strDateTime, tempDateTime, "dd/MM/yyyy HH:mm:ss") Then
                                                        txtDatetime.Value = tempDateTime.ToString("dd/MM/yyyy hh:mm tt", System.Globalization.CultureInfo.InvariantCulture)
                                                    End If


                                                End If

                                            Next
                                        Else
                                            LoadPathologyrequestForm(hidProcedureCode.Value, diagDesc)
                                        End If

                                    Else
                                        ' With no saved request for this item, or no _dtPathology
                                        ' at all, the form is filled fresh from the procedure code
                                        ' and the diagnosis text built above, leading comma
                                        ' included.
                                        LoadPathologyrequestForm(hidProcedureCode.Value, diagDesc)
                                    End If
                                Else
                                    LoadPathologyrequestForm(hidProcedureCode.Value, diagDesc)
                                End If

                            Else
                                LoadPathologyrequestForm(hidProcedureCode.Value, diagDesc)
                            End If
                            ' The overlay and pathology panel are shown in both cases, and
                            ' Adjustpathology is queued after them.
                            RunScript("$('#divOverlayAdvice').show();", False)
                            RunScript("$('#divPathologyExam').show();", False)
                            RunScript("Adjustpathology();", False)


                        End If
                    Next
                    ' setDatePicker is queued once per PATHREQUEST, outside the row loop.
                    RunScript("setDatePicker();", False)
                ' Opens the clicked item's checklist panel inside the same overlay. The grid is
                ' neither rebuilt nor rebound.
                Case "RADCHECKLIST"
                    ' The item text is placed inside a quoted script string, so it is encoded for
                    ' that string.
                    RunScript("$('#divOverlayAdvice').show();$('.lblCheclistHead').text('Checklist for " & HttpUtility.JavaScriptStringEncode(CType(grdItem.Rows(row.RowIndex).FindControl("divItem"), HtmlGenericControl).InnerText.Trim) & "')", False)
                    ' The rendered client id of the row's checklist (Mono puts the row's naming id in it).
                    RunScript("$('#" & grdItem.Rows(row.RowIndex).FindControl("divRadChecklist").ClientID & "').show();", False)
                    RunScript("Adjustpathology();", False)
                    ' Without this the div is not rendered at all, so the show() script queued
                    ' above would find nothing to show.
                    CType(grdItem.Rows(row.RowIndex).FindControl("divRadChecklist"), HtmlGenericControl).Visible = True
                    RunScript("setDatePicker();", False)
            End Select
            ' CheckCreditLimit runs after every command name, including ChangePriority and names
            ' not listed, but not after an exception.
            CheckCreditLimit()
            RunScript(" $('#divDictIndicator').hide();", False)
        Catch ex As Exception
            ' Exceptions are logged and not rethrown, and the user is told. The page renders
            ' whatever state had been reached, which may include zeroed totals without a rebound grid.
            gen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            ' The user sees only a generic message; the exception text goes only to the log
            ' through gen.AddToLogFile.
            RunScript("ShowError('Error','Failed to Update Investigation');", False)
        End Try
    End Sub

End Class
