Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>The investigation order of an admission: catalogue, saved items, checks and Save.</summary>
    Public Class IPInvestigationBLL

#Region "Catalogue"

        ' The catalogue with every column that the selection grid reads. Rate, ApprovalRequired,
        ' Scheme and SchemeCode are placeholders that the page fills from the rate columns.
        Private Const CatalogueSql As String =
            "SELECT p.pd_code AS ""PdCode"",
                    CASE WHEN @showdesc = 'Y' AND p.pd_secondary_desc IS NOT NULL
                         THEN p.pd_desc || ' (' || p.pd_secondary_desc || ')' ELSE p.pd_desc END AS ""Description"",
                    COALESCE(p.cpt_code, '') AS ""CPT"",
                    COALESCE(o.outlet_name, '') AS ""Outlet"",
                    COALESCE(p.outlet_code, '') AS ""OutletCode"",
                    p.pd_desc AS ""PROCNAME"",
                    COALESCE(p.report_type, '') AS ""REPORTTYPE"",
                    CASE WHEN p.pd_type = 7 THEN 'Y' ELSE 'N' END AS ""Template"",
                    p.test_group AS ""testGroup"",
                    COALESCE(p.dept_code, '') AS ""CoCode"",
                    @rc AS ""RcCode"",
                    CASE WHEN dp.pd_code IS NULL THEN 'N' ELSE 'Y' END AS ""Favourite"",
                    p.repeat_duration AS ""Duration"",
                    p.order_checklist AS ""pgc_OrderChecklist"",
                    p.checklist_mandatory AS ""pgc_checklistmandat"",
                    sr.ip_rate AS ""iprate"",
                    sp.approval_required AS ""ipApproved"",
                    CASE WHEN sp.pd_code IS NOT NULL THEN 'Y' END AS ""IpSchemeCovered"",
                    h.pdn_rate AS ""PDNRATE"",
                    p.base_rate AS ""ProcRate"",
                    NULL::numeric AS ""Rate"",
                    'N'::text AS ""ApprovalRequired"",
                    'N'::text AS ""Scheme"",
                    ''::text AS ""SchemeCode""
               FROM procedure_master p
               LEFT JOIN outlet o ON o.outlet_code = p.outlet_code
               LEFT JOIN doctor_procedure dp ON dp.do_code = @do AND dp.pd_code = p.pd_code
               LEFT JOIN procedure_hospital_rate h ON h.pd_code = p.pd_code AND h.ho_code = @ho
               LEFT JOIN scheme_procedure sp ON sp.sc_code = @sc AND sp.pd_code = p.pd_code
               LEFT JOIN scheme_rate sr ON sr.sc_code = @sc AND sr.pd_code = p.pd_code AND sr.rc_code = @rc
              WHERE p.active = 'Y'
                AND (@type = 0 OR p.pd_type = @type)
                AND (NOT @own OR dp.pd_code IS NOT NULL)
                AND (NOT @dept OR p.dept_code = (SELECT d.dept_code FROM doctor d WHERE d.do_code = @do))
                AND (@search = ''
                     OR (@anywhere AND strpos(lower(p.pd_desc), lower(@search)) > 0)
                     OR (NOT @anywhere AND starts_with(lower(p.pd_desc), lower(@search))))"

        ''' <summary>
        ''' The catalogue of a type (All: every type, templates included): the doctor's own list
        ''' when ownList, else the doctor's department's when deptWise, else all; names matching
        ''' search from the start (searchMode "S") or anywhere (""). visitType ("I") and insured
        ''' are taken for the callers' sake: the page applies insurance itself.
        ''' </summary>
        Public Function GetItems(ByVal type As InvestigationDto.InvestigationType, ByVal doCode As String, ByVal ownList As Boolean,
                                 ByVal schemeCode As String, ByVal roomCode As String, ByVal insured As Boolean, ByVal search As String,
                                 ByVal hoCode As String, ByVal searchMode As String, ByVal visitType As String, ByVal deptWise As Boolean) As DataTable
            ' ORDER BY 2 sorts on Description, the second select column. Favourite is "Y" for
            ' procedures in the doctor's own list, and Template is "Y" for type 7, so with All
            ' templates show up as flagged rows. With deptWise, a doctor who has no department
            ' gets a NULL subquery and so an empty catalogue.
            Return Db.Table(CatalogueSql & " ORDER BY 2",
                            CatalogueArgs(type, doCode, ownList, schemeCode, roomCode, search, hoCode, searchMode, deptWise, "N"))
        End Function

        ''' <summary>The same catalogue, narrowed to procedures mapped to one of the ICD codes.</summary>
        Public Function GetItemsByICDMapping(ByVal icdCodes As List(Of String), ByVal type As InvestigationDto.InvestigationType, ByVal doCode As String,
                                             ByVal ownList As Boolean, ByVal schemeCode As String, ByVal roomCode As String, ByVal insured As Boolean,
                                             ByVal search As String, ByVal hoCode As String, ByVal searchMode As String, ByVal visitType As String,
                                             Optional ByVal showDesc As String = "N") As DataTable
            ' The shared pairs are copied into a list so the icd pair can be appended. deptWise is
            ' passed as False here, so the department filter is always off.
            Dim args As New List(Of Object)(CatalogueArgs(type, doCode, ownList, schemeCode, roomCode, search, hoCode, searchMode, False, showDesc))
            args.Add("icd")
            ' A Nothing list becomes an empty array; ANY over an empty array matches nothing, so
            ' the result is then an empty table.
            args.Add(If(icdCodes, New List(Of String)).ToArray())
            ' The ICD condition follows CatalogueSql's last WHERE condition, is joined to it with
            ' AND, and comes before the ORDER BY.
            Return Db.Table(CatalogueSql & " AND p.pd_code IN (SELECT m.pd_code FROM procedure_icd m WHERE m.icd_code = ANY(@icd)) ORDER BY 2",
                            args.ToArray())
        End Function

        Private Shared Function CatalogueArgs(ByVal type As InvestigationDto.InvestigationType, ByVal doCode As String, ByVal ownList As Boolean,
                                              ByVal schemeCode As String, ByVal roomCode As String, ByVal search As String, ByVal hoCode As String,
                                              ByVal searchMode As String, ByVal deptWise As Boolean, ByVal showDesc As String) As Object()
            ' anywhere is True unless searchMode is exactly "S", and Nothing counts as anywhere.
            ' Both sides are lower-cased. For example, "ser" finds "Serum iron" in either mode,
            ' but finds "Iron serum" only when anywhere is True.
            Return New Object() {
                "type", CInt(type), "do", If(doCode, ""), "own", ownList, "sc", If(schemeCode, ""), "rc", If(roomCode, ""),
                "search", If(search, "").Trim(), "ho", If(hoCode, ""), "anywhere", If(searchMode, "") <> "S", "dept", deptWise,
                "showdesc", If(showDesc, "N")}
        End Function

        ''' <summary>
        ''' The template's procedures with their rate columns. The template decides its items, so
        ''' type, doCode and ownList do not narrow them; the page adds SchemeCode, ApprovalRequired,
        ''' Scheme and Rate.
        ''' </summary>
        Public Function GetTemplateItems(ByVal type As InvestigationDto.InvestigationType, ByVal doCode As String, ByVal ownList As Boolean,
                                         ByVal schemeCode As String, ByVal roomCode As String, ByVal insured As Boolean,
                                         ByVal templateCode As String, ByVal hoCode As String) As DataTable
            ' The join to procedure_master drops inactive procedures even when the template lists
            ' them. Rows follow the template's sort_order, then the name. As in CatalogueSql, a
            ' procedure without a scheme_procedure row gets NULL in IpSchemeCovered, not "N".
            Return Db.Table(
                "SELECT p.pd_code AS ""PDCode"", p.pd_desc AS ""Description"", COALESCE(p.cpt_code, '') AS ""CPT"",
                        COALESCE(o.outlet_name, '') AS ""Outlet"", COALESCE(p.outlet_code, '') AS ""OutletCode"",
                        p.pd_desc AS ""PROCNAME"", COALESCE(p.report_type, '') AS ""REPORTTYPE"", p.test_group AS ""testGroup"",
                        p.order_checklist AS ""pgc_OrderChecklist"", p.checklist_mandatory AS ""pgc_checklistmandat"",
                        sr.ip_rate AS ""iprate"", sp.approval_required AS ""ipApproved"",
                        CASE WHEN sp.pd_code IS NOT NULL THEN 'Y' END AS ""IpSchemeCovered"",
                        h.pdn_rate AS ""PDNRATE"", p.base_rate AS ""ProcRate""
                   FROM template_item t
                   JOIN procedure_master p ON p.pd_code = t.pd_code
                   LEFT JOIN outlet o ON o.outlet_code = p.outlet_code
                   LEFT JOIN procedure_hospital_rate h ON h.pd_code = p.pd_code AND h.ho_code = @ho
                   LEFT JOIN scheme_procedure sp ON sp.sc_code = @sc AND sp.pd_code = p.pd_code
                   LEFT JOIN scheme_rate sr ON sr.sc_code = @sc AND sr.pd_code = p.pd_code AND sr.rc_code = @rc
                  WHERE t.tp_code = @tp AND p.active = 'Y'
                  ORDER BY t.sort_order, p.pd_desc",
                "tp", If(templateCode, ""), "ho", If(hoCode, ""), "sc", If(schemeCode, ""), "rc", If(roomCode, ""))
        End Function

