' Lists the investigation items a doctor can pick for an inpatient, with prices and flags set from
' the admission's scheme and insurance. LoadItems does the work. It reads the doctor's settings
' and the admission row for the IpNo request value, then fetches the item table and rewrites the
' rate, approval and scheme columns of each row. It then hides items already in grdItem, can drop
' items outside the scheme and, when enabled, ranks ICD-suggested items first before binding
' grdItemSelection. The search button, the display-all box and paging each call LoadItems again
' with the type picked in rbtnlType, so the grid is rebuilt from the data layer on each of those
' postbacks. DataBound then sets the table sections of the header and pager rows.
#Region "Namespace"
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports System.Web
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
#End Region

Partial Public Class EMR_IPInvestigation
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents rbtnlType As RadioButtonList
    Protected WithEvents txtSearch As HtmlInputText
    ''' <summary>
    ''' When unchecked, LoadItems passes True as the third GetItems argument. When checked, it
    ''' passes False, and the last argument becomes True only if the doctor's department-wise
    ''' setting is on.
    ''' </summary>
    Protected WithEvents chkDispAll As CheckBox
    ''' <summary>
    ''' Holds the admission's scheme code after LoadItems runs, or an empty string when the
    ''' admission has none.
    ''' </summary>
    Protected WithEvents hdnInSchemeCheck As HtmlInputHidden
    ''' <summary>
    ''' Carries the doctor's ShowSecondaryDesc setting to the page and is passed on to the ICD
    ''' mapping lookup.
    ''' </summary>
    Protected WithEvents hdnShowDesc As HtmlInputHidden
    ''' <summary>
    ''' When checked, LoadItems deletes every item whose Scheme column ends as N.
    ''' </summary>
    Protected WithEvents chkSchemeOnly As CheckBox
    Protected WithEvents grdItemSelection As GridView
    ''' <summary>
    ''' Holds the items already chosen; the txtPdCode hidden value of each row is excluded from
    ''' grdItemSelection.
    ''' </summary>
    Protected WithEvents grdItem As GridView

