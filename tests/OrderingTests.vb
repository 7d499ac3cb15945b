''' <summary>Adding to the order (with its prompts and templates), remove, future date,
''' priority, radiology checklist and pathology request form.</summary>
<TestFixture, NonParallelizable>
Public Class OrderingTests

    <SetUp>
    Public Sub SetUp()
        TestDb.Reset()
    End Sub

    ''' <summary>
    ''' Clicks the image button with the id "button" in the grid row that holds pdCode.
    ''' </summary>
    Private Shared Sub Click(ByVal page As PageClient, ByVal pdCode As String, ByVal button As String)
        page.ClickImage(page.RowField("grdItem", pdCode, button))
    End Sub

    ''' <summary>Answers Yes in a confirm dialog as its script does: the field to 1, then the button.</summary>
    Private Shared Sub Confirm(ByVal page As PageClient, ByVal field As String, ByVal button As String)
        ' Does on the server side what the dialog's Yes script does: sets the hidden flag to 1 and
        ' posts back the hidden button, with no browser involved.
        page.Fields(field) = "1"
        page.PostBack(button)
    End Sub

    ''' <summary>The screen opened on a saved order of L001 (120) and L003 (380); l001 gets L001's PRSlno.</summary>
    Private Shared Function OpenSavedOrder(ByRef l001 As Long) As PageClient
        ' Two saved, unbilled requests; L001's serial is returned through ByRef so a test can
        ' later bill that exact request with TestDb.AddBill.
        Dim opnKey = TestDb.AddConsultation()
        l001 = TestDb.AddRequest(opnKey, "L001", 120)
        TestDb.AddRequest(opnKey, "L003", 380)
        Dim page As New PageClient()
        page.Open()
        Return page
    End Function

    Private Shared ReadOnly Property Tomorrow As String
        Get
            ' Gives tomorrow's date from the local clock at each use, in the dd/MM/yyyy form the
            ' future-date field holds.
            Return Date.Now.AddDays(1).ToString("dd/MM/yyyy")
        End Get
    End Property

    <Test>
    Public Sub AddingGivesANewRoutineRowWithTheRateAndNextSerial_TotalsCreditLimitChecklistAndRemarksFollow()
        ' Sets a credit limit of 100; the asserts below expect the MaxLimit class removed at open
        ' and added once the unbilled total reaches 500.
        TestDb.Execute("UPDATE insurance SET ip_max_limit = 100")
        TestDb.AddRequest(TestDb.AddConsultation(), "L003", 380)
        Dim page As New PageClient()
        page.Open()
        Assert.That(page.Html, Does.Contain("$('#MaxLimitDiv').removeClass('MaxLimit');"))
        page.Add("L001")
        Assert.That(page.Codes("grdItem"), [Is].EqualTo({"L003", "L001"}))
        Assert.That(page.RowValue("grdItem", "L001", "hdnStatus"), [Is].EqualTo("New"))
        Assert.That(page.RowValue("grdItem", "L001", "ddlPriority"), [Is].EqualTo("L"))
        ' The new row takes the next serial after the one saved row, so 2.
        Assert.That(page.RowValue("grdItem", "L001", "txtItemSlno"), [Is].EqualTo("2"))
        Assert.That(page.RowValue("grdItem", "L001", "hdnActualRate"), [Is].EqualTo("120.00"))
        ' The unbilled total adds up the order's rates: L003's 380 + L001's 120 = 500.00.
        Assert.That(page.Text("lblUnbilledAmt"), [Is].EqualTo("500.00"))
        Assert.That(page.Text("lblBilledAmt"), [Is].EqualTo("0.00"))
        Assert.That(page.Html, Does.Contain("$('#MaxLimitDiv').addClass('MaxLimit');"))

        page.Add("R002")
        ' Takes the element id named by the response's show() script and checks it is R002's
        ' checklist div, so the checklist opens for the row just added.
        Dim shown = Regex.Match(page.Html, "\$\('#(grdItem_\w+)'\)\.show\(\);")
        Assert.That(page.RowHtml("grdItem", "R002"), Does.Contain("id=""" & shown.Groups(1).Value & """").And.Contain("divRadChecklist"))
        Assert.That(page.Html, Does.Contain("Checklist for CT Abdomen"))
        page.Add("T001")
        ' T001's remarks box comes with the Mandatory class, so Save will ask for remarks.
        Assert.That(page.RowHtml("grdItem", "T001"), Does.Match("txtRemarks[^>]*class="" Dictionary Mandatory"""))
        ' The running total now also counts the R002 and T001 rates.
        Assert.That(page.Text("lblUnbilledAmt"), [Is].EqualTo("4,600.00"))
        ' the next load of the catalogue leaves out what the order holds
        page.PostBack("btnSearch")
        ' L002 is still offered, while both codes already in the order are left out.
        Assert.That(page.Codes("grdItemSelection"), Has.No.Member("L001").And.No.Member("L003").And.Member("L002"))
    End Sub

    <Test>
    Public Sub EachPromptAsksAndYesAdds_AConfirmedDuplicateIsForTomorrowAndAThirdCopyIsRefused()
        ' With ICD mapping on, L003 with a 7-day interval billed 3 days ago, L001 saved unbilled
        ' and R001 saved billed, each later add meets a different prompt.
        TestDb.Execute("UPDATE doctor_settings SET show_proc_via_icd = true")
        TestDb.Execute("UPDATE procedure_master SET repeat_duration = 7 WHERE pd_code = 'L003'")
        TestDb.AddBill("L003", Nothing, 3)
        Dim opnKey = TestDb.AddConsultation()
        TestDb.AddRequest(opnKey, "L001", 120)
        TestDb.AddRequest(opnKey, "R001", 300, billed:=True)
        Dim page As New PageClient()
        page.Open()

        ' not mapped to today's diagnoses (D50.9 maps L001 only)
        page.Add("L002")
        ' The unmapped item only calls the alert script; the grid stays as it was until
        ' btnAddUnmappedICDProc posts the add.
        Assert.That(page.Html, Does.Contain("DisplayUnmappedICDProcAlert()"))
        Assert.That(page.Codes("grdItem"), [Is].EqualTo({"L001", "R001"}))
        page.PostBack("btnAddUnmappedICDProc")
        Assert.That(page.Codes("grdItem"), [Is].EqualTo({"L001", "R001", "L002"}))
        Assert.That(page.RowValue("grdItem", "L002", "hdnActualRate"), [Is].EqualTo("70.00"))
        Assert.That(page.RowHtml("grdItem", "L002"), Does.Contain("Blood Sugar").And.Contain("82947"))

        ' already requested and not billed: Yes adds it for tomorrow; a third copy is refused
        page.Add("L001")
        Assert.That(page.Html, Does.Contain("$('#dialogbilledconfirm').dialog('open');"))
        ' Yes to the unbilled prompt goes through the hidden item command.
        Confirm(page, "hidUnbilledEntry", "btnhidItemCommand")
        Assert.That(page.Codes("grdItem"), [Is].EqualTo({"L001", "R001", "L002", "L001"}))
        ' ctl05 names the fourth data row, the confirmed copy, which is dated for tomorrow.
        Assert.That(page.Fields("grdItem$ctl05$txtfuturedate"), [Is].EqualTo(Tomorrow))
        page.Add("L001")
        ' A saved copy plus the confirmed one make two unbilled copies, so a third is refused and
        ' the count stays at 4.
        Assert.That(page.Html, Does.Contain("Procedure Blood Count already requested  two times not billed yet."))
        Assert.That(page.Codes("grdItem").Count, [Is].EqualTo(4))

        ' billed and its result not entered
        TestDb.Execute("UPDATE doctor_settings SET show_proc_via_icd = false")
        page.Add("R001")
        Assert.That(page.Html, Does.Contain("$('#dialogconfirm').dialog('open');"))
        Confirm(page, "hidResultEntry", "btnhidItemCommand")
        Assert.That(page.Codes("grdItem").Last(), [Is].EqualTo("R001"))

        ' inside the repeat interval (7 days, billed 3 days ago)
        page.Add("L003")
        Assert.That(page.Html, Does.Contain("$('#dialogDurationconfirm').dialog('open');"))
        Assert.That(page.Codes("grdItem"), Has.No.Member("L003"))
        Confirm(page, "hidDurationcheck", "btnhidItemCommand")
        Assert.That(page.Codes("grdItem").Last(), [Is].EqualTo("L003"))
        ' The duration flag is set back to 0 after the add, so the next add inside an interval
        ' asks again.
        Assert.That(page.Fields("hidDurationcheck"), [Is].EqualTo("0"))
    End Sub

    <Test>
    Public Sub ATemplateAddsItsItems_SkipsUnbilledOnes_StopsAtAPromptAndResumes_AndAsksOnceForICD()
        Dim opnKey = TestDb.AddConsultation()
        TestDb.AddRequest(opnKey, "L001", 120)
        TestDb.AddRequest(opnKey, "L002", 70, billed:=True)
        Dim page As New PageClient()
        page.Open()
        page.Add("T001")
        ' Sets value 7 in the type list and posts it back as the list's sixth item, after which
        ' the template TP01 can be added.
        page.Fields("rbtnlType") = "7"
        page.PostBack("rbtnlType$5")
        page.Add("TP01")
        ' L002 is billed without a result: the run stops there, L001 was skipped
        Assert.That(page.Html, Does.Contain("$('#dialogconfirm').dialog('open');"))
        ' hidIndex keeps where the template run stopped, so the Yes below goes on from that item.
        Assert.That(page.Fields("hidIndex"), [Is].EqualTo("1"))
        ' The resume posts through hidInserttemplate, not the item command.
        Confirm(page, "hidResultEntry", "hidInserttemplate")
        ' T001 and the two saved rows come first, then the template's L002 and R001; its L001 was
        ' skipped as a saved unbilled copy.
        Assert.That(page.Codes("grdItem"), [Is].EqualTo({"L001", "L002", "T001", "L002", "R001"}))
        ' The two template rows have R001's 300.00 and L002's 70.00.
        Assert.That(page.Fields("grdItem$ctl06$hdnActualRate"), [Is].EqualTo("300.00"))
        Assert.That(page.Fields("grdItem$ctl05$hdnActualRate"), [Is].EqualTo("70.00"))
        ' hidIndex goes back to 0 once the run is finished.
        Assert.That(page.Fields("hidIndex"), [Is].EqualTo("0"))
        ' each item takes the next serial, and the rows read back at the resume stay requests for now
        Assert.That(page.Fields.Where(Function(f) f.Key.EndsWith("$txtItemSlno")).Select(Function(f) f.Value), [Is].EqualTo({"1", "2", "3", "4", "5"}))
        Assert.That(page.RowValue("grdItem", "L001", "hdnFutureRequest"), [Is].EqualTo("false"))
        ' T001's required remarks stay marked after the template's rebinds: Save is refused
        page.PostBack("btSave")
        Assert.That(page.Html, Does.Contain("ShowError('Warning','Remarks Required.');"))

        ' with ICD mapping on, one unmapped item asks about the whole template
        TestDb.Execute("UPDATE doctor_settings SET show_proc_via_icd = true")
        ' Bills and the L002 request are cleared so no template item stops at a billed prompt;
        ' only the saved L001 is left.
        TestDb.Execute("DELETE FROM ip_bill_item")
        TestDb.Execute("DELETE FROM ip_invgst_request WHERE pd_code = 'L002'")
        page.Open()
        page.Fields("rbtnlType") = "7"
        page.PostBack("rbtnlType$5")
        page.Add("TP01")
        ' A single alert covers the whole template, and nothing is added until
        ' btnAddTempMappedIcdPro.
        Assert.That(page.Html, Does.Contain("DisplayUnmappedTemplatedICDProcAlert()"))
        Assert.That(page.Codes("grdItem"), [Is].EqualTo({"L001"}))
        page.PostBack("btnAddTempMappedIcdPro")
        Assert.That(page.Codes("grdItem"), [Is].EqualTo({"L001", "L002", "R001"}))
        ' The template's L001 is skipped again, with a warning, because a saved unbilled copy
        ' exists.
        Assert.That(page.Html, Does.Contain("ShowError('Warning','Blood Count already requested and  not billed yet. ');"))
    End Sub

    <Test>
    Public Sub RemoveDropsAnUnsavedRow_MarksASavedUnbilledRowRemoved_AndKeepsABilledOne()
        Dim l001 As Long
        Dim page = OpenSavedOrder(l001)
        page.Add("T001")
        page.Add("L002")
        ' L003 is set to the future before L002 is removed, to check that a remove leaves other
        ' rows' state alone.
        Click(page, "L003", "btnfuturereq")
        ' L002 is new and unsaved, so removing it takes it out of the grid.
        Click(page, "L002", "btnRemove")
        Assert.That(page.Codes("grdItem"), [Is].EqualTo({"L001", "L003", "T001"}))
        ' the other rows keep their state (for now, or future with the date) and T001 its required remarks
        Assert.That(page.RowValue("grdItem", "L001", "hdnFutureRequest"), [Is].EqualTo("false"))
        Assert.That(page.RowValue("grdItem", "L003", "txtfuturedate"), [Is].EqualTo(Tomorrow))
        Click(page, "L003", "btnRemove")
        Assert.That(page.Codes("grdItem"), [Is].EqualTo({"L001", "T001"}))
        ' 220.00 is L001's 120 plus T001's rate; the removed L003's 380 is no longer counted.
        Assert.That(page.Text("lblUnbilledAmt"), [Is].EqualTo("220.00"))
        page.PostBack("btSave")
        Assert.That(page.Html, Does.Contain("ShowError('Warning','Remarks Required.');"))
        ' billed since the screen opened: it stays, locked as billed
        TestDb.AddBill("L001", l001, 0)
        ' The remove checks billing afresh, so the row stays and is shown billed.
        Click(page, "L001", "btnRemove")
        Assert.That(page.Codes("grdItem"), [Is].EqualTo({"L001", "T001"}))
        Assert.That(page.RowValue("grdItem", "L001", "txtBilledStatus"), [Is].EqualTo("Y"))
        Assert.That(page.Text("lblBilledAmt"), [Is].EqualTo("120.00"))
        ' Save was refused for the missing remarks, so no request has been marked removed in the
        ' database.
        Assert.That(TestDb.Scalar("SELECT count(*) FROM ip_invgst_request WHERE removed = 'Y'"), [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub FutureTogglesSavedAndNewUnbilledRowsBetweenNowAndTomorrow_NotABilledOne()
        Dim l001 As Long
        Dim page = OpenSavedOrder(l001)
        page.Add("T001")
        ' A saved unbilled row toggles to tomorrow's date.
        Click(page, "L003", "btnfuturereq")
        Assert.That(page.RowValue("grdItem", "L003", "txtfuturedate"), [Is].EqualTo(Tomorrow))
        Assert.That(page.RowValue("grdItem", "T001", "txtfuturedate"), [Is].Empty)
        Click(page, "T001", "btnfuturereq")
        Assert.That(page.RowValue("grdItem", "T001", "txtfuturedate"), [Is].EqualTo(Tomorrow))
        Assert.That(page.RowValue("grdItem", "L003", "txtfuturedate"), [Is].EqualTo(Tomorrow))
        ' A second click on each row sets the date back to empty.
        Click(page, "L003", "btnfuturereq")
        Click(page, "T001", "btnfuturereq")
        Assert.That(page.RowValue("grdItem", "L003", "txtfuturedate"), [Is].Empty)
        Assert.That(page.RowValue("grdItem", "T001", "txtfuturedate"), [Is].Empty)
        ' billed since the screen opened: no toggle
        TestDb.AddBill("L001", l001, 0)
        Click(page, "L001", "btnfuturereq")
        ' Once billed, the row renders no future-date input at all.
        Assert.That(page.Fields.ContainsKey(page.RowField("grdItem", "L001", "txtfuturedate")), [Is].False)
        Assert.That(page.RowHtml("grdItem", "L001"), Does.Not.Contain(Tomorrow))
    End Sub

    <Test>
    Public Sub PriorityIsKept_UnlessTheSavedItemIsBilled_ThenItGoesBackAndLocks()
        Dim l001 As Long
        Dim page = OpenSavedOrder(l001)
        ' RowField gives the posted name of the row's priority list; posting back with that name
        ' as the event target runs its change handler.
        Dim field = page.RowField("grdItem", "L003", "ddlPriority")
        page.Fields(field) = "H"
        page.PostBack(field)
        Assert.That(page.RowValue("grdItem", "L003", "ddlPriority"), [Is].EqualTo("H"))
        Assert.That(page.RowValue("grdItem", "L003", "hdnPriority"), [Is].EqualTo("H"))

        TestDb.AddBill("L001", l001, 0)
        field = page.RowField("grdItem", "L001", "ddlPriority")
        page.Fields(field) = "H"
        page.PostBack(field)
        ' After the bill the priority goes back to L and the list is disabled.
        Assert.That(page.RowHtml("grdItem", "L001"), Does.Contain("class=""aspNetDisabled""").And.Contain("<option selected=""selected"" value=""L"""))
        Assert.That(page.RowValue("grdItem", "L001", "txtBilledStatus"), [Is].EqualTo("Y"))
        Assert.That(page.RowHtml("grdItem", "L001"), Does.Contain("Billed.png"))
    End Sub

    <Test>
    Public Sub TheRowsChecklistOpensAndItsAnswersStayWithTheRow()
        TestDb.Execute("UPDATE procedure_master SET pd_desc = 'CT Abdomen (Patient''s Contrast)' WHERE pd_code = 'R002'")
        Dim page As New PageClient()
        page.Open()
        page.Add("R002")
        page.Add("L001")
        Click(page, "R002", "btnRadChecklist")
        Assert.That(page.Html, Does.Contain("$('.lblCheclistHead').text('Checklist for CT Abdomen (Patient\u0027s Contrast)')"))
        Dim shown = Regex.Match(page.Html, "\$\('#(grdItem_\w+)'\)\.show\(\);")
        Assert.That(page.RowHtml("grdItem", "R002"), Does.Contain("<div id=""" & shown.Groups(1).Value & """"))
        Assert.That(shown.Groups(1).Value, Does.Contain("divRadChecklist"))
        ' Sets the hidden answers as the checklist script would; the next postback rebinds the
        ' grid and must keep them.
        page.Fields(page.RowField("grdItem", "R002", "hdnPlain")) = "Y"
        page.Fields(page.RowField("grdItem", "R002", "hdnIVContrast")) = "N"
        page.Add("T001")
        Assert.That(page.RowValue("grdItem", "R002", "hdnPlain"), [Is].EqualTo("Y"))
        Assert.That(page.RowValue("grdItem", "R002", "hdnIVContrast"), [Is].EqualTo("N"))
        ' The checkboxes are posted again, so the row's checklist markup survived the rebind.
        Assert.That(page.Fields.ContainsKey(page.RowField("grdItem", "R002", "chkPlainYes")), [Is].True)
        Assert.That(page.Fields.ContainsKey(page.RowField("grdItem", "R002", "chkIVContrastNo")), [Is].True)
    End Sub

    <Test>
    Public Sub ThePathologyFormOpensBlankWithTheDiagnoses_NeedsATypeAndDetail_AndKeepsTheEntry()
        Dim page As New PageClient()
        page.Open()
        page.Add("L005")
        Click(page, "L005", "btnPathRequest")
        Assert.That(page.Html, Does.Contain("$('#divPathologyExam').show();"))
        ' The diagnosis field is filled from the consultation's diagnoses, even for a blank form.
        Assert.That(page.Fields("txtDiagnosis"), Does.Contain("Anaemia(D50.9)"))
        Assert.That(page.Fields("txtSpecimen"), [Is].Empty)
        page.PostBack("btnSavePathRequest")
        ' Each save checks one thing at a time: first the type, then that some detail is entered.
        Assert.That(page.Html, Does.Contain("ShowError('Warning','Select pathology examination type.');"))
        page.Fields("rbtnlrequesttype") = "B"
        page.PostBack("btnSavePathRequest")
        Assert.That(page.Html, Does.Contain("ShowError('Warning','Enter any details for saving.');"))
        page.Fields("txtSpecimen") = "Liver core"
        page.PostBack("btnSavePathRequest")
        Assert.That(page.Html, Does.Contain("ShowError('Info','Request added for saving');"))

        ' The posted specimen is cleared before reopening, so the refill below can only come from
        ' the kept entry.
        page.Fields("txtSpecimen") = ""
        Click(page, "L005", "btnPathRequest")
        Assert.That(page.Fields("txtSpecimen"), [Is].EqualTo("Liver core"))
        Assert.That(page.Fields("rbtnlrequesttype"), [Is].EqualTo("B"))

        ' the entry stays with this order: another user's order of the same item gets a blank form and saves no request
        Dim other As New PageClient("U2")
        other.Open()
        other.Add("L005")
        Click(other, "L005", "btnPathRequest")
        Assert.That(other.Fields("txtSpecimen"), [Is].Empty)
        other.PostBack("btSave")
        Assert.That(other.Html, Does.Contain("ShowSuccess();"))
        ' No rows: the first client never saved, and the second saved without a pathology request.
        Assert.That(TestDb.Scalar("SELECT count(*) FROM ip_pathology_request"), [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub ASavedRequestFillsTheForm()
        Dim opnKey = TestDb.AddConsultation()
        TestDb.AddRequest(opnKey, "L002", 70)
        Dim prSlno = TestDb.AddRequest(opnKey, "L005", 900)
        ' The stored request has type C, a specimen, and previous biopsy Y with its details.
        TestDb.Execute("INSERT INTO ip_pathology_request (pr_slno, pt_no, ip_no, pd_code, do_code, opn_key, request_type, specimen, " &
                       "prev_biopsy, prev_biopsy_det, path_date, ent_date) VALUES (@pr, 'P1', 'IP1', 'L005', 'D1', @opn, 'C', 'Pleural fluid', " &
                       "'Y', 'Two years ago', '2026-12-01 14:30', LOCALTIMESTAMP)", "pr", prSlno, "opn", opnKey)
        Dim page As New PageClient()
        page.Open()
        Click(page, "L005", "btnPathRequest")
        Assert.That(page.Fields("txtSpecimen"), [Is].EqualTo("Pleural fluid"))
        Assert.That(page.Fields("rbtnlrequesttype"), [Is].EqualTo("C"))
        Assert.That(page.Fields("txtPrevBiopsy"), [Is].EqualTo("Two years ago"))
        ' path_date reads back as dd/MM/yyyy hh:mm tt, so 14:30 shows as 02:30 PM.
        Assert.That(page.Fields("txtDatetime"), [Is].EqualTo("01/12/2026 02:30 PM"))
        ' Previous biopsy Y makes the detail cell visible.
        Assert.That(page.Html, Does.Contain("$('#tdPrevbiopsydetail').css('display', 'block');"))
    End Sub

    <Test>
    Public Sub Rules_BilledMarks_ResultStatus2_AndTheBilledCheckOfASavedItem()
        Dim opnKey = TestDb.AddConsultation()
        ' These rule checks call the business layer directly, with no page involved.
        Dim bll As New IPInvestigationBLL()
        Assert.That(bll.GetResultcheckedItem("L001", "P1", "IP1"), [Is].EqualTo(0))
        Dim unbilled = TestDb.AddRequest(opnKey, "L001", 120)
        ' The status follows the requests: 0 with none, 1 with an unbilled one, 2 once a billed
        ' one has no result, then 1 again once that result exists.
        Assert.That(bll.GetResultcheckedItem("L001", "P1", "IP1"), [Is].EqualTo(1))
        Dim billed = TestDb.AddRequest(opnKey, "L001", 120, billed:=True)
        ' MARK comes back per request, N for unbilled and Y for billed, in that order.
        Assert.That(bll.CheckItemBilled("L001", "P1", "IP1").Rows.Cast(Of DataRow)().Select(Function(r) r("MARK")), [Is].EqualTo({"N", "Y"}))
        Assert.That(bll.GetResultcheckedItem("L001", "P1", "IP1"), [Is].EqualTo(2))
        ' Gives Y for the billed request's serial and N with an empty serial.
        Assert.That(bll.CheckItemBilling("L001", "", "D1", "P1", CStr(billed), 0), [Is].EqualTo("Y"))
        Assert.That(bll.CheckItemBilling("L001", "", "D1", "P1", "", 0), [Is].EqualTo("N"))
        TestDb.Execute("INSERT INTO invgst_result (pr_slno, result_date) VALUES (@pr, LOCALTIMESTAMP)", "pr", billed)
        Assert.That(bll.GetResultcheckedItem("L001", "P1", "IP1"), [Is].EqualTo(1))
        ' a cancelled bill leaves the request unbilled; a removed request is not counted
        TestDb.Execute("UPDATE ip_bill_item SET cancelled = 'Y'")
        TestDb.Execute("UPDATE ip_invgst_request SET removed = 'Y' WHERE pr_slno = @pr", "pr", unbilled)
        ' The cancelled bill makes the billed request count as unbilled, and the removed one drops
        ' out, which leaves one N.
        Assert.That(bll.CheckItemBilled("L001", "P1", "IP1").Rows.Cast(Of DataRow)().Select(Function(r) r("MARK")), [Is].EqualTo({"N"}))
        Assert.That(bll.CheckItemBilling("L001", "", "D1", "P1", CStr(billed), 0), [Is].EqualTo("N"))
    End Sub

    <Test>
    Public Sub Rules_TheRepeatIntervalCountsDays_AndAnUnsavedCopyIsTakenOnceForTomorrow()
        ' L003 was billed 8 days ago, outside its 7 days; L002 was billed 6 days 23 hours ago,
        ' inside them, because the interval counts whole days.
        TestDb.Execute("UPDATE procedure_master SET repeat_duration = 7 WHERE pd_code IN ('L002', 'L003')")
        TestDb.AddBill("L003", Nothing, 8)
        TestDb.Execute("INSERT INTO ip_bill_item (bill_no, pt_no, ip_no, pd_code, bill_date) " &
                       "VALUES ('B2', 'P1', 'IP1', 'L002', LOCALTIMESTAMP - interval '6 days 23 hours')")
        Dim page As New PageClient()
        page.Open()
        page.Add("L003")
        Assert.That(page.Html, Does.Not.Contain("$('#dialogDurationconfirm').dialog('open');"))
        page.Add("L002")
        Assert.That(page.Html, Does.Contain("$('#dialogDurationconfirm').dialog('open');").And.Contain("7 days"))
        Assert.That(page.Codes("grdItem"), [Is].EqualTo({"L003"}))

        ' The second, unsaved L003 is taken once, for tomorrow, and a third is refused.
        page.Add("L003")
        Assert.That(page.Codes("grdItem"), [Is].EqualTo({"L003", "L003"}))
        Assert.That(page.Fields("grdItem$ctl03$txtfuturedate"), [Is].EqualTo(Tomorrow))
        page.Add("L003")
        Assert.That(page.Html, Does.Contain("Procedure Lipid Profile already requested  two times not billed yet."))
        Assert.That(page.Codes("grdItem").Count, [Is].EqualTo(2))
    End Sub

    <Test>
    Public Sub Rules_ApplyAllLeavesTheClickedNewRowsDate()
        Dim page As New PageClient()
        page.Open()
        page.Add("L001")
        ' With ApplyAll at Y, the first future click on the new row leaves its date empty and sets
        ' the flag back to N; the second click sets tomorrow.
        page.Fields("hdnApplyAll") = "Y"
        Click(page, "L001", "btnfuturereq")
        Assert.That(page.RowValue("grdItem", "L001", "txtfuturedate"), [Is].Empty)
        Assert.That(page.Fields("hdnApplyAll"), [Is].EqualTo("N"))
        Click(page, "L001", "btnfuturereq")
        Assert.That(page.RowValue("grdItem", "L001", "txtfuturedate"), [Is].EqualTo(Tomorrow))
    End Sub

End Class