#End Region

#Region "Checks"

        ' A request is billed when a bill item (not cancelled) bills it.
        Private Const BilledSql As String =
            "EXISTS (SELECT 1 FROM ip_bill_item b WHERE b.pr_slno = r.pr_slno AND b.cancelled = 'N')"

        ''' <summary>
        ''' "Y" when the saved request item prSlno of the procedure is billed, else "N". reqDate,
        ''' doCode, ptNo and mode are taken for the callers' sake: the serial names the item.
        ''' </summary>
        Public Function CheckItemBilling(ByVal pdCode As String, ByVal reqDate As String, ByVal doCode As String, ByVal ptNo As String,
                                         ByVal prSlno As String, ByVal mode As Integer) As String
            ' An empty or unparsable prSlno (a new, unsaved item) gives serial 0; such an item
            ' cannot be billed, so "N" is returned without a query.
            Dim serial As Long = Db.ToSerial(prSlno)
            If serial = 0 Then Return "N"
            ' The serial and the procedure code must both match, so a serial that belongs to
            ' another procedure gives "N". BilledSql refers to alias r, so it only fits queries
            ' that alias ip_invgst_request as r.
            Dim billed As Object = Db.Scalar(
                "SELECT 1 FROM ip_invgst_request r WHERE r.pr_slno = @pr AND r.pd_code = @pd AND " & BilledSql,
                "pr", serial, "pd", If(pdCode, "").Trim())
            Return If(billed Is Nothing, "N", "Y")
        End Function

        ''' <summary>The admission's requests of the procedure, MARK "Y" billed / "N" not.</summary>
        Public Function CheckItemBilled(ByVal pdCode As String, ByVal ptNo As String, ByVal ipNo As String) As DataTable
            ' Removed requests are left out. BilledSql is an EXISTS, so each request appears once
            ' however many bill items it has. Reqdate is 12-hour text, so order by PRSlno rather
            ' than by it.
            Return Db.Table(
                "SELECT r.pr_slno AS ""PRSlno"", r.pd_code AS ""PdCode"",
                        to_char(r.req_date, 'DD/MM/YYYY HH12:MI:SS AM') AS ""Reqdate"",
                        CASE WHEN " & BilledSql & " THEN 'Y' ELSE 'N' END AS ""MARK""
                   FROM ip_invgst_request r
                  WHERE r.pd_code = @pd AND r.pt_no = @pt AND r.ip_no = @ip AND r.removed = 'N'
                  ORDER BY r.pr_slno",
                "pd", pdCode, "pt", ptNo, "ip", ipNo)
        End Function

        ''' <summary>
        ''' 2 when a billed request of the procedure in the admission has no result yet; 1 when
        ''' it has requests and all billed ones have results; 0 when it has none.
        ''' </summary>
        Public Function GetResultcheckedItem(ByVal pdCode As String, ByVal ptNo As String, ByVal ipNo As String) As Integer
            ' The CASE tests 2 first, so one billed request without a result gives 2 even when
            ' others have results. Requests A (billed, result saved) and B (billed, no result)
            ' give 2; A alone, or only unbilled requests, give 1; none, or all removed, give 0.
            ' The SELECT always yields one row with a value, so CInt never meets Nothing.
            Return CInt(Db.Scalar(
                "SELECT CASE
                          WHEN EXISTS (SELECT 1 FROM ip_invgst_request r
                                        WHERE r.pd_code = @pd AND r.pt_no = @pt AND r.ip_no = @ip AND r.removed = 'N'
                                          AND " & BilledSql & "
                                          AND NOT EXISTS (SELECT 1 FROM invgst_result s WHERE s.pr_slno = r.pr_slno)) THEN 2
                          WHEN EXISTS (SELECT 1 FROM ip_invgst_request r
                                        WHERE r.pd_code = @pd AND r.pt_no = @pt AND r.ip_no = @ip AND r.removed = 'N') THEN 1
                          ELSE 0 END",
                "pd", pdCode, "pt", ptNo, "ip", ipNo))
        End Function

        ''' <summary>
        ''' PDN_REPEATDURATION (days), PDC_DESC and BillDate: the patient's last bill of the
        ''' procedure as text dd/MM/yyyy hh:mm:ss tt, NULL when there is none.
        ''' </summary>
        Public Function CheckRepeatDuration(ByVal pdCode As String, ByVal ptNo As String) As DataTable
            ' Gives one row for a known procedure and an empty table for an unknown one. ip_no is
            ' not filtered, so BillDate is the patient's last uncancelled bill of the procedure
            ' across admissions; with no bill, max gives NULL.
            Return Db.Table(
                "SELECT p.repeat_duration AS ""PDN_REPEATDURATION"", p.pd_desc AS ""PDC_DESC"",
                        (SELECT to_char(max(b.bill_date), 'DD/MM/YYYY HH12:MI:SS AM') FROM ip_bill_item b
                          WHERE b.pt_no = @pt AND b.pd_code = p.pd_code AND b.cancelled = 'N') AS ""BillDate""
                   FROM procedure_master p WHERE p.pd_code = @pd",
                "pd", pdCode, "pt", ptNo)
        End Function

#End Region

#Region "Saved order"

        ' The saved items with every column that the item grid binds. Text columns are never
        ' NULL: the grid compares them with "Y", "I" and the like.
        Private Const ItemsSql As String =
            "SELECT r.pd_code AS ""PdCode"", p.pd_desc AS ""Description"", COALESCE(p.cpt_code, '') AS ""CPT"",
                    COALESCE(o.outlet_name, '') AS ""Outlet"", COALESCE(r.outlet_code, '') AS ""OutletCode"",
                    r.rate AS ""Rate"",
                    to_char(r.req_date, 'DD/MM/YYYY HH12:MI:SS AM') AS ""Reqdate"",
                    r.remarks AS ""Remarks"",
                    CASE WHEN r.insurance_covered = 'Y' THEN 'I' WHEN COALESCE(r.sc_code, '') <> '' THEN 'Y' ELSE 'N' END AS ""Scheme"",
                    r.approval_required AS ""ApprovalRequired"", r.approval_status AS ""ApprovalStatus"",
                    CASE WHEN " & BilledSql & " THEN 'Y' ELSE 'N' END AS ""Billed"",
                    r.item_slno::text AS ""ItemSlno"",
                    p.pd_desc AS ""PROCNAME"",
                    CASE WHEN EXISTS (SELECT 1 FROM invgst_result s WHERE s.pr_slno = r.pr_slno) THEN 'Y' ELSE 'N' END AS ""LabStatus"",
                    COALESCE(to_char(r.future_date, 'DD/MM/YYYY'), '') AS ""FUTUREDATE"",
                    CASE WHEN r.future_date IS NULL THEN 'false' ELSE 'true' END AS ""IsFutureRequest"",
                    COALESCE(to_char(r.requested_date, 'DD/MM/YYYY'), '') AS ""RequestedDate"",
                    r.pr_slno::text AS ""PRSlno"",
                    r.priority AS ""PROCD_PRIORITY"",
                    COALESCE(r.usr_code, '') AS ""UserCode"",
                    COALESCE(p.report_type, '') AS ""REPORTTYPE"",
                    COALESCE(k.plain, '') AS ""Plain"", COALESCE(k.iv_contrast, '') AS ""IVContrast"",
                    COALESCE(k.rectal_contrast, '') AS ""RectalContrast"", COALESCE(k.oral_contrast, '') AS ""OralContrast"",
                    COALESCE(k.mannitol, '') AS ""Mannitol"",
                    p.order_checklist AS ""pgc_OrderChecklist"", p.checklist_mandatory AS ""pgc_checklistmandat"",
                    p.test_group AS ""testGroup"",
                    CASE WHEN r.priority = 'H' THEN 'H' ELSE c.priority END AS ""Priority""
               FROM ip_invgst_request r
               JOIN procedure_master p ON p.pd_code = r.pd_code
               JOIN ip_consultation c ON c.opn_key = r.opn_key
               LEFT JOIN outlet o ON o.outlet_code = r.outlet_code
               LEFT JOIN ip_rad_checklist k ON k.pr_slno = r.pr_slno
              WHERE r.removed = 'N' AND "

        ''' <summary>
        ''' The consultation's saved items (removed ones left out), in item order. Rate is numeric,
        ''' Reqdate text dd/MM/yyyy hh:mm:ss tt; Priority is "H" for an urgent item or the
        ''' header's priority. The Nothing arguments and doCode are taken for the callers' sake.
        ''' </summary>
        Public Function LoadInvestigations(ByVal opnKey As Long, ByVal arg2 As Object, ByVal arg3 As Object, ByVal arg4 As Object,
                                           ByVal arg5 As Object, ByVal doCode As String) As DataTable
            ' This appends the consultation filter after ItemsSql's trailing AND. In the Scheme
            ' column, "I" (insurance) wins over "Y" (scheme): insurance_covered "Y" with sc_code
            ' "S1" gives "I". pr_slno breaks ties between items that have the same item serial.
            Return Db.Table(ItemsSql & "r.opn_key = @opn ORDER BY r.item_slno, r.pr_slno", "opn", opnKey)
        End Function

        ''' <summary>The items saved with the verbal order, as LoadInvestigations gives them.</summary>
        Public Function LoadInvestigationsForVerbalOrder(ByVal vonSlno As Long, ByVal ipNo As String, ByVal doCode As String) As DataTable
            ' The serial is matched together with the admission, so a verbal order serial of
            ' another admission gives no rows, and a Nothing ipNo, turned into "", matches none.
            Return Db.Table(ItemsSql & "r.von_slno = @von AND r.ip_no = @ip ORDER BY r.item_slno, r.pr_slno",
                            "von", vonSlno, "ip", If(ipNo, "").Trim())
        End Function

        ''' <summary>INVGST: the other-investigations text of the admission's last saved consultation.</summary>
        Public Function GetAllOtherInvgst(ByVal ipNo As String, ByVal ptNo As String) As DataTable
            ' Looks across every doctor of the admission, not one. Save sets upd_date on every
            ' header it writes, so this follows the most recently saved order. An admission with
            ' no consultation gives an empty table.
            Return Db.Table(
                "SELECT other_invgst AS ""INVGST"" FROM ip_consultation
                  WHERE ip_no = @ip AND pt_no = @pt
                  ORDER BY upd_date DESC, opn_key DESC LIMIT 1",
                "ip", ipNo, "pt", ptNo)
        End Function

        ''' <summary>
        ''' The latest saved pathology request form of the procedure for the admission and doctor
        ''' (of the consultation opnKey, when it is not 0). ENT_DATE is text dd/MM/yyyy HH:mm:ss.
        ''' </summary>
        Public Function GetPathologyRequest(ByVal ptNo As String, ByVal ipNo As String, ByVal pdCode As String, ByVal doCode As String,
                                            ByVal opnKey As Long) As DataTable
            ' The join drops forms whose request was removed. opnKey 0 switches the consultation
            ' filter off, giving the latest form over all of the doctor's consultations of the
            ' admission. Rows are ordered by ent_date, the save time; the ENT_DATE column shown is
            ' path_date.
            Return Db.Table(
                "SELECT a.request_type AS ""PAC_REQUESTTYPE"", a.specimen AS ""PA_SPECMEN"", a.clinical AS ""PA_CLINICAL"",
                        a.radiology AS ""PA_RADIOLOGY"", a.preoperative AS ""PAC_PREOPERATIVE"",
                        a.prev_biopsy AS ""PAC_PREBIOPSY"", a.prev_biopsy_det AS ""PAC_PREBIOPSYDET"",
                        a.future_biopsy AS ""PAC_FUTUREBIOPSY"", a.future_biopsy_det AS ""PAC_FUTUREBIOPSYDET"",
                        a.haematology AS ""PAC_HAEMATOLABFINDING"", a.comments AS ""COMMENTS"",
                        to_char(a.path_date, 'DD/MM/YYYY HH24:MI:SS') AS ""ENT_DATE""
                   FROM ip_pathology_request a
                   JOIN ip_invgst_request r ON r.pr_slno = a.pr_slno AND r.removed = 'N'
                  WHERE a.pt_no = @pt AND a.ip_no = @ip AND a.pd_code = @pd AND a.do_code = @do
                    AND (@opn = 0 OR a.opn_key = @opn)
                  ORDER BY a.ent_date DESC, a.pr_slno DESC LIMIT 1",
                "pt", ptNo, "ip", ipNo, "pd", pdCode, "do", doCode, "opn", opnKey)
        End Function