#Region "Page Methods"

    ''' <summary>
    ''' Builds and binds the candidate list for InvType. Returns True after binding, or False after
    ''' logging and showing an error if any step throws. It reads the search text, both checkboxes
    ''' and the rows of grdItem as they stand when called, so the result follows the posted control
    ''' state.
    ''' </summary>
    Private Function LoadItems(ByVal InvType As InvestigationDto.InvestigationType) As Boolean
        Dim objLoadDataBLL As IPInvestigationBLL
        Dim dtMasterItems As DataTable
        Dim objIpconsultDto As IPConsultDto
        Dim objIpconsultBLL As IPConsultBLL
        Dim objInsuranceBLL As InsuranceBLL
        Dim objInsuranceDto As InsuranceDto
        Dim dtAdmission As DataTable
        Dim drAdmsn As DataRow
        Dim strSchemeCode As String
        Dim strRoomCode As String
        Dim strBedCode As String
        Dim IpInsuranceCover As Boolean
        Dim strItemCodes As String
        Dim blnIsSchemeFilter As Boolean
        Dim strShowDesc As String
        Dim blnLoadDeptWisePrcdAndMedc As Boolean
        Dim blnShowICDBasedProcNMed As Boolean

        Try

            objLoadDataBLL = New IPInvestigationBLL
            objIpconsultDto = New IPConsultDto
            objIpconsultBLL = New IPConsultBLL
            objInsuranceBLL = New InsuranceBLL
            objInsuranceDto = New InsuranceDto

            strSchemeCode = String.Empty
            strRoomCode = String.Empty
            strBedCode = String.Empty
            dtMasterItems = New DataTable
            strItemCodes = String.Empty
            IpInsuranceCover = False
            strShowDesc = "N"
            blnLoadDeptWisePrcdAndMedc = False
            blnShowICDBasedProcNMed = False


            Dim objSettingBll As New SettingsBLL
            ' Each of the three settings reads makes its own GetDoctorSettings call for the doctor
            ' code in the request.
            blnShowICDBasedProcNMed = objSettingBll.GetDoctorSettings(Request("docode")).ShowProcViaICD
            blnLoadDeptWisePrcdAndMedc = objSettingBll.GetDoctorSettings(Request("docode")).LoadDeptWisePrcdAndMedc
            strShowDesc = objSettingBll.GetDoctorSettings(Request("Docode")).ShowSecondaryDesc
            hdnShowDesc.Value = strShowDesc

            ' Only the first admission row is used. With no row, scheme, room and bed stay empty
            ' and insurance cover stays False, so items fall to the non-scheme pricing below.
            dtAdmission = objIpconsultBLL.Get_IPAdmissDetails(Request("IpNo"))
            If Not (dtAdmission Is Nothing) _
                   AndAlso dtAdmission.Rows.Count > 0 Then
                drAdmsn = dtAdmission.Rows(0)

                ' A non-null INS_SLNO marks the admission as insured. This shows the credit-limit
                ' labels and also changes the Scheme flag written for each item further down.
                If Not (IsDBNull(drAdmsn.Item("INS_SLNO"))) Then
                    IpInsuranceCover = True
                    objInsuranceDto = objInsuranceBLL.GetInsurancesByInsSlNo(drAdmsn.Item("INS_SLNO"))
                    lblMaxCreditLimit.Text = objInsuranceDto.IpMaxLimit
                    hdnInsuranceNo.Value = drAdmsn.Item("INS_SLNO")
                    lblcapMaxCredit.Visible = True
                    lblMaxCreditLimit.Visible = True
                Else
                    IpInsuranceCover = False
                    lblMaxCreditLimit.Text = 0.0
                    lblcapMaxCredit.Visible = False
                    lblMaxCreditLimit.Visible = False
                End If

                If Not (IsDBNull(drAdmsn.Item("SC_CODE"))) Then
                    strSchemeCode = drAdmsn.Item("SC_CODE")
                    hdnSchemeCode.Value = drAdmsn.Item("SC_CODE")
                End If
                If Not (IsDBNull(drAdmsn.Item("RC_CODE"))) Then
                    strRoomCode = drAdmsn.Item("RC_CODE")
                    hdnRoomCode.Value = drAdmsn.Item("RC_CODE")
                End If
                If Not (IsDBNull(drAdmsn.Item("BD_CODE"))) Then
                    strBedCode = drAdmsn.Item("BD_CODE")
                    hdnBedCode.Value = drAdmsn.Item("BD_CODE")
                End If
            End If

            ' Read once, so the same value drives the filter icons here and the row deletion after
            ' the items are fetched.
            blnIsSchemeFilter = chkSchemeOnly.Checked

            If Not String.IsNullOrEmpty(strSchemeCode) Then

                ' The filter icons are toggled only when the admission has a scheme; without one
                ' the scheme hidden field is cleared.
                If blnIsSchemeFilter Then
                    RunScript("$('#ImgInsuredFilterShow').show();$('#ImgInsuredFilterHide').hide();", True)
                Else
                    RunScript("$('#ImgInsuredFilterHide').show();$('#ImgInsuredFilterShow').hide();", True)
                End If
                hdnInSchemeCheck.Value = strSchemeCode
            Else
                hdnInSchemeCheck.Value = ""
            End If

            Dim strSearchString As String
            strSearchString = ""

            Dim objSettingsDto As New DoctorSettingsDto
            objSettingsDto = objSettingBll.GetDoctorSettings(Request("DoCode"))
            ' AnyWhereSearch False maps to "S" and True to an empty string. The three calls share
            ' every other argument and differ only in the third and last ones.
            If chkDispAll.Checked = False Then
                dtMasterItems = objLoadDataBLL.GetItems(InvType, Request("DoCode"), True, strSchemeCode, strRoomCode, IpInsuranceCover, txtSearch.Value, Session("HoCode").ToString().Trim(), IIf(objSettingsDto.AnyWhereSearch = False, "S", ""), "I", False)
            Else
                If blnLoadDeptWisePrcdAndMedc Then
                    dtMasterItems = objLoadDataBLL.GetItems(InvType, Request("DoCode"), False, strSchemeCode, strRoomCode, IpInsuranceCover, txtSearch.Value, Session("HoCode").ToString().Trim(), IIf(objSettingsDto.AnyWhereSearch = False, "S", ""), "I", True)
                Else
                    dtMasterItems = objLoadDataBLL.GetItems(InvType, Request("DoCode"), False, strSchemeCode, strRoomCode, IpInsuranceCover, txtSearch.Value, Session("HoCode").ToString().Trim(), IIf(objSettingsDto.AnyWhereSearch = False, "S", ""), "I", False)
                End If
            End If

            If Not (dtMasterItems Is Nothing) AndAlso dtMasterItems.Rows.Count > 0 Then
                ' These columns are made writable before the rate pass, which overwrites Rate,
                ' ApprovalRequired, Scheme and SchemeCode on every row.
                dtMasterItems.Columns("Rate").ReadOnly = False
                dtMasterItems.Columns("ApprovalRequired").ReadOnly = False
                dtMasterItems.Columns("Scheme").ReadOnly = False
                dtMasterItems.Columns("SchemeCode").ReadOnly = False

                For i As Integer = 0 To dtMasterItems.Rows.Count - 1

                    Dim drMasterItems As DataRow
                    drMasterItems = dtMasterItems.Rows(i)

                    ' With a scheme, Rate takes the first non-null of iprate, PDNRATE and
                    ' ProcRate. For example, iprate null, PDNRATE 150 and ProcRate 200 give 150,
                    ' while iprate 120 gives 120.
                    If strSchemeCode.Length > 0 Then

                        If Not (IsDBNull(drMasterItems.Item("iprate"))) Then
                            drMasterItems.Item("Rate") = drMasterItems.Item("iprate")
                        ElseIf Not (IsDBNull(drMasterItems.Item("PDNRATE"))) Then
                            drMasterItems.Item("Rate") = drMasterItems.Item("PDNRATE")
                        Else
                            drMasterItems.Item("Rate") = drMasterItems.Item("ProcRate")
                        End If

                        ' A missing ipApproved value counts as no approval needed.
                        If Not (IsDBNull(drMasterItems.Item("ipApproved"))) Then
                            drMasterItems.Item("ApprovalRequired") = drMasterItems.Item("ipApproved")
                        Else
                            drMasterItems.Item("ApprovalRequired") = "N"
                        End If


                        If IpInsuranceCover Then
                            If Not (IsDBNull(drMasterItems.Item("IpSchemeCovered"))) Then
                                drMasterItems.Item("Scheme") = "I"
                            Else
                                drMasterItems.Item("Scheme") = "N"
                            End If
                        Else
                            If Not (IsDBNull(drMasterItems.Item("IpSchemeCovered"))) Then
                                drMasterItems.Item("Scheme") = "Y"
                            Else
                                drMasterItems.Item("Scheme") = "N"
                            End If
                        End If


                        drMasterItems.Item("SchemeCode") = strSchemeCode
                    Else
                        ' Without a scheme, iprate and ipApproved are ignored: Rate is PDNRATE or
                        ' else ProcRate, and every item is N for approval and scheme. So with the
                        ' scheme-only box checked, every item is removed.
                        If Not (IsDBNull(drMasterItems.Item("PDNRATE"))) Then
                            drMasterItems.Item("Rate") = drMasterItems.Item("PDNRATE")
                        Else
                            drMasterItems.Item("Rate") = drMasterItems.Item("ProcRate")
                        End If
                        drMasterItems.Item("ApprovalRequired") = "N"
                        drMasterItems.Item("Scheme") = "N"
                        drMasterItems.Item("SchemeCode") = ""
                    End If
                Next

            End If

            'Remove the items which are already available
            For k As Integer = 0 To grdItem.Rows.Count - 1
                ' Builds a quoted, comma-separated list of the PdCodes already added, for example
                ' 'A','B'.
                If strItemCodes <> "" Then
                    strItemCodes += ","
                End If
                strItemCodes += "'" & DirectCast(grdItem.Rows(k).FindControl("txtPdCode"), HtmlInputHidden).Value & "'"


            Next

            If strItemCodes <> "" Then
                strItemCodes = "[PdCode] not in (" & strItemCodes & ")"
                ' The filter reads like "[PdCode] not in ('A','B')", so items already in grdItem
                ' drop out of the table's view, which the grid binds below.
                dtMasterItems.DefaultView.RowFilter = strItemCodes
            Else
                ' With nothing to exclude, the table is bound as is. Every branch further down
                ' assigns DataSource again before binding, so this assignment is always replaced.
                grdItemSelection.DataSource = dtMasterItems
            End If
            ' Removes each item flagged N when the scheme-only box is checked, after the exclusion
            ' filter has been set on the view.
            If (blnIsSchemeFilter) Then
                For Each row As DataRow In dtMasterItems.Rows()
                    If row("Scheme") = "N" Then row.Delete()
                Next
            End If
            ' Added after the rate pass. Every branch below either fills this column per row or
            ' turns it into a constant N expression.
            dtMasterItems.Columns.Add("ICDSuggsn")

            If blnShowICDBasedProcNMed Then
                Dim dtDiagnosisDB As New DataTable
                Dim objIPDiagnosisBLL As New IpDiagnosisBLL
                Dim dtIcdMappedItems As New DataTable
                Dim icdCodeList As New List(Of String)
                objIpconsultDto = objIpconsultBLL.GetIPConsultation(Request("IpNo"), Request("Pt_no"), Request("DoCode"))

                ' Suggestions are made only when the consultation's visit date matches today's
                ' date, compared as dd/MM/yyyy strings. Any other visit gives N for every item.
                If objIpconsultDto.VisitDate.ToString("dd/MM/yyyy") = DateTime.Now.ToString("dd/MM/yyyy") Then
                    dtDiagnosisDB = objIPDiagnosisBLL.LoadDiagnosis(Request("Pt_no"), objIpconsultDto.OpnKey, Nothing, Request("DoCode"), Request("IpNo"), "")
                    If dtDiagnosisDB.Rows.Count > 0 Then
                        For Each drDiagnosis As DataRow In dtDiagnosisDB.Rows
                            ' Collects the ICD code of each recorded diagnosis for the mapping
                            ' lookup.
                            icdCodeList.Add(drDiagnosis.Item("ICD_CODE"))
                        Next

                        ' Uses the same display-all switch as the main fetch, so the mapped items
                        ' are drawn from a matching scope.
                        If chkDispAll.Checked = False Then
                            dtIcdMappedItems = objLoadDataBLL.GetItemsByICDMapping(icdCodeList, InvType, Request("DoCode"), True, strSchemeCode, strRoomCode, IpInsuranceCover, txtSearch.Value, Session("HoCode").ToString().Trim(), IIf(objSettingsDto.AnyWhereSearch = False, "S", ""), "I", hdnShowDesc.Value)
                        Else
                            dtIcdMappedItems = objLoadDataBLL.GetItemsByICDMapping(icdCodeList, InvType, Request("DoCode"), False, strSchemeCode, strRoomCode, IpInsuranceCover, txtSearch.Value, Session("HoCode").ToString().Trim(), IIf(objSettingsDto.AnyWhereSearch = False, "S", ""), "I", hdnShowDesc.Value)
                        End If

                        ' Select() passes over the rows that the scheme filter deleted.
                        For Each drItem As DataRow In dtMasterItems.Select()

                            ' An item is marked Y when its PDCode appears among the ICD-mapped
                            ' items. The same Select filter is evaluated twice, once for the
                            ' Nothing check and once for the count.
                            If Not IsNothing(dtIcdMappedItems.Select("PDCODE=" & "'" & drItem.Item("PDCode") & "'", "")) AndAlso dtIcdMappedItems.Select("PDCODE=" & "'" & drItem.Item("PDCode") & "'", "").Count > 0 Then
                                drItem.Item("ICDSuggsn") = "Y"
                            Else
                                drItem.Item("ICDSuggsn") = "N"
                            End If
                        Next

                        ' A descending sort puts Y before N, then orders by Description. The view
                        ' still carries the PdCode row filter, so ToTable returns a new table that
                        ' also leaves out items already in grdItem.
                        Dim dv As DataView = dtMasterItems.DefaultView
                        dv.Sort = "ICDSuggsn desc,Description"
                        dtMasterItems = dv.ToTable()

                        grdItemSelection.DataSource = dtMasterItems
                    Else
                        ' The Expression turns ICDSuggsn into a computed column that reads N on
                        ' every row when no diagnosis is recorded.
                        dtMasterItems.Columns("ICDSuggsn").Expression = "'N'"
                        grdItemSelection.DataSource = dtMasterItems
                    End If
                Else
                    dtMasterItems.Columns("ICDSuggsn").Expression = "'N'"
                    grdItemSelection.DataSource = dtMasterItems
                End If
            Else
                dtMasterItems.Columns("ICDSuggsn").Expression = "'N'"
                grdItemSelection.DataSource = dtMasterItems
            End If

            ' Binding a DataTable goes through its default view, so the exclusion filter applies
            ' here too. The grid shows the page given by its current PageIndex.
            grdItemSelection.DataBind()
            LoadItems = True

        Catch ex As Exception
            ' Any failure in the steps above is logged with the method name and request URL, then
            ' reported through the client ShowError function.
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name _
                                                    & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Load Procedure List.');", False)
            LoadItems = False

        End Try

    End Function

