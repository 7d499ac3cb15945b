Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports System.Globalization
Imports System.Web.Services
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Public Class EMR_IPInvestigation
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs when a row's priority changes. The row's hidden fields supply the procedure code, visit
    ''' date and prslno for IPInvestigationBLL.CheckItemBilling. A "Y" result means the item is
    ''' already billed: the change is undone by restoring the priority kept in hdnPriority, the row
    ''' shows the billed icon and tooltip, and its future-date, remarks and remove controls are
    ''' locked. Any other result accepts the change by copying the new value into hdnPriority, the
    ''' value a later billed check will restore. Errors are logged, including a missing DoCode or
    ''' pt_no query value whose Trim throws, and the handler then changes nothing on the row.
    ''' </summary>
    Protected Sub ddlPriority_OnSelectedIndexChanged(sender As Object, e As EventArgs)
        Dim sResult As String
        Try
            Dim dropdown As DropDownList = DirectCast(sender, DropDownList)
            ' The NamingContainer of a control inside a GridView template is its GridViewRow, so
            ' every FindControl below is scoped to the row whose dropdown changed.
            Dim GrdRow As GridViewRow = dropdown.NamingContainer
            Dim objInvestBll As New IPInvestigationBLL
            Dim pdcode As String = CType(GrdRow.FindControl("txtPdCode"), HtmlInputHidden).Value
            Dim visitDate As String = CType(GrdRow.FindControl("txtVisitDate"), HtmlInputHidden).Value
            Dim prslno As String = CType(GrdRow.FindControl("hdnPrSlno"), HtmlInputHidden).Value
            sResult = objInvestBll.CheckItemBilling(pdcode.Trim, visitDate.Trim, Request("DoCode").Trim, Request("pt_no").Trim, prslno, 0)
            Dim sSavedPriority As String = CType(GrdRow.FindControl("hdnPriority"), HtmlInputHidden).Value
            If sResult = "Y" Then
                dropdown.Enabled = False
                CType(GrdRow.FindControl("txtBilledStatus"), HtmlInputHidden).Value = "Y"
                ' Setting SelectedValue back to the saved priority reverses the user's pick in the
                ' page sent back to the browser.
                dropdown.SelectedValue = sSavedPriority
                CType(GrdRow.FindControl("imgBillStatus"), HtmlImage).Visible = True
                CType(GrdRow.FindControl("imgBillStatus"), HtmlImage).Src = "../img/Billed.png"
                CType(GrdRow.FindControl("imgBillStatus"), HtmlImage).Attributes("title") = "Billed"
                CType(GrdRow.FindControl("btnfuturereq"), ImageButton).Enabled = False
                CType(GrdRow.FindControl("txtfuturedate"), HtmlInputText).Disabled = True
                CType(GrdRow.FindControl("txtRemarks"), HtmlTextArea).Disabled = True
                CType(GrdRow.FindControl("btnRemove"), ImageButton).Visible = False
            Else
                CType(GrdRow.FindControl("hdnPriority"), HtmlInputHidden).Value = dropdown.SelectedValue
            End If
        Catch ex As Exception
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Replays the grid row command kept in Session under GridSelSender and GridSelEventArg.
    ''' hdnICDProMapBool is set to True first, so the flag is already set when
    ''' grdItemSelection_RowCommand runs again with the same sender and arguments. This handler only
    ''' reads those session entries; they are stored by an earlier request.
    ''' </summary>
    Protected Sub btnAddUnmappedICDProc_ServerClick(sender As Object, e As EventArgs) Handles btnAddUnmappedICDProc.ServerClick
        Try
            Dim s As Object = Session("GridSelSender")
            Dim arg As GridViewCommandEventArgs = DirectCast(Session("GridSelEventArg"), GridViewCommandEventArgs)
            hdnICDProMapBool.Value = True
            grdItemSelection_RowCommand(s, arg)
        Catch ex As Exception
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same replay pattern for the template insert. The sender and EventArgs kept in
    ''' Session under TempAddSender and TempAddEvent are passed back to hidInserttemplate_Click
    ''' after hdnICDProMapBool is set.
    ''' </summary>
    Protected Sub btnAddTempMappedIcdPro_ServerClick(sender As Object, e As EventArgs) Handles btnAddTempMappedIcdPro.ServerClick
        Try
            Dim s As Object = Session("TempAddSender")
            Dim arg As EventArgs = DirectCast(Session("TempAddEvent"), EventArgs)
            hdnICDProMapBool.Value = True
            hidInserttemplate_Click(s, arg)
        Catch ex As Exception
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Defines _dtPathology, the in-memory store of pathology request forms keyed by Pdcode and
    ''' ItemSlno. Columns are added only when the table has none, so repeated calls leave an
    ''' existing schema and its rows untouched. Columns.Add with just a name makes String columns,
    ''' so every value, the date included, is kept as text. The order is a contract:
    ''' btnSavePathRequest_ServerClick fills rows by position and SaveInvestigation reads them by
    ''' these names, so changing a column means changing both.
    ''' </summary>
    Public Sub InitializeTable()
        Try
            If _dtPathology.Columns.Count = 0 Then
                _dtPathology.Columns.Add("Pdcode")
                _dtPathology.Columns.Add("ItemSlno")
                _dtPathology.Columns.Add("ReqType")
                _dtPathology.Columns.Add("Specimen")
                _dtPathology.Columns.Add("ClinicalDetail")
                _dtPathology.Columns.Add("Radiology")
                _dtPathology.Columns.Add("PreOperative")
                _dtPathology.Columns.Add("IsPrevBiopsy")
                _dtPathology.Columns.Add("PrevBiopsyDetail")
                _dtPathology.Columns.Add("IsFuturebiopsy")
                _dtPathology.Columns.Add("FutureBiopsyDet")
                _dtPathology.Columns.Add("Haematology")
                _dtPathology.Columns.Add("Comments")
                _dtPathology.Columns.Add("Datetime")
            End If
        Catch ex As Exception
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Resets the pathology form to blank. Both biopsy radio lists go back to "N", and the date box
    ''' gets the current time in the 12-hour dd/MM/yyyy hh:mm tt layout that
    ''' btnSavePathRequest_ServerClick parses, e.g. 15:05 shows as 03:05 PM. txtDiagnosis is not
    ''' cleared here, so a diagnosis set by the caller survives.
    ''' </summary>
    Public Sub ClearpathRequestForm()
        Try
            rbtnlrequesttype.ClearSelection()
            txtSpecimen.Value = String.Empty
            txtClinicaldetail.Value = String.Empty
            txtRadioFindings.Value = String.Empty
            txtPreoperative.Value = String.Empty
            txtPrevBiopsy.Value = String.Empty
            rbtnlbiopsy.SelectedValue = "N"
            rbtnlPrevBiopsy.SelectedValue = "N"
            txtHaematology.Value = String.Empty
            txtBiopsyDetails.Value = String.Empty
            txtothers.Value = String.Empty
            txtDatetime.Value = DateTime.Now.ToString("dd/MM/yyyy hh:mm tt", CultureInfo.InvariantCulture)
        Catch ex As Exception
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Fills the pathology form for one procedure from IPInvestigationBLL.GetPathologyRequest,
    ''' keyed by the query-string patient, IP number and doctor plus pdcode and the operation key.
    ''' The comma-separated Diagnosis is shown one entry per line, e.g. "A,B" becomes two lines.
    ''' Only the first returned row is used; with no rows the form is just cleared.
    ''' </summary>
    Public Sub LoadPathologyrequestForm(pdcode As String, Optional Diagnosis As String = "")

        Try
            Me.txtDiagnosis.Value = Diagnosis.Replace(",", vbCrLf)
            Dim genfun As New GenFunction
            Dim objinvbll As New IPInvestigationBLL
            Dim opnkey As Integer = 0

            ' opnkey stays 0 when hdnOpnKey is empty; a non-numeric value makes CType throw, which
            ' is logged and leaves the rest of the form as it was.
            If hdnOpnKey.Value <> "" Then
                opnkey = CType(hdnOpnKey.Value, Integer)
            End If
            Dim table As DataTable = objinvbll.GetPathologyRequest(Request("Pt_No"), Request("IPNo"), pdcode, Request("DoCode"), opnkey)
            If Not table Is Nothing AndAlso table.Rows.Count > 0 Then
                ' Clearing first means any DBNull column keeps its blank default instead of a
                ' value left over from the previously loaded procedure.
                ClearpathRequestForm()
                Dim R As DataRow = table.Rows(0)
                If Not IsDBNull(R("PAC_REQUESTTYPE")) Then
                    Me.rbtnlrequesttype.SelectedValue = R("PAC_REQUESTTYPE").ToString
                End If
                If Not IsDBNull(R("PA_SPECMEN")) Then
                    txtSpecimen.Value = R("PA_SPECMEN").ToString
                End If
                If Not IsDBNull(R("PA_CLINICAL")) Then
                    txtClinicaldetail.Value = R("PA_CLINICAL").ToString
                End If
                If Not IsDBNull(R("PA_RADIOLOGY")) Then
                    txtRadioFindings.Value = R("PA_RADIOLOGY").ToString
                End If
                If Not IsDBNull(R("PAC_PREOPERATIVE")) Then
                    txtPreoperative.Value = R("PAC_PREOPERATIVE").ToString
                End If
                ' The biopsy flags also emit scripts that show or hide the matching detail cell
                ' and caption, because those parts of the form are toggled only by script; any
                ' value other than "Y" is handled as "N".
                If Not IsDBNull(R("PAC_PREBIOPSY")) Then
                    If R("PAC_PREBIOPSY") = "Y" Then
                        rbtnlPrevBiopsy.SelectedValue = "Y"
                        RunScript("$('#tdPrevbiopsydetail').css('display', 'block');", False)
                        RunScript("$('#tdcapprev').show();", False)
                    Else
                        rbtnlPrevBiopsy.SelectedValue = "N"
                        RunScript("$('#tdPrevbiopsydetail').css('display', 'none');", False)
                        RunScript("$('#tdcapprev').hide();", False)
                    End If
                End If
                If Not IsDBNull(R("PAC_PREBIOPSYDET")) Then
                    txtPrevBiopsy.Value = R("PAC_PREBIOPSYDET").ToString
                End If
                If Not IsDBNull(R("PAC_FUTUREBIOPSY")) Then
                    If R("PAC_FUTUREBIOPSY") = "Y" Then
                        rbtnlbiopsy.SelectedValue = "Y"
                        RunScript("$('#tdbiopsydetail').css('display', 'block');", False)
                        RunScript("$('#tdcapfuture').show();", False)
                    Else
                        rbtnlbiopsy.SelectedValue = "N"
                        RunScript("$('#tdbiopsydetail').css('display', 'none');", False)
                        RunScript("$('#tdcapfuture').hide();", False)
                    End If
                End If
                If Not IsDBNull(R("PAC_FUTUREBIOPSYDET")) Then
                    txtBiopsyDetails.Value = R("PAC_FUTUREBIOPSYDET").ToString
                End If
                If Not IsDBNull(R("PAC_HAEMATOLABFINDING")) Then
                    txtHaematology.Value = R("PAC_HAEMATOLABFINDING").ToString
                End If
                If Not IsDBNull(R("COMMENTS")) Then
                    txtothers.Value = R("COMMENTS").ToString
                End If
                ' ENT_DATE is read as text in the 24-hour dd/MM/yyyy HH:mm:ss layout and shown in
                ' the 12-hour layout, e.g. 14:30:00 becomes 02:30 PM. If parsing fails, the box
                ' keeps the current time set by ClearpathRequestForm.
                If Not IsDBNull(R("ENT_DATE")) Then
                    Dim dateValue As String = CType(R("ENT_DATE"), String)
                    Dim orderdate As DateTime
                    If genfun.ConvertToDate(dateValue, orderdate, "dd/MM/yyyy HH:mm:ss") Then
                        txtDatetime.Value = orderdate.ToString("dd/MM/yyyy hh:mm tt", CultureInfo.InvariantCulture)
                    End If
                Else
                    txtDatetime.Value = DateTime.Now.ToString("dd/MM/yyyy hh:mm tt", CultureInfo.InvariantCulture)
                End If

            Else
                ClearpathRequestForm()
            End If
        Catch ex As Exception
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub
    ''' <summary>
    ''' Stages the open pathology form for the procedure in hidProcedureCode and hidSerailNo.
    ''' Nothing is written to the database here; the row waits in _dtPathology until
    ''' SaveInvestigation attaches it to the matching grid item. Single quotes are stripped from
    ''' every text field. An examination type must be chosen and at least one detail field filled,
    ''' with the diagnosis not counted, so a form holding only a type and a diagnosis is rejected.
    ''' </summary>
    Protected Sub btnSavePathRequest_ServerClick(sender As Object, e As EventArgs) Handles btnSavePathRequest.ServerClick

        Dim PathDetail As New PathologyDTO
        Dim genfun As New GenFunction
        Try
            PathDetail.Specimen = txtSpecimen.Value.Replace("'", "")
            PathDetail.RequestType = rbtnlrequesttype.SelectedValue
            PathDetail.Diagnosis = txtDiagnosis.Value.Replace("'", "")
            PathDetail.ClinicalDetail = txtClinicaldetail.Value.Replace("'", "")
            PathDetail.Radiologyfinding = txtRadioFindings.Value.Replace("'", "")
            PathDetail.PreOperativeFind = txtPreoperative.Value.Replace("'", "")
            If rbtnlPrevBiopsy.SelectedValue = "Y" Then
                PathDetail.IsPrevBiopsy = True
            Else
                PathDetail.IsPrevBiopsy = False
            End If

            PathDetail.PrevBiopsyDetail = txtPrevBiopsy.Value.Replace("'", "")
            If rbtnlbiopsy.SelectedValue = "Y" Then
                PathDetail.IsfutureBiopsy = True
            Else
                PathDetail.IsfutureBiopsy = False
            End If
            PathDetail.futureBiopsyDetail = txtBiopsyDetails.Value.Replace("'", "")
            PathDetail.haematologyDetail = txtHaematology.Value.Replace("'", "")
            PathDetail.Comments = txtothers.Value.Replace("'", "")
            genfun.ConvertToDate(txtDatetime.Value, PathDetail.Pathdate, "dd/MM/yyyy hh:mm tt")

            ' Every exit path re-runs setDatePicker and Adjustpathology and re-shows the biopsy
            ' detail cells whose radio is "Y", since those cells are shown only by client script.
            If rbtnlrequesttype.SelectedValue = "" Then
                RunScript("ShowError('Warning','Select pathology examination type.');", False)
                RunScript("setDatePicker();", False)
                RunScript("Adjustpathology();", False)
                If rbtnlbiopsy.SelectedValue = "Y" Then
                    RunScript("$('#tdcapfuture').show();", False)
                    RunScript("$('#tdbiopsydetail').css('display', 'block');", False)
                End If
                If rbtnlPrevBiopsy.SelectedValue = "Y" Then
                    RunScript("$('#tdcapprev').show();", False)
                    RunScript("$('#tdPrevbiopsydetail').css('display', 'block');", False)
                End If
                Exit Sub
            End If
            ' The empty Then branch is the passing case; only the Else, reached when all eight
            ' detail fields are empty, stops the save.
            If (PathDetail.Specimen <> String.Empty) Or (PathDetail.ClinicalDetail <> String.Empty) Or (PathDetail.Radiologyfinding <> String.Empty) Or (PathDetail.PreOperativeFind <> String.Empty) Or (PathDetail.PrevBiopsyDetail <> String.Empty) Or (PathDetail.futureBiopsyDetail <> String.Empty) Or (PathDetail.haematologyDetail <> String.Empty) Or (PathDetail.Comments <> String.Empty) Then

            Else
                RunScript("ShowError('Warning','Enter any details for saving.');", False)
                RunScript("Adjustpathology();", False)
                RunScript("setDatePicker();", False)
                If rbtnlbiopsy.SelectedValue = "Y" Then
                    RunScript("$('#tdcapfuture').show();", False)
                    RunScript("$('#tdbiopsydetail').css('display', 'block');", False)
                End If
                If rbtnlPrevBiopsy.SelectedValue = "Y" Then
                    RunScript("$('#tdcapprev').show();", False)
                    RunScript("$('#tdPrevbiopsydetail').css('display', 'block');", False)
                End If
                Exit Sub
            End If
            ' Any earlier staged row for the same Pdcode and ItemSlno is removed before the new
            ' one is added, so saving the form again replaces the previous entry rather than
            ' duplicating it. Quotes in the hidden values are doubled to stay literal inside the
            ' Select filter.
            If (Not _dtPathology Is Nothing) AndAlso _dtPathology.Rows.Count > 0 Then
                If _dtPathology.Select("Pdcode='" & hidProcedureCode.Value.Replace("'", "''") & "' and ItemSlno='" & hidSerailNo.Value.Replace("'", "''") & "' ").Count > 0 Then
                    Dim drPathology() As DataRow = _dtPathology.Select("Pdcode='" & hidProcedureCode.Value.Replace("'", "''") & "' and ItemSlno='" & hidSerailNo.Value.Replace("'", "''") & "' ")
                    If drPathology.Count > 0 Then
                        For Each row As DataRow In drPathology
                            _dtPathology.Rows.Remove(row)
                        Next
                    End If
                End If
            End If
            ' Values follow the column order from InitializeTable. The biopsy flags are stored as
            ' the raw "Y"/"N" radio values that SaveInvestigation compares against "Y".
            _dtPathology.Rows.Add(hidProcedureCode.Value, hidSerailNo.Value, PathDetail.RequestType, PathDetail.Specimen, PathDetail.ClinicalDetail, PathDetail.Radiologyfinding, PathDetail.PreOperativeFind, rbtnlPrevBiopsy.SelectedValue, PathDetail.PrevBiopsyDetail, rbtnlbiopsy.SelectedValue, PathDetail.futureBiopsyDetail, PathDetail.haematologyDetail, PathDetail.Comments, PathDetail.Pathdate)
            RunScript("ShowError('Info','Request added for saving');", False)
            If rbtnlbiopsy.SelectedValue = "Y" Then
                RunScript("$('#tdcapfuture').show();", False)
                RunScript("$('#tdbiopsydetail').css('display', 'block');", False)
            End If
            If rbtnlPrevBiopsy.SelectedValue = "Y" Then
                RunScript("$('#tdcapprev').show();", False)
                RunScript("$('#tdPrevbiopsydetail').css('display', 'block');", False)
            End If
            RunScript("setDatePicker();", False)
            RunScript("Adjustpathology();", False)
        Catch ex As Exception
            genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub
    ''' <summary>
    ''' Marks the remarks box of each item whose procedure requires remarks, as reported by
    ''' InvestigationBLL.CheckRemarksRequired. The mark is a class value containing Mandatory, which
    ''' SaveInvestigation looks for before refusing to save an empty box. The class is replaced, not
    ''' appended, and rows answering anything but "Y" keep whatever class they already had.
    ''' </summary>
    Private Sub CheckRemarksrequired()
        Try

            For iCount As Integer = 0 To grdItem.Rows.Count - 1
                Dim objInvestBll As New InvestigationBLL
                Dim pdcode As String = CType(grdItem.Rows(iCount).FindControl("txtPdCode"), HtmlInputHidden).Value
                Dim sresult As String = objInvestBll.CheckRemarksRequired(pdcode)
                If sresult = "Y" Then
                    CType(grdItem.Rows(iCount).FindControl("txtRemarks"), HtmlTextArea).Attributes.Add("class", " Dictionary Mandatory")
                End If
            Next
        Catch ex As Exception
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Sets column 8 of the selection grid to the format F followed by _decimalCount, e.g. 2 gives
    ''' {0:F2}, so 12.5 shows as 12.50. On data rows the duration label is blanked when Val reads it
    ''' as 0, which also covers empty or non-numeric text.
    ''' </summary>
    Protected Sub grdItemSelection_RowDataBound(ByVal sender As Object, ByVal e As GridViewRowEventArgs) Handles grdItemSelection.RowDataBound
        Dim genfun As New GenFunction
        Try
            Dim boundField As BoundField = DirectCast(grdItemSelection.Columns(8), BoundField)
            boundField.DataFormatString = "{0:F" & _decimalCount & "}"

            If e.Row.RowType = DataControlRowType.DataRow Then
                If Val(CType(e.Row.FindControl("lblduration"), HtmlGenericControl).InnerHtml) = 0 Then
                    CType(e.Row.FindControl("lblduration"), HtmlGenericControl).InnerHtml = ""
                End If
            End If
        Catch ex As Exception
            genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Applies the same sectioning to grdItemSelection and then grdItem; a row that is Nothing,
    ''' such as a pager row on a grid without paging, is skipped.
    ''' </summary>
    Private Sub SetPager()
        Try
            ' Setting UseAccessibleHeader=true causes the GridView to render 
            ' the column headers with <th> rather than <td> elements. This 
            ' step, which is optional, maximizes accessibility. 
            grdItemSelection.UseAccessibleHeader = True

            ' If present, the header row becomes the table header 
            If Not IsNothing(Me.grdItemSelection.HeaderRow) Then
                Me.grdItemSelection.HeaderRow.TableSection = TableRowSection.TableHeader
            End If

            ' If present, the top pager row becomes the table header  
            If Not IsNothing(Me.grdItemSelection.TopPagerRow) Then
                Me.grdItemSelection.TopPagerRow.TableSection = TableRowSection.TableHeader
            End If

            ' If present, the bottom pager row becomes the table footer 
            If Not IsNothing(Me.grdItemSelection.BottomPagerRow) Then
                Me.grdItemSelection.BottomPagerRow.TableSection = TableRowSection.TableFooter
            End If

            ' Setting UseAccessibleHeader=true causes the GridView to render 
            ' the column headers with <th> rather than <td> elements. This 
            ' step, which is optional, maximizes accessibility. 
            grdItem.UseAccessibleHeader = True

            ' If present, the header row becomes the table header 
            If Not IsNothing(Me.grdItem.HeaderRow) Then
                Me.grdItem.HeaderRow.TableSection = TableRowSection.TableHeader
            End If

            ' If present, the top pager row becomes the table header  
            If Not IsNothing(Me.grdItem.TopPagerRow) Then
                Me.grdItem.TopPagerRow.TableSection = TableRowSection.TableHeader
            End If

            ' If present, the bottom pager row becomes the table footer 
            If Not IsNothing(Me.grdItem.BottomPagerRow) Then
                Me.grdItem.BottomPagerRow.TableSection = TableRowSection.TableFooter
            End If
        Catch ex As Exception
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Page method for client script that takes the row values as a dictionary keyed pdcode,
    ''' visitdate, docode, ptno and prslno. An empty prslno returns "N" without calling
    ''' IPInvestigationBLL, so only rows with a prslno can report as billed. Being Shared, it cannot
    ''' reach the page's _genfun field and logs through a new GenFunction. Any failure, such as a
    ''' missing key, is logged and answered with "N".
    ''' </summary>
    <WebMethod()>
    Public Shared Function CheckBilled(paramData As Dictionary(Of String, String)) As String
        Dim objBll As IPInvestigationBLL = New IPInvestigationBLL()
        Dim result As String = "N"
        Try
            If paramData("prslno") <> "" Then
                result = objBll.CheckItemBilling(paramData("pdcode"), paramData("visitdate"), paramData("docode"), paramData("ptno"), paramData("prslno"), 0)
            End If
            Return result
        Catch ex As Exception
            Dim _genfun As GenFunction = New GenFunction()
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return "N"
        End Try
    End Function

End Class