#End Region

#Region "Save"

        ''' <summary>
        ''' Saves the order in one transaction: the consultation (created when the doctor has none
        ''' for the admission and CV / TR serials), new items, edited items (by their PRSlno),
        ''' removed items, pathology requests, radiology checklists, the other-investigations text
        ''' and the header priority. Billed items are left as they are. With mode "VO" it also
        ''' writes the verbal order (vonSlno when it exists, else a new one), links the items to it
        ''' and sets verbalOrder.VON_SLNO. reserved is taken for the callers' sake.
        ''' </summary>
        Public Sub Save(ByVal items As List(Of IpInvestigationDTO), ByVal consult As IPConsultDto, ByVal enableRequest As Boolean,
                        ByVal reserved As String, ByVal mode As String, ByVal vonSlno As Long, ByVal verbalOrder As IPVerbalOrderDto)
            ' One timestamp serves the whole save, so header, verbal order, items, removals and
            ' forms all carry the same time. Date.MinValue in CurrentDateTime means it is unset.
            Dim now As Date = If(consult.CurrentDateTime = Date.MinValue, Date.Now, consult.CurrentDateTime)

            ' Every statement below shares this connection and transaction through conn and tx.
            Using conn As NpgsqlConnection = Db.Open()
                ' Until Commit runs, nothing is kept: an exception from any statement leaves the
                ' Using without Commit, and disposing the uncommitted transaction rolls it back.
                Using tx As NpgsqlTransaction = conn.BeginTransaction()
                    ' The header is saved first because new items need its opn_key. SaveHeader
                    ' also sets OpnKey on the caller's consult.
                    Dim opnKey As Long = SaveHeader(conn, tx, consult, now)

                    ' von stays Nothing, written as NULL, unless this is a verbal order save. Mode
                    ' "VO" with no verbalOrder saves as an ordinary order.
                    Dim von As Object = Nothing
                    If mode = "VO" AndAlso verbalOrder IsNot Nothing Then
                        ' The verbal order is written before the items so its serial can be
                        ' stamped on them.
                        verbalOrder.VON_SLNO = SaveVerbalOrder(conn, tx, verbalOrder, consult, vonSlno, now)
                        von = verbalOrder.VON_SLNO
                    End If

                    ' A Nothing list counts as empty, so only the header and any verbal order are
                    ' written.
                    For Each item As IpInvestigationDTO In If(items, New List(Of IpInvestigationDTO))
                        ' The saved serial picks the path: 0 (empty or unparsable PRSlno) means a
                        ' new request; anything else names an existing one.
                        Dim prSlno As Long = Db.ToSerial(item.PRSlno)
                        If item.Removed Then
                            ' A removed item that was never saved has no row, so it is only
                            ' skipped.
                            If prSlno > 0 Then
                                ' Removal is a soft delete. The BilledSql guard leaves billed
                                ' requests untouched, the ip_no test keeps out serials of another
                                ' admission, and nothing is raised when no row matches.
                                Db.Execute(conn, tx,
                                    "UPDATE ip_invgst_request r SET removed = 'Y', upd_user = @user, upd_date = @now
                                      WHERE r.pr_slno = @pr AND r.ip_no = @ip AND NOT " & BilledSql,
                                    "user", consult.UserCode, "now", now, "pr", prSlno, "ip", consult.VisitSlNo)
                            End If
                            Continue For
                        End If

                        ' A count of 0 from UpdateItem also skips the item's pathology form and
                        ' checklist, so a billed request's forms stay as they were.
                        If prSlno = 0 Then
                            prSlno = InsertItem(conn, tx, item, consult, opnKey, enableRequest, von, now)
                        ElseIf UpdateItem(conn, tx, item, consult, von, now) = 0 Then
                            Continue For ' billed, or not this admission's: left as it is
                        End If

                        ' The pathology form and the checklist row both upsert on pr_slno, so a
                        ' request keeps at most one of each; several entries in a list overwrite
                        ' one another and the last one stays.
                        For Each path As PathologyDTO In item.lstPathology
                            SavePathology(conn, tx, path, item, consult, opnKey, prSlno, now)
                        Next
                        For Each check As RadChecklist In item.RadChecklist
                            ' The Plain and contrast answers go through Flag, so anything but Y or
                            ' N is stored as NULL. Mannitol is only unescaped, so its text is
                            ' stored as given.
                            Db.Execute(conn, tx,
                                "INSERT INTO ip_rad_checklist (pr_slno, plain, iv_contrast, rectal_contrast, oral_contrast, mannitol, rc_order)
                                 VALUES (@pr, @plain, @iv, @rectal, @oral, @mannitol, @order)
                                 ON CONFLICT (pr_slno) DO UPDATE SET plain = EXCLUDED.plain, iv_contrast = EXCLUDED.iv_contrast,
                                        rectal_contrast = EXCLUDED.rectal_contrast, oral_contrast = EXCLUDED.oral_contrast,
                                        mannitol = EXCLUDED.mannitol, rc_order = EXCLUDED.rc_order",
                                "pr", prSlno, "plain", Flag(check.Plain), "iv", Flag(check.IVContrast), "rectal", Flag(check.RectalContrast),
                                "oral", Flag(check.OralContrast), "mannitol", Unescape(check.Mannitol), "order", check.RCOrder)
                        Next
                    Next

                    ' Commit comes only after every item, so the order is saved whole or not at
                    ' all.
                    tx.Commit()
                End Using
            End Using
        End Sub

        ' The doctor's consultation of the admission (and CV / TR serials): created when there is
        ' none, else its priority, other investigations and insurance are brought up to date.
        Private Shared Function SaveHeader(ByVal conn As NpgsqlConnection, ByVal tx As NpgsqlTransaction, ByVal consult As IPConsultDto, ByVal now As Date) As Long
            ' Looks up the header inside the transaction with the same CV / TR narrowing as
            ' GetIPConsultation; empty serials match the doctor's latest header of any serials.
            Dim found As IPConsultDto = IPConsultBLL.Find(conn, tx, consult.VisitSlNo, consult.PatientNo, consult.DoctorCode, consult.CVSlno, consult.TRSlno)
            ' An empty or Nothing priority is saved as "L".
            Dim priority As String = If(String.IsNullOrEmpty(consult.Priority), "L", consult.Priority)
            If found.OpnKey = 0 Then
                ' A new header gets opn_date and upd_date both set to now. Empty CV, TR and bed
                ' values become NULL through Blank, and a blank or non-numeric insurance serial
                ' through ToNullableSerial. RETURNING hands back the new key from the same
                ' statement.
                consult.OpnKey = CLng(Db.Scalar(conn, tx,
                    "INSERT INTO ip_consultation (ip_no, pt_no, do_code, opn_date, cv_slno, tr_slno, ins_slno, bd_code, priority,
                                                  other_invgst, usr_code, upd_date)
                     VALUES (@ip, @pt, @do, @now, @cv, @tr, @ins, @bed, @priority, @other, @user, @now)
                     RETURNING opn_key",
                    "ip", consult.VisitSlNo, "pt", consult.PatientNo, "do", consult.DoctorCode, "now", now,
                    "cv", Blank(consult.CVSlno), "tr", Blank(consult.TRSlno), "ins", Db.ToNullableSerial(consult.InsuranceNo),
                    "bed", Blank(consult.BedCode), "priority", priority, "other", If(consult.IPOthrInvestigation, ""), "user", consult.UserCode))
            Else
                ' An existing header keeps its date and serials. COALESCE keeps the stored bed
                ' when none is given, but an empty insurance serial writes NULL to ins_slno.
                consult.OpnKey = found.OpnKey
                Db.Execute(conn, tx,
                    "UPDATE ip_consultation SET priority = @priority, other_invgst = @other, ins_slno = @ins,
                            bd_code = COALESCE(@bed, bd_code), usr_code = @user, upd_date = @now
                      WHERE opn_key = @opn",
                    "priority", priority, "other", If(consult.IPOthrInvestigation, ""), "ins", Db.ToNullableSerial(consult.InsuranceNo),
                    "bed", Blank(consult.BedCode), "user", consult.UserCode, "now", now, "opn", found.OpnKey)
            End If
            Return consult.OpnKey
        End Function

        Private Shared Function SaveVerbalOrder(ByVal conn As NpgsqlConnection, ByVal tx As NpgsqlTransaction, ByVal order As IPVerbalOrderDto,
                                                ByVal consult As IPConsultDto, ByVal vonSlno As Long, ByVal now As Date) As Long
            ' The UPDATE and the INSERT share these pairs. A double-verify or witness user is
            ' stored only when its check box is set; otherwise it is NULL.
            Dim args As Object() = {
                "ip", If(order.IP_NO, consult.VisitSlNo), "adm", order.VOC_ADMDOCODE, "calldo", order.VOC_CALLDOCODE,
                "callus", order.VOC_CALLUSCODE, "instr", order.VOC_INSTRCTIONS, "verify", order.VOC_VERIFYINSTR,
                "calldate", order.VOD_CALLDATE, "dbl", Db.YN(order.dblVerifChk), "dbluser", If(order.dblVerifChk, order.dblVerifUser, Nothing),
                "eye", Db.YN(order.EyeWitnessChk), "eyeuser", If(order.EyeWitnessChk, order.EyeWitnessUser, Nothing),
                "user", If(order.UserCode, consult.UserCode), "now", now, "von", vonSlno}
            ' An existing serial is updated in place, matched on the admission too. When vonSlno
            ' is 0 or matches no row of this admission, a new verbal order is inserted: serial 15
            ' of another admission updates nothing, so a new one is created.
            If vonSlno > 0 AndAlso Db.Execute(conn, tx,
                    "UPDATE ip_verbal_order SET adm_docode = @adm, call_docode = @calldo, call_uscode = @callus, instructions = @instr,
                            verify_instr = @verify, call_date = @calldate, dbl_verify = @dbl, dbl_verify_user = @dbluser,
                            eye_witness = @eye, eye_witness_user = @eyeuser
                      WHERE von_slno = @von AND ip_no = @ip", args) > 0 Then
                Return vonSlno
            End If
            ' Only the insert writes usr_code and ent_date; the update above leaves them and ip_no
            ' as they were.
            Return CLng(Db.Scalar(conn, tx,
                "INSERT INTO ip_verbal_order (ip_no, adm_docode, call_docode, call_uscode, instructions, verify_instr, call_date,
                                              dbl_verify, dbl_verify_user, eye_witness, eye_witness_user, usr_code, ent_date)
                 VALUES (@ip, @adm, @calldo, @callus, @instr, @verify, @calldate, @dbl, @dbluser, @eye, @eyeuser, @user, @now)
                 RETURNING von_slno", args))
        End Function

        Private Shared Function InsertItem(ByVal conn As NpgsqlConnection, ByVal tx As NpgsqlTransaction, ByVal item As IpInvestigationDTO,
                                           ByVal consult As IPConsultDto, ByVal opnKey As Long, ByVal enableRequest As Boolean,
                                           ByVal von As Object, ByVal now As Date) As Long
            ' Inserts one request under header opnKey and returns its pr_slno. An empty VisitDate
            ' takes the save time as the request date, and approval starts as "NotApproved" when
            ' needed, else "NotRequired". Only "Y" in InsuranceCoverd or DocRateEdited stores "Y",
            ' so Nothing gives "N". The item's UserCode wins over the header's when it is set.
            Return CLng(Db.Scalar(conn, tx,
                "INSERT INTO ip_invgst_request (opn_key, ip_no, pt_no, do_code, pd_code, item_slno, req_date, rate, remarks, outlet_code,
                                                insurance_covered, ins_slno, sc_code, rc_code, approval_required, approval_status,
                                                doc_rate_edited, priority, future_date, requested_date, send_to_dept, von_slno,
                                                usr_code, ent_date)
                 VALUES (@opn, @ip, @pt, @do, @pd, @slno, @reqdate, @rate, @remarks, @outlet, @inscov, @ins, @sc, @rc, @appr, @status,
                         @edited, @priority, @future, @requested, @send, @von, @user, @now)
                 RETURNING pr_slno",
                "opn", opnKey, "ip", consult.VisitSlNo, "pt", consult.PatientNo, "do", consult.DoctorCode, "pd", item.ProcedureCode,
                "slno", item.Serialno, "reqdate", If(item.VisitDate = Date.MinValue, now, item.VisitDate), "rate", item.Rate,
                "remarks", Unescape(item.Remarks), "outlet", Blank(item.OutletCode), "inscov", Db.YN(item.InsuranceCoverd = "Y"),
                "ins", Db.ToNullableSerial(item.InsuranceSlno), "sc", Blank(item.Schemecode), "rc", Blank(item.RoomCode),
                "appr", Db.YN(item.ApprovalReq), "status", If(item.ApprovalReq, "NotApproved", "NotRequired"),
                "edited", Db.YN(item.DocRateEdited = "Y"), "priority", ItemPriority(item.ProcdPriority),
                "future", item.FutureReqDate, "requested", RequestedDate(item, now), "send", Db.YN(enableRequest), "von", von,
                "user", If(String.IsNullOrEmpty(item.UserCode), consult.UserCode, item.UserCode), "now", now))
        End Function

        ' Returns the number of rows changed: 0 when the item is billed or not the admission's.
        ' An approval already decided (Approved / Rejected) is kept.
        Private Shared Function UpdateItem(ByVal conn As NpgsqlConnection, ByVal tx As NpgsqlTransaction, ByVal item As IpInvestigationDTO,
                                           ByVal consult As IPConsultDto, ByVal von As Object, ByVal now As Date) As Integer
            ' Removed, billed and other admissions' requests fail the WHERE, giving 0. von_slno is
            ' set only while it is NULL, so a request keeps its first verbal order. An undecided
            ' status follows ApprovalReq: NotRequired becomes NotApproved once approval is ticked.
            ' The item's serial, request date, procedure and header are not changed.
            Return Db.Execute(conn, tx,
                "UPDATE ip_invgst_request r
                    SET remarks = @remarks, rate = @rate, priority = @priority, future_date = @future, requested_date = @requested,
                        outlet_code = @outlet, insurance_covered = @inscov, sc_code = @sc, rc_code = @rc,
                        approval_required = @appr,
                        approval_status = CASE WHEN r.approval_status IN ('NotRequired', 'NotApproved') THEN @status ELSE r.approval_status END,
                        doc_rate_edited = @edited, von_slno = COALESCE(r.von_slno, @von), upd_user = @user, upd_date = @now
                  WHERE r.pr_slno = @pr AND r.ip_no = @ip AND r.removed = 'N' AND NOT " & BilledSql,
                "remarks", Unescape(item.Remarks), "rate", item.Rate, "priority", ItemPriority(item.ProcdPriority),
                "future", item.FutureReqDate, "requested", RequestedDate(item, now), "outlet", Blank(item.OutletCode),
                "inscov", Db.YN(item.InsuranceCoverd = "Y"), "sc", Blank(item.Schemecode), "rc", Blank(item.RoomCode),
                "appr", Db.YN(item.ApprovalReq), "status", If(item.ApprovalReq, "NotApproved", "NotRequired"),
                "edited", Db.YN(item.DocRateEdited = "Y"), "von", von, "user", consult.UserCode, "now", now,
                "pr", Db.ToSerial(item.PRSlno), "ip", consult.VisitSlNo)
        End Function

        Private Shared Sub SavePathology(ByVal conn As NpgsqlConnection, ByVal tx As NpgsqlTransaction, ByVal path As PathologyDTO,
                                         ByVal item As IpInvestigationDTO, ByVal consult As IPConsultDto, ByVal opnKey As Long,
                                         ByVal prSlno As Long, ByVal now As Date)
            ' A second save of the same request replaces every field, ent_date included, so
            ' ent_date holds the last save time, which GetPathologyRequest sorts on. opn_key comes
            ' from the header of this save.
            Db.Execute(conn, tx,
                "INSERT INTO ip_pathology_request (pr_slno, pt_no, ip_no, pd_code, do_code, opn_key, request_type, specimen, diagnosis,
                                                   clinical, radiology, preoperative, prev_biopsy, prev_biopsy_det, future_biopsy,
                                                   future_biopsy_det, haematology, comments, path_date, ent_date)
                 VALUES (@pr, @pt, @ip, @pd, @do, @opn, @type, @specimen, @diagnosis, @clinical, @radiology, @preop, @prev, @prevdet,
                         @future, @futuredet, @haem, @comments, @pathdate, @now)
                 ON CONFLICT (pr_slno) DO UPDATE SET request_type = EXCLUDED.request_type, specimen = EXCLUDED.specimen,
                        diagnosis = EXCLUDED.diagnosis, clinical = EXCLUDED.clinical, radiology = EXCLUDED.radiology,
                        preoperative = EXCLUDED.preoperative, prev_biopsy = EXCLUDED.prev_biopsy,
                        prev_biopsy_det = EXCLUDED.prev_biopsy_det, future_biopsy = EXCLUDED.future_biopsy,
                        future_biopsy_det = EXCLUDED.future_biopsy_det, haematology = EXCLUDED.haematology,
                        comments = EXCLUDED.comments, path_date = EXCLUDED.path_date, ent_date = EXCLUDED.ent_date",
                "pr", prSlno, "pt", consult.PatientNo, "ip", consult.VisitSlNo, "pd", item.ProcedureCode, "do", consult.DoctorCode,
                "opn", opnKey, "type", path.RequestType, "specimen", path.Specimen, "diagnosis", path.Diagnosis,
                "clinical", path.ClinicalDetail, "radiology", path.Radiologyfinding, "preop", path.PreOperativeFind,
                "prev", Db.YN(path.IsPrevBiopsy), "prevdet", path.PrevBiopsyDetail, "future", Db.YN(path.IsfutureBiopsy),
                "futuredet", path.futureBiopsyDetail, "haem", path.haematologyDetail, "comments", path.Comments,
                "pathdate", If(path.Pathdate = Date.MinValue, now, path.Pathdate), "now", now)
        End Sub

        ' A future request keeps the date it was requested on; a new one is requested today.
        Private Shared Function RequestedDate(ByVal item As IpInvestigationDTO, ByVal now As Date) As Date
            ' With no future date there is no requested date: Date.MinValue, which Command writes
            ' as NULL.
            If item.FutureReqDate = Date.MinValue Then Return Date.MinValue
            ' A future item without a requested date gets today with the time dropped: an item
            ' saved at 14:30 is stored as that day at midnight.
            If item.Requesteddate = Date.MinValue Then Return now.Date
            ' A requested date already on the item passes through unchanged.
            Return item.Requesteddate
        End Function

        Private Shared Function ItemPriority(ByVal value As String) As String
            ' Any non-empty text, "H" included, passes through unchanged.
            If String.IsNullOrEmpty(value) Then Return "L"
            Return value
        End Function

        ' Empty text is stored as NULL.
        Private Shared Function Blank(ByVal value As String) As String
            ' Nothing, "" and all-space text become Nothing, which Command writes as NULL; other
            ' text is trimmed, so " W1 " is stored as "W1".
            If String.IsNullOrEmpty(value) OrElse value.Trim() = "" Then Return Nothing
            Return value.Trim()
        End Function

        ' A checklist answer: "Y", "N" or NULL.
        Private Shared Function Flag(ByVal value As String) As String
            ' Spaces and case are ignored, so " y " gives "Y"; anything else, Nothing included,
            ' gives NULL.
            Dim answer As String = If(value, "").Trim().ToUpperInvariant()
            If answer = "Y" OrElse answer = "N" Then Return answer
            Return Nothing
        End Function

        ' The page doubles single quotes for SQL text; values go in as parameters here, so the
        ' doubling is undone.
        Private Shared Function Unescape(ByVal value As String) As String
            ' "it''s" from the page becomes "it's"; Nothing becomes "", not NULL.
            Return If(value, "").Replace("''", "'")
        End Function

#End Region

    End Class

End Namespace