#End Region

#Region "Events"

    ''' <summary>
    ''' Reloads with the current search text and type, then calls the client function
    ''' MoveCursorToSearchTextEnd.
    ''' </summary>
    Protected Sub btnSearch_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.ServerClick
        LoadItems(CType(rbtnlType.SelectedValue, InvestigationDto.InvestigationType))
        RunScript("MoveCursorToSearchTextEnd()", False)
    End Sub

    ''' <summary>
    ''' Reloads because this box decides which GetItems call LoadItems makes.
    ''' </summary>
    Protected Sub chkDispAll_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDispAll.CheckedChanged
        LoadItems(CType(rbtnlType.SelectedValue, InvestigationDto.InvestigationType))
    End Sub

    ''' <summary>
    ''' Moves the header row and top pager into thead and the bottom pager into tfoot, and
    ''' UseAccessibleHeader renders the header cells as th. Each row is checked for Nothing because
    ''' it does not exist when the grid has no data or paging does not show.
    ''' </summary>
    Protected Sub grdItemSelection_DataBound(ByVal sender As Object, ByVal e As EventArgs) Handles grdItemSelection.DataBound
        Try
            grdItemSelection.UseAccessibleHeader = True
            If Not IsNothing(grdItemSelection.HeaderRow) Then
                grdItemSelection.HeaderRow.TableSection = TableRowSection.TableHeader
            End If

            If Not IsNothing(grdItemSelection.TopPagerRow) Then
                grdItemSelection.TopPagerRow.TableSection = TableRowSection.TableHeader
            End If

            If Not IsNothing(grdItemSelection.BottomPagerRow) Then
                grdItemSelection.BottomPagerRow.TableSection = TableRowSection.TableFooter
            End If

        Catch ex As Exception
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name _
                                                    & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try
    End Sub

    Protected Sub grdItemSelection_PageIndexChanging(ByVal sender As Object, _
              ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles grdItemSelection.PageIndexChanging
        Try
            ' The new index is set before LoadItems rebinds, because DataBind pages the freshly
            ' fetched data by the PageIndex the grid holds at that moment.
            grdItemSelection.PageIndex = e.NewPageIndex
            LoadItems(CType(rbtnlType.SelectedValue, InvestigationDto.InvestigationType))
        Catch ex As Exception
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name _
                                                    & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try
    End Sub

#End Region

End Class
