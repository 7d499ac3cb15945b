''' <summary>Saving the order, a verbal order, and the billed-check page method.</summary>
<TestFixture, NonParallelizable>
Public Class SaveTests

    <SetUp>
    Public Sub SetUp()
        ' Reset empties every public table with RESTART IDENTITY and reloads seed.sql, so each
        ' test starts from the same rows and the serials asserted below (pr_slno, a verbal order
        ' number of 1) begin again; NonParallelizable keeps tests from sharing the database at
        ' once.
        TestDb.Reset()
    End Sub

    ''' <summary>
    ''' Rows come back in pr_slno order, which is the order they were inserted, so the tests can
    ''' pick an item by its position.
    ''' </summary>
    Private Shared Function Requests() As DataTable
        Return TestDb.Table("SELECT pd_code, item_slno, rate, remarks, priority, removed, approval_required, doc_rate_edited, von_slno " &
                            "FROM ip_invgst_request ORDER BY pr_slno")
    End Function

    <Test>
    Public Sub SaveWritesTheOrderAndReloadsItAsSaved()
        Dim page As New PageClient()
        page.Open()
        page.Add("L002")
        page.Add("L005")
        page.Add("R002")
        page.Add("T001")
        ' the biopsy's pathology request form waits for the order's Save
        page.ClickImage(page.RowField("grdItem", "L005", "btnPathRequest"))
        page.Fields("rbtnlrequesttype") = "C"
        page.Fields("txtSpecimen") = "Liver core"
        ' The date is read day first: 01/12/2026 02:30 PM is stored as 1 December 2026 14:30, as
        ' the path_date assertion checks.
        page.Fields("txtDatetime") = "01/12/2026 02:30 PM"
        page.PostBack("btnSavePathRequest")
        page.Fields(page.RowField("grdItem", "R002", "hdnPlain")) = "Y"
        page.Fields(page.RowField("grdItem", "T001", "txtRemarks")) = "Twice daily"
        ' Raising only L002 to H is enough for the header: after the save, both dpSelect and
        ' ip_consultation.priority read H.
        page.Fields(page.RowField("grdItem", "L002", "ddlPriority")) = "H"
        page.Fields("txtOtherInvgst") = "Repeat if febrile"
        ' PostBack sends every field gathered from the last response, plus __EVENTTARGET = btSave,
        ' so all the grid edits above reach the server in one request.
        page.PostBack("btSave")

        Assert.That(page.Html, Does.Contain("ShowSuccess();"))
        ' Codes reads the grid from the reloaded page, so this checks that the save re-rendered
        ' the rows in the order they were added.
        Assert.That(page.Codes("grdItem"), [Is].EqualTo({"L002", "L005", "R002", "T001"}))
        Assert.That(page.RowValue("grdItem", "T001", "hdnStatus"), [Is].EqualTo("Saved"))
        Assert.That(page.Fields("dpSelect"), [Is].EqualTo("H"))
        Dim header = TestDb.Table("SELECT priority, other_invgst FROM ip_consultation").Rows
        Assert.That(header.Count, [Is].EqualTo(1))
        Assert.That(header(0)("priority"), [Is].EqualTo("H"))
        Assert.That(header(0)("other_invgst"), [Is].EqualTo("Repeat if febrile"))
        Dim items = Requests().Rows
        Assert.That(items.Count, [Is].EqualTo(4))
        Dim request = TestDb.Table("SELECT specimen, path_date FROM ip_pathology_request p JOIN ip_invgst_request r USING (pr_slno) WHERE r.pd_code = 'L005'").Rows(0)
        Assert.That(request("specimen"), [Is].EqualTo("Liver core"))
        Assert.That(request("path_date"), [Is].EqualTo(New Date(2026, 12, 1, 14, 30, 0)))
        Assert.That(TestDb.Scalar("SELECT plain FROM ip_rad_checklist p JOIN ip_invgst_request r USING (pr_slno) WHERE r.pd_code = 'R002'"), [Is].EqualTo("Y"))

        ' a second save edits and removes, and adds nothing twice
        page.Fields(page.RowField("grdItem", "L002", "txtRemarks")) = "Fasting"
        ' Removing hides the row from the grid but keeps it in the table flagged removed; T001 was
        ' inserted last, so it is items(3).
        page.ClickImage(page.RowField("grdItem", "T001", "btnRemove"))
        page.PostBack("btSave")
        Assert.That(page.Codes("grdItem"), [Is].EqualTo({"L002", "L005", "R002"}))
        items = Requests().Rows
        ' The count stays at 4: the second save updates the existing rows instead of inserting
        ' them again.
        Assert.That(items.Count, [Is].EqualTo(4))
        Assert.That(items(0)("remarks"), [Is].EqualTo("Fasting"))
        Assert.That(items(3)("removed"), [Is].EqualTo("Y"))
    End Sub

    <Test>
    Public Sub SaveIsRefusedWithoutItemsRemarksOrChecklistWithABadFutureDateAndAfterDischarge()
        Dim page As New PageClient()
        page.Open()
        ' Each refusal is cleared before the next save, so the checks run in this order: no items,
        ' T001 remarks, R002 checklist, future date, then discharge.
        page.PostBack("btSave")
        Assert.That(page.Html, Does.Contain("ShowError('Warning','No Procedures Selected.');"))
        page.Add("T001")
        page.Add("R002")
        page.PostBack("btSave")
        Assert.That(page.Html, Does.Contain("ShowError('Warning','Remarks Required.');"))
        page.Fields(page.RowField("grdItem", "T001", "txtRemarks")) = "Twice daily"
        page.PostBack("btSave")
        Assert.That(page.Html, Does.Contain("ShowError('Warning','Please enter Radiology checklist for CT Abdomen')"))
        page.Fields(page.RowField("grdItem", "R002", "hdnPlain")) = "N"
        ' 31 February does not exist, so the date fails to parse.
        page.Fields(page.RowField("grdItem", "T001", "txtfuturedate")) = "31/02/2027"
        page.PostBack("btSave")
        Assert.That(page.Html, Does.Contain("ShowError('Warning','Invalid Future Date')"))
        page.Fields(page.RowField("grdItem", "T001", "txtfuturedate")) = ""
        ' a discharge check that fails is shown as a failed save
        TestDb.Execute("ALTER TABLE ip_admission RENAME COLUMN discharge_date TO discharged")
        ' Finally restores the column name even if the post throws, because Reset truncates tables
        ' but does not undo schema changes.
        Try
            page.PostBack("btSave")
        Finally
            TestDb.Execute("ALTER TABLE ip_admission RENAME COLUMN discharged TO discharge_date")
        End Try
        Assert.That(page.Html, Does.Contain("ShowError('Error','Failed to Save Investigation');"))
        TestDb.Execute("UPDATE ip_admission SET discharge_date = LOCALTIMESTAMP WHERE ip_no = 'IP1'")
        page.PostBack("btSave")
        Assert.That(page.Html, Does.Contain("ShowError('Warning','Patient Already Discharged');"))
        ' A discharged patient also gets a script that disables the Save button.
        Assert.That(page.Html, Does.Contain("$('#btSave').attr('disabled', 'disabled');"))
        ' None of the refused saves wrote a consultation or a request row.
        Assert.That(TestDb.Scalar("SELECT count(*) FROM ip_consultation") + TestDb.Scalar("SELECT count(*) FROM ip_invgst_request"), [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub InsuredItemsOverTheCreditLimitNeedApprovalAndAChangedRateIsMarkedEdited()
        Dim page As New PageClient()
        page.Open()
        page.Add("L001")
        page.Add("L002")
        page.Add("L003")
        page.Add("T001")
        page.Fields(page.RowField("grdItem", "L003", "txtRate")) = "400"
        page.Fields(page.RowField("grdItem", "T001", "txtRemarks")) = "Once"
        page.PostBack("btSave")
        ' within the limit the scheme's approval flag decides; the hospital rate 380 changed to 400
        Dim items = Requests().Rows
        ' Each value joins approval_required and doc_rate_edited; for example, L003 gives "NY": no
        ' approval needed, but its rate was edited.
        Assert.That(items.Cast(Of DataRow).Select(Function(r) r("approval_required") & r("doc_rate_edited")), [Is].EqualTo({"NN", "YN", "NY", "NN"}))
        Assert.That(items(2)("rate"), [Is].EqualTo(400D))

        ' over the limit of 1000 (insured total 1,690.00), every insured item needs approval
        TestDb.Execute("INSERT INTO scheme_rate (sc_code, pd_code, rc_code, ip_rate) VALUES ('SC1', 'R001', 'RC1', 1500)")
        ' Reopening loads the saved order, so adding R001 makes a fifth request row, and the save
        ' recomputes the other four.
        page.Open()
        page.Add("R001")
        page.PostBack("btSave")
        Assert.That(page.Html, Does.Contain("ShowSuccess();"))
        items = Requests().Rows
        Assert.That(items.Count, [Is].EqualTo(5))
        ' L001, L002 and R001 now need approval, while L003 and T001 stay at N.
        Assert.That(items.Cast(Of DataRow).Select(Function(r) r("approval_required")), [Is].EqualTo({"Y", "Y", "N", "N", "Y"}))
        Assert.That(page.RowHtml("grdItem", "R001"), Does.Contain("ApprovalReq.png"))
    End Sub

    <Test>
    Public Sub AVerbalOrderIsSavedWithItsCallDetailsAndItsItemsLoadByItsNumber()
        ' The query carries the call details of a verbal order; EyeWitnessUser is sent even though
        ' EyeWitnessChk is N.
        Dim query = PageClient.PageQuery & "&PageFrom=VO&VOC_CALLDOCODE=D2&VOC_INSTRCTIONS=Start%20fluids&VOC_VERIFYINSTR=Read%20back" &
                    "&VOD_CALLDATE=15/12/2026%2010:30:00%20PM&DblVerifyChk=Y&DblVerifyUser=U2&EyeWitnessChk=N&EyeWitnessUser=U3"
        Dim page As New PageClient()
        page.Open(query)
        page.Add("L002")
        page.PostBack("btSave")
        ' The first save reports verbal order number 1 to the parent window.
        Assert.That(page.Html, Does.Contain("window.parent.$('#hidReqNo').val(1);"))
        page.Add("R002")
        page.Fields(page.RowField("grdItem", "R002", "hdnPlain")) = "Y"
        page.PostBack("btSave")
        Assert.That(page.Text("lblUnbilledAmt"), [Is].EqualTo("4,070.00"))

        Dim order = TestDb.Table("SELECT von_slno, call_docode, call_uscode, instructions, verify_instr, call_date, dbl_verify, dbl_verify_user, " &
                                 "eye_witness, eye_witness_user FROM ip_verbal_order").Rows
        Assert.That(order.Count, [Is].EqualTo(1))
        ' call_uscode is U1, the user PageClient signs in with by default; eye_witness_user is
        ' null because the eye-witness check was N.
        Assert.That(order(0).ItemArray, [Is].EqualTo({1L, "D2", "U1", "Start fluids", "Read back", New Date(2026, 12, 15, 22, 30, 0), "Y", "U2", "N", DBNull.Value}))
        ' Each value joins pd_code with von_slno, so "L0021" is L002 under verbal order 1; both
        ' saves went to the same order.
        Assert.That(Requests().Rows.Cast(Of DataRow).Select(Function(r) r("pd_code") & r("von_slno")), [Is].EqualTo({"L0021", "R0021"}))

        Dim other As New PageClient()
        ' A second client signs in with a fresh session and loads the items by VoSlno alone.
        other.Open(query & "&VoSlno=1")
        Assert.That(other.Codes("grdItem"), [Is].EqualTo({"L002", "R002"}))
        Assert.That(other.Text("lblUnbilledAmt"), [Is].EqualTo("4,070.00"))
        ' The checkbox comes back checked, and Read records a checked box without a value as "on".
        Assert.That(other.Fields(other.RowField("grdItem", "R002", "chkPlainYes")), [Is].EqualTo("on"))
        ' Saving the reopened order with EyeWitnessChk=Y updates the single verbal order row in
        ' place.
        other.Open(query.Replace("EyeWitnessChk=N", "EyeWitnessChk=Y") & "&VoSlno=1")
        other.PostBack("btSave")
        Assert.That(TestDb.Scalar("SELECT eye_witness || eye_witness_user FROM ip_verbal_order"), [Is].EqualTo("YU3"))
    End Sub

    <Test>
    Public Sub CheckBilledAnswersTheBilledStateOfASavedItem()
        Dim opnKey = TestDb.AddConsultation()
        Dim billed = TestDb.AddRequest(opnKey, "L001", 120, billed:=True)
        Dim unbilled = TestDb.AddRequest(opnKey, "L002", 70)
        Dim http As New HttpClient()
        Dim check = Function(prSlno As String, pdCode As String)
                        Dim body = "{""paramData"":{""pdcode"":""" & pdCode & """,""visitdate"":""15/12/2026 10:30:00 AM"",""docode"":""D1"",""ptno"":""P1""" &
                                   If(prSlno Is Nothing, "", ",""prslno"":""" & prSlno & """") & "}}"
                        Dim response = http.PostAsync(PageClient.SiteUrl & "/EMR/IPInvestigation.aspx/CheckBilled",
                                                      New StringContent(body, System.Text.Encoding.UTF8, "application/json")).Result
                        Return response.Content.ReadAsStringAsync().Result
                    End Function
        ' The page method's answer comes back wrapped in a "d" property.
        Assert.That(check(billed.ToString(), "L001"), [Is].EqualTo("{""d"":""Y""}"))
        Assert.That(check(unbilled.ToString(), "L002"), [Is].EqualTo("{""d"":""N""}"))
        ' An empty or missing prslno answers N even for a procedure that has a bill.
        Assert.That(check("", "L001"), [Is].EqualTo("{""d"":""N""}"))
        Assert.That(check(Nothing, "L001"), [Is].EqualTo("{""d"":""N""}"))
    End Sub

    <Test>
    Public Sub Save_LeavesBilledItemsKeepsADecidedApprovalAndDatesANewFutureRequest()
        Dim opnKey = TestDb.AddConsultation(otherInvestigations:="Old")
        Dim billedRemoved = TestDb.AddRequest(opnKey, "L001", 120, billed:=True)
        Dim billedEdited = TestDb.AddRequest(opnKey, "R001", 300, billed:=True)
        Dim approved = TestDb.AddRequest(opnKey, "L002", 70, priority:="H")
        TestDb.Execute("UPDATE ip_invgst_request SET approval_status = 'Approved' WHERE pr_slno = @pr", "pr", approved)
        ' Every item asks for rate 99 and approval; the remarks hold a doubled quote, and a PRSlno
        ' of 0 becomes "", marking an item as new.
        Dim item = Function(pd As String, pr As Long) New IpInvestigationDTO With {
            .ProcedureCode = pd, .PRSlno = If(pr = 0, "", pr.ToString()), .Rate = 99, .Remarks = "It''s", .ApprovalReq = True, .Serialno = 4}
        Dim items = {item("L001", billedRemoved), item("R001", billedEdited), item("L002", approved), item("L003", 0)}
        items(0).Removed = True
        items(3).FutureReqDate = Date.Today.AddDays(1)
        Dim header As New IPConsultDto With {.VisitSlNo = "IP1", .PatientNo = "P1", .DoctorCode = "D1", .UserCode = "U1", .IPOthrInvestigation = ""}
        ' Save is called on the BLL directly, without the page, with the arguments shown.
        Call New IPInvestigationBLL().Save(items.ToList(), header, True, "", "", 0, Nothing)

        ' The dated column is true only when future_date is tomorrow and requested_date is today;
        ' a row without a future_date compares as null and reads back as DBNull.
        Dim rows = TestDb.Table("SELECT rate, removed, approval_status, remarks, priority, send_to_dept, " &
                                "future_date = current_date + 1 AND requested_date = current_date AS dated FROM ip_invgst_request ORDER BY pr_slno").Rows
        ' Both billed rows keep their rate, stay not removed and get no remarks, even though the
        ' first was removed and the second edited.
        Assert.That(rows(0).ItemArray, [Is].EqualTo({120D, "N", "NotRequired", "", "L", "N", DBNull.Value}))
        Assert.That(rows(1).ItemArray, [Is].EqualTo({300D, "N", "NotRequired", "", "L", "N", DBNull.Value}))
        ' The unbilled approved row takes the new rate and remarks, with the doubled quote stored
        ' as one. It keeps Approved although ApprovalReq is set, and its priority H becomes L.
        Assert.That(rows(2).ItemArray, [Is].EqualTo({99D, "N", "Approved", "It's", "L", "N", DBNull.Value}))
        ' The new L003 row is inserted as NotApproved, sent to the department, and dated.
        Assert.That(rows(3).ItemArray, [Is].EqualTo({99D, "N", "NotApproved", "It's", "L", "Y", True}))
        ' The header's other_invgst of "Old" is replaced by the empty value sent, and its priority
        ' is L.
        Assert.That(TestDb.Table("SELECT opn_key, priority, other_invgst FROM ip_consultation").Rows(0).ItemArray, [Is].EqualTo({opnKey, "L", ""}))
    End Sub

    <Test>
    Public Sub CheckItemBilling_IsYOnlyForTheRequestOfTheProcedureWithABillNotCancelled()
        Dim opnKey = TestDb.AddConsultation()
        Dim billed = TestDb.AddRequest(opnKey, "L001", 120, billed:=True)
        Dim cancelled = TestDb.AddRequest(opnKey, "L002", 70, billed:=True)
        ' Cancelling the bill of the L002 request makes that request count as unbilled.
        TestDb.Execute("UPDATE ip_bill_item SET cancelled = 'Y' WHERE pr_slno = @pr", "pr", cancelled)
        Dim bll As New IPInvestigationBLL()
        ' L001 with a trailing space still answers Y; a procedure paired with another request's
        ' slno, a cancelled bill, or a non-numeric slno all answer N.
        Assert.That({bll.CheckItemBilling("L001 ", "", "D1", "P1", billed.ToString(), 0), bll.CheckItemBilling("L002", "", "D1", "P1", cancelled.ToString(), 0),
                     bll.CheckItemBilling("L002", "", "D1", "P1", billed.ToString(), 0), bll.CheckItemBilling("L001", "", "D1", "P1", "x", 0)},
                    [Is].EqualTo({"Y", "N", "N", "N"}))
    End Sub

End Class
