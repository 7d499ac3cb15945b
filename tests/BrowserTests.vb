''' <summary>
''' The client half of the add prompts and the radiology checklist in headless Chromium (Debian's
''' chromium and chromedriver): the clicks go through the page's own scripts and ASP.NET AJAX
''' partial postbacks.
''' </summary>
<TestFixture, NonParallelizable>
Public Class BrowserTests
    ''' <summary>
    ''' The one Chromium session that all tests in this fixture share; NonParallelizable keeps other
    ''' fixtures from running alongside it.
    ''' </summary>
    Private _driver As ChromeDriver
    ''' <summary>
    ''' A temporary profile folder, made unique by a GUID, so each run starts with no cookies or
    ''' session left from an earlier run, and StopBrowser can delete it.
    ''' </summary>
    Private _profile As String

    <OneTimeSetUp>
    Public Sub StartBrowser()
        _profile = IO.Path.Combine(IO.Path.GetTempPath(), "chromium-tests-" & Guid.NewGuid().ToString("N"))
        Dim options As New ChromeOptions With {.BinaryLocation = "/usr/bin/chromium"}
        ' Runs headless with a fixed window size so elements are laid out and can be clicked; the
        ' other flags stop background network traffic and first-run screens.
        options.AddArguments("--headless", "--no-sandbox", "--disable-gpu", "--disable-background-networking", "--disable-component-update",
                             "--disable-sync", "--no-first-run", "--disable-quic", "--window-size=1400,1000", "--user-data-dir=" & _profile)
        ' Uses the chromedriver in /usr/bin and allows each driver command up to 60 seconds.
        _driver = New ChromeDriver(ChromeDriverService.CreateDefaultService("/usr/bin", "chromedriver"), options, TimeSpan.FromSeconds(60))
    End Sub

    <OneTimeTearDown>
    Public Sub StopBrowser()
        ' The null-conditional call lets teardown still remove the profile when StartBrowser
        ' failed before the driver existed.
        _driver?.Quit()
        If IO.Directory.Exists(_profile) Then IO.Directory.Delete(_profile, True)
    End Sub

    <SetUp>
    Public Sub SetUp()
        ' Every test starts from a reset database, because requests and bills left by one test
        ' would change the prompts in the next.
        TestDb.Reset()
    End Sub

    ''' <summary>Opens the page (signing in when sent to the sign-in) and counts its partial postbacks and script errors.</summary>
    Private Sub Open()
        ' A session with no codes is sent to the sign-in page; filling both codes and submitting
        ' posts them into the session, and the redirect brings the browser back here.
        _driver.Navigate().GoToUrl(PageClient.SiteUrl & "/EMR/IPInvestigation.aspx?" & PageClient.PageQuery)
        If _driver.Url.Contains("SignIn") Then
            _driver.FindElement(By.Id("UserCode")).SendKeys("U1")
            _driver.FindElement(By.Id("HoCode")).SendKeys("H1")
            _driver.FindElement(By.Id("btnSignIn")).Click()
        End If
        ' Waits until the browser is back on this page, fully loaded, with ASP.NET AJAX's Sys
        ' object present, because the hooks below need PageRequestManager.
        Until("location.pathname.indexOf('IPInvestigation') > 0 && document.readyState === 'complete' && window.Sys")
        ' Adds page globals: posts counts finished partial postbacks through endRequest, and
        ' errors gathers script errors and postback errors, which each test expects to be empty at
        ' its end.
        Js("window.posts = 0; window.errors = []; window.onerror = function (m) { errors.push(m); };" &
           "Sys.WebForms.PageRequestManager.getInstance().add_endRequest(function (s, e) { posts++; if (e.get_error()) errors.push(e.get_error().message); });")
    End Sub

    ''' <summary>
    ''' ExecuteScript gives the args to the script as arguments[0], arguments[1] and so on.
    ''' </summary>
    Private Function Js(ByVal script As String, ByVal ParamArray args() As Object) As Object
        Return _driver.ExecuteScript(script, args)
    End Function

    Private Sub Until(ByVal script As String)
        ' Polls every 100 ms for up to 20 seconds, then fails the test with the script text
        ' instead of hanging.
        Dim deadline = Date.Now.AddSeconds(20)
        ' The !!( ) turns the expression into a true boolean, so CBool never gets null or a
        ' number.
        Do Until CBool(Js("return !!(" & script & ");"))
            If Date.Now > deadline Then Assert.Fail("timed out waiting for " & script)
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>Clicks what the selector finds and waits for the partial postback it starts.</summary>
    Private Sub Click(ByVal selector As String)
        ' Reads the counter before clicking, so the wait below needs a new endRequest and not an
        ' earlier one.
        Dim before = CLng(Js("return posts;"))
        Dim element = _driver.FindElement(By.CssSelector(selector))
        ' Centres the element first so the native click lands on it and not on whatever covers it.
        Js("arguments[0].scrollIntoView({block: 'center'});", element)
        element.Click()
        ' Waits for the count to rise and for no async postback to still be running; a click that
        ' starts no postback makes this time out.
        Until("posts > " & before & " && !Sys.WebForms.PageRequestManager.getInstance().get_isInAsyncPostBack()")
    End Sub

    Private Sub Add(ByVal pdCode As String)
        ' Catalogue buttons carry a data-pdcode attribute, so one selector finds the item to add.
        Click("#grdItemSelection input[data-pdcode='" & pdCode & "']")
    End Sub

    Private Function OrderCodes() As String
        ' Gives the order grid's codes in page order, comma-joined, for example "L001,L001" after
        ' a second add.
        Return CStr(Js("return $('#grdItem input[id*=txtPdCode]').map(function () { return this.value; }).get().join(',');"))
    End Function

    Private Function DialogButton(ByVal dialog As String, ByVal label As String) As String
        ' A jQuery UI dialog is found through aria-describedby, which holds the id of its content;
        ' "Yes" picks the first button and any other label picks the second.
        Return ".ui-dialog[aria-describedby=" & dialog & "] .ui-dialog-buttonpane button:nth-child(" & If(label = "Yes", 1, 2) & ")"
    End Function

    <Test>
    Public Sub ResultPromptNoClosesItAndYesPostsTheAddThroughTheCommandButton()
        TestDb.AddRequest(TestDb.AddConsultation(), "L001", 120, billed:=True)
        Open()
        Add("L001")
        Assert.That(Js("return $('#dialogconfirm').dialog('isOpen') && $('#DivCon').text();"), Does.Contain("result not entered yet"))
        ' No is clicked directly, not through Click, because the test expects it only to close the
        ' dialog, with no postback to wait for.
        _driver.FindElement(By.CssSelector(DialogButton("dialogconfirm", "No"))).Click()
        Assert.That(Js("return $('#dialogconfirm').dialog('isOpen');"), [Is].False)
        Assert.That(OrderCodes(), [Is].EqualTo("L001"))

        Add("L001")
        Click(DialogButton("dialogconfirm", "Yes"))
        Assert.That(OrderCodes(), [Is].EqualTo("L001,L001"))
        ' The copy added through Yes is the last row and has the status New.
        Assert.That(Js("return $('#grdItem input[id*=hdnStatus]').last().val();"), [Is].EqualTo("New"))
        Assert.That(Js("return errors.join();"), [Is].Empty)
    End Sub

    <Test>
    Public Sub IcdAlertsNoCloseAndYesAddsTheItemOrTheTemplate_AndEachAddAsksAgain()
        ' Turns ICD mapping on and gives I001 a 7-day repeat interval, with a bill from 3 days
        ' ago, so adding I001 raises the ICD alert and then the repeat dialog.
        TestDb.Execute("UPDATE doctor_settings SET show_proc_via_icd = true")
        TestDb.Execute("UPDATE procedure_master SET repeat_duration = 7 WHERE pd_code = 'I001'")
        TestDb.AddBill("I001", Nothing, 3)
        TestDb.AddConsultation()
        Open()
        Add("TP01")
        Assert.That(Js("return $('#pTemplateUnmappedICDProMsg').is(':visible');"), [Is].True)
        ' One Yes for the whole template adds all three of its items.
        Click("#btnTemplateICDAlertYes")
        Assert.That(OrderCodes(), [Is].EqualTo("L001,L002,R001"))

        Add("I001")
        Assert.That(Js("return $('#pICDMapAlertMessage').is(':visible');"), [Is].True)
        ' No only hides the alert, so it is clicked directly with no postback wait.
        _driver.FindElement(By.Id("btnICDMapAlertNo")).Click()
        Assert.That(Js("return $('#divICDMapAlert').is(':visible');"), [Is].False)
        ' Yes to the ICD alert, then No to the repeat interval: nothing is added, and the next add asks again
        Add("I001")
        Click("#btnICDMapAlertYes")
        Assert.That(Js("return $('#dialogDurationconfirm').dialog('isOpen');"), [Is].True)
        _driver.FindElement(By.CssSelector(DialogButton("dialogDurationconfirm", "No"))).Click()
        Assert.That(OrderCodes(), [Is].EqualTo("L001,L002,R001"))
        Add("T001")
        Assert.That(Js("return $('#pICDMapAlertMessage').is(':visible');"), [Is].True)
        Click("#btnICDMapAlertYes")
        Assert.That(OrderCodes(), [Is].EqualTo("L001,L002,R001,T001"))
        Assert.That(Js("return errors.join();"), [Is].Empty)
    End Sub

    <Test>
    Public Sub ChecklistBoxesFillTheRowsHiddenFieldsAndAreSaved()
        Open()
        Add("R002")
        ' The checklist is shown by script after the add postback, so this waits until it is
        ' visible.
        Until("$('div[id*=divRadChecklist]:visible').length")
        ' IV contrast gets Yes and then No, so the later box replaces the first: its hidden field
        ' holds N and the Yes box ends unchecked.
        For Each box In {"chkPlainYes", "chkIVContrastYes", "chkIVContrastNo", "chkRectalContrastNo", "chkOralContrastYes"}
            _driver.FindElement(By.CssSelector("div[id*=divRadChecklist] input[id*=" & box & "]")).Click()
        Next
        ' The four hidden fields come in DOM order (plain, IV, rectal, oral), which gives Y,N,N,Y.
        Assert.That(Js("return $('div[id*=divRadChecklist] input[id*=hdn]').map(function () { return this.value; }).get().join();"), [Is].EqualTo("Y,N,N,Y"))
        Assert.That(Js("return $('input[id*=chkIVContrastYes]').prop('checked');"), [Is].False)
        ' OK only hides the checklist and starts no postback.
        _driver.FindElement(By.CssSelector("div[id*=divRadChecklist] .btnCheckListOK")).Click()
        Assert.That(Js("return $('div[id*=divRadChecklist]:visible').length;"), [Is].EqualTo(0))

        Click("#btSave")
        Assert.That(Js("return $('#divMessage').text();"), Does.Contain("Saved Successfully"))
        Dim saved = TestDb.Table("SELECT plain, iv_contrast, rectal_contrast, oral_contrast FROM ip_rad_checklist").Rows(0)
        ' The saved row has the same four answers the boxes put in the hidden fields.
        Assert.That(saved.ItemArray, [Is].EqualTo({"Y", "N", "N", "Y"}))
        Assert.That(Js("return errors.join();"), [Is].Empty)
    End Sub
End Class
