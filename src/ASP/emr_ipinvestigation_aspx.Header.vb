Option Strict Off
Option Explicit On

Namespace ASP
<Global.System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()>
Partial Public Class emr_ipinvestigation_aspx

    Inherits Global.EMR_IPInvestigation

    ''' <summary>
    ''' Shared by every instance of this page class, so the one-time setup in the constructor runs
    ''' only for the first instance built in the application domain; later instances find it True
    ''' and skip the block.
    ''' </summary>
    Private Shared __initialized As Boolean

    ''' <summary>
    ''' Holds the page's string resource, read once by the first constructor call; the
    ''' resource-based literal in the __control26 template takes its text from it, so the
    ''' constructor must fill it before that template runs.
    ''' </summary>
    Private Shared __stringResource As Object

    ''' <summary>
    ''' Holds the wrapped list of the two files this page depends on (the markup and its code file),
    ''' built once and shared by all instances.
    ''' </summary>
    Private Shared __fileDependencies As Object

    ''' <summary>
    ''' Sets the page's virtual path, runs the shared one-time setup when it has not run yet, and
    ''' then sets the script timeout on every construction.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Sub New()
        MyBase.New()
        ' The path is set before the shared block, so the resource read and the dependency list
        ' below belong to this markup file.
        Me.AppRelativeVirtualPath = "~/EMR/IPInvestigation.aspx"
        ' The check and the flag assignment have no lock around them, so two first requests
        ' running at once can both run the block; each run writes the same kinds of values into
        ' the shared fields.
        If Not emr_ipinvestigation_aspx.__initialized Then
            emr_ipinvestigation_aspx.__stringResource = Me.ReadStringResource()
            ' VB array bounds are upper bounds, so dependencies(1) makes a two-element array
            ' holding indexes 0 and 1, one for the .aspx and one for its .aspx.vb.
            Dim dependencies(1) As String
            dependencies(0) = "~/EMR/IPInvestigation.aspx"
            dependencies(1) = "~/EMR/IPInvestigation.aspx.vb"
            emr_ipinvestigation_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            ' Set only after both shared fields are filled, so an exception in either call leaves
            ' it False and the next constructor call tries the setup again.
            emr_ipinvestigation_aspx.__initialized = True
        End If
        ' Server.ScriptTimeout is measured in seconds, so 30000000 lets a request run for about
        ' 347 days before ASP.NET stops it; unlike the block above, this runs for every page
        ' instance.
        Me.Server.ScriptTimeout = 30000000
    End Sub

    ''' <summary>
    ''' Returning False turns off automatic event wiring, so methods such as Page_Load run only if
    ''' they are hooked explicitly; renaming or adding such a method does not attach it.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Creates the page's ScriptManager and stores it in the page field before setting its ID, so
    ''' page code can reach the same instance through ScriptManager1.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControlScriptManager1() As Global.System.Web.UI.ScriptManager
        Dim __ctrl As New Global.System.Web.UI.ScriptManager()
        Me.ScriptManager1 = __ctrl
        __ctrl.ID = "ScriptManager1"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Fills the UpdateProgress template container with one static block reading "Working...Please
    ''' Wait..." in a divLoadStatus div placed 40px from the top; it adds no server controls, so
    ''' server code has nothing inside it to change.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Sub __BuildControl__control2(ByVal __ctrl As Global.System.Web.UI.Control)
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "            <div class=""divLoadStatus"" style=""top: 40px"">" & vbCrLf & "                Working...Please Wait..." & vbCrLf & "            </div>" & vbCrLf & "        "))
    End Sub

    ''' <summary>
    ''' Builds the UpdateProgress and gives it a compiled template whose builder delegate calls
    ''' __BuildControl__control2, so the "Working" markup is created only when the control
    ''' instantiates its template.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControlupdateProgress1() As Global.System.Web.UI.UpdateProgress
        Dim __ctrl As New Global.System.Web.UI.UpdateProgress()
        Me.updateProgress1 = __ctrl
        __ctrl.ProgressTemplate = New Global.System.Web.UI.CompiledTemplateBuilder(New Global.System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control2))
        __ctrl.ID = "updateProgress1"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Creates a server-side label element whose only child is a whitespace literal, so any visible
    ''' title comes from code that sets its content at run time.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControllblTitle() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As New Global.System.Web.UI.HtmlControls.HtmlGenericControl("label")
        Me.lblTitle = __ctrl
        __ctrl.ID = "lblTitle"
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "            "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden input that posts its Value back with the form; server code can write to it or read
    ''' it, and client script can fill it between requests.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControlhdnCurrentDate() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnCurrentDate = __ctrl
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnCurrentDate"
        Return __ctrl
    End Function

    ''' <summary>
    ''' First radio option, "All" with value "0", marked Selected so the list starts on it before
    ''' any postback changes the selection.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control8() As Global.System.Web.UI.WebControls.ListItem
        Dim __ctrl As New Global.System.Web.UI.WebControls.ListItem()
        __ctrl.Value = "0"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "vertical-align: middle;display: inline-flex;")
        __ctrl.Selected = True
        __ctrl.Text = "All"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Option "Laboratory" with value "1"; the inline-flex style goes onto the rendered option so
    ''' its button and text line up vertically.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control9() As Global.System.Web.UI.WebControls.ListItem
        Dim __ctrl As New Global.System.Web.UI.WebControls.ListItem()
        __ctrl.Value = "1"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "vertical-align: middle;display: inline-flex;")
        __ctrl.Text = "Laboratory"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Option "Radiology" with value "2", third in the list.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control10() As Global.System.Web.UI.WebControls.ListItem
        Dim __ctrl As New Global.System.Web.UI.WebControls.ListItem()
        __ctrl.Value = "2"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "vertical-align: middle;display: inline-flex;")
        __ctrl.Text = "Radiology"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Option "Treatment" uses value "4" even though it is the fourth item, so list position and
    ''' value differ: index 3 gives SelectedValue "4", not "3".
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control11() As Global.System.Web.UI.WebControls.ListItem
        Dim __ctrl As New Global.System.Web.UI.WebControls.ListItem()
        __ctrl.Value = "4"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "vertical-align: middle;display: inline-flex;")
        __ctrl.Text = "Treatment"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Option "Investigative" uses value "3" and sits fifth in the list, so SelectedIndex 4 maps to
    ''' SelectedValue "3".
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control12() As Global.System.Web.UI.WebControls.ListItem
        Dim __ctrl As New Global.System.Web.UI.WebControls.ListItem()
        __ctrl.Value = "3"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "vertical-align: middle;display: inline-flex;")
        __ctrl.Text = "Investigative"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Option "Template" with value "7"; here the style is set before the value, and the order
    ''' makes no difference to the result.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control13() As Global.System.Web.UI.WebControls.ListItem
        Dim __ctrl As New Global.System.Web.UI.WebControls.ListItem()
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "vertical-align: middle;display: inline-flex;")
        __ctrl.Value = "7"
        __ctrl.Text = "Template"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Adds the six options in a fixed order, and that order sets each SelectedIndex: All 0,
    ''' Laboratory 1, Radiology 2, Treatment 3, Investigative 4, Template 5. Code that reads
    ''' SelectedValue gets 0, 1, 2, 4, 3 and 7 for those indexes.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Sub __BuildControl__control7(ByVal __ctrl As Global.System.Web.UI.WebControls.ListItemCollection)
        Dim __ctrl1 As Global.System.Web.UI.WebControls.ListItem = Me.__BuildControl__control8()
        __ctrl.Add(__ctrl1)
        Dim __ctrl2 As Global.System.Web.UI.WebControls.ListItem = Me.__BuildControl__control9()
        __ctrl.Add(__ctrl2)
        Dim __ctrl3 As Global.System.Web.UI.WebControls.ListItem = Me.__BuildControl__control10()
        __ctrl.Add(__ctrl3)
        Dim __ctrl4 As Global.System.Web.UI.WebControls.ListItem = Me.__BuildControl__control11()
        __ctrl.Add(__ctrl4)
        Dim __ctrl5 As Global.System.Web.UI.WebControls.ListItem = Me.__BuildControl__control12()
        __ctrl.Add(__ctrl5)
        Dim __ctrl6 As Global.System.Web.UI.WebControls.ListItem = Me.__BuildControl__control13()
        __ctrl.Add(__ctrl6)
    End Sub

    ''' <summary>
    ''' Builds the type selector as a horizontal radio list that posts back on change and runs
    ''' Loadtype on the server, so each change of type is a server round trip.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControlrbtnlType() As Global.System.Web.UI.WebControls.RadioButtonList
        Dim __ctrl As New Global.System.Web.UI.WebControls.RadioButtonList()
        Me.rbtnlType = __ctrl
        ' The stylesheet skin is applied before the explicit properties below, so those property
        ' values override anything the skin sets.
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "rbtnlType"
        __ctrl.RepeatDirection = Global.System.Web.UI.WebControls.RepeatDirection.Horizontal
        __ctrl.AutoPostBack = True
        Me.__BuildControl__control7(__ctrl.Items)
        ' The handler is attached after the items are added, so adding the items, including the
        ' preselected "All", does not raise SelectedIndexChanged.
        AddHandler __ctrl.SelectedIndexChanged, AddressOf Me.Loadtype
        Return __ctrl
    End Function

    ''' <summary>
    ''' First cell of the header row, 55% wide, holding the type radio list between whitespace
    ''' literals.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control6() As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim __ctrl As New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width:55%;")
        Dim __ctrl1 As Global.System.Web.UI.WebControls.RadioButtonList
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                    "))
        __ctrl1 = Me.__BuildControlrbtnlType()
        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Creates an HTML button element with the caption "Investigation Template", floated right and
    ''' styled with the NewButton class; no server click handler is attached here.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControlInvgstTemplate() As Global.System.Web.UI.HtmlControls.HtmlButton
        Dim __ctrl As New Global.System.Web.UI.HtmlControls.HtmlButton()
        Me.InvgstTemplate = __ctrl
        __ctrl.ID = "InvgstTemplate"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "float: right; margin-left: 10px;" & vbCrLf & "                                                        margin-top: 1px;")
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "NewButton")
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                        Investigation Template"))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Holds the Investigation Template button in a cell styled display:none, so the button stays
    ''' hidden until client script or server code changes the cell's style.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control14() As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim __ctrl As New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "background-color: white;display:none;")
        Dim __ctrl1 As Global.System.Web.UI.HtmlControls.HtmlButton
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                    "))
        __ctrl1 = Me.__BuildControlInvgstTemplate()
        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' A 5% cell holding only the static word "Search" as a caption for the text box in the next
    ''' cell.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control15() As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim __ctrl As New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width:5%;text-align: right")
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                    Search" & vbCrLf & "                                                "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' The search text box; the same hint text is used as its placeholder and its tooltip, so both
    ''' must be edited together to stay the same.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControltxtSearch() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl As New Global.System.Web.UI.HtmlControls.HtmlInputText()
        Me.txtSearch = __ctrl
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ' Name and ID are both set to txtSearch; the value is posted under the rendered name,
        ' which can differ from this one when the page sits inside a naming container.
        __ctrl.Name = "txtSearch"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("placeholder", "CPT code / Procedure Name / Alias Name / Investigation Templates ...")
        __ctrl.ID = "txtSearch"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 100%;")
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("title", "CPT code / Procedure Name / Alias Name / Investigation Templates ...")
        Return __ctrl
    End Function

    ''' <summary>
    ''' A 35% cell holding the search text box.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control16() As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim __ctrl As New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width:35%;")
        Dim __ctrl1 As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                    "))
        __ctrl1 = Me.__BuildControltxtSearch()
        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' A plain HTML button with type "button", so clicking it does not submit the form by itself;
    ''' any search on click has to come from client script.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControlbtnSearch() As Global.System.Web.UI.HtmlControls.HtmlInputButton
        Dim __ctrl As New Global.System.Web.UI.HtmlControls.HtmlInputButton()
        Me.btnSearch = __ctrl
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
        __ctrl.ID = "btnSearch"
        __ctrl.Value = "Search"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("title", "Search")
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "margin-top: 0px;height: 20px; line-height: 1px;")
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "NewButton")
        ' HtmlInputButton has no SubmitBehavior property, so this value is written out as an
        ' ordinary submitbehavior attribute on the input element.
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("submitbehavior", "False")
        Return __ctrl
    End Function

    ''' <summary>
    ''' A 5% cell holding the Search button.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control17() As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim __ctrl As New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width:5%;")
        Dim __ctrl1 As Global.System.Web.UI.HtmlControls.HtmlInputButton
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                    "))
        __ctrl1 = Me.__BuildControlbtnSearch()
        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' A server CheckBox with AutoPostBack set, so each time it is toggled the form posts back and
    ''' the server sees the new Checked state.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControlchkDispAll() As Global.System.Web.UI.WebControls.CheckBox
        Dim __ctrl As New Global.System.Web.UI.WebControls.CheckBox()
        Me.chkDispAll = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "chkDispAll"
        __ctrl.AutoPostBack = True
        Return __ctrl
    End Function

    ''' <summary>
    ''' Label whose for attribute is the literal text "chkDispAll", so clicking "Show All" toggles
    ''' the checkbox only while the checkbox's rendered id is exactly that; keep the two in step
    ''' when either is renamed.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControllblForchkDispAll() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As New Global.System.Web.UI.HtmlControls.HtmlGenericControl("label")
        Me.lblForchkDispAll = __ctrl
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("for", "chkDispAll")
        __ctrl.ID = "lblForchkDispAll"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "cursor:pointer;")
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                        Show All"))
        Return __ctrl
    End Function

    ''' <summary>
    ''' A 10% cell whose SelectAll div is plain markup split across the first and last literals, so
    ''' the checkbox and its label must be added between them, in this order, to end up inside the
    ''' div.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control18() As Global.System.Web.UI.HtmlControls.HtmlTableCell
        Dim __ctrl As New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width:10%;")
        Dim __ctrl1 As Global.System.Web.UI.WebControls.CheckBox
        Dim __ctrl2 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                 <div class=""SelectAll"">" & vbCrLf & "                                                    "))
        __ctrl1 = Me.__BuildControlchkDispAll()
        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                    "))
        __ctrl2 = Me.__BuildControllblForchkDispAll()
        __parser.AddParsedSubObject(__ctrl2)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                        </div>" & vbCrLf & "                                                "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Adds the six header cells left to right: type list, hidden template button, "Search"
    ''' caption, text box, Search button, then Show All; changing the call order changes the column
    ''' order.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Sub __BuildControl__control5(ByVal __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCellCollection)
        Dim __ctrl1 As Global.System.Web.UI.HtmlControls.HtmlTableCell = Me.__BuildControl__control6()
        __ctrl.Add(__ctrl1)
        Dim __ctrl2 As Global.System.Web.UI.HtmlControls.HtmlTableCell = Me.__BuildControl__control14()
        __ctrl.Add(__ctrl2)
        Dim __ctrl3 As Global.System.Web.UI.HtmlControls.HtmlTableCell = Me.__BuildControl__control15()
        __ctrl.Add(__ctrl3)
        Dim __ctrl4 As Global.System.Web.UI.HtmlControls.HtmlTableCell = Me.__BuildControl__control16()
        __ctrl.Add(__ctrl4)
        Dim __ctrl5 As Global.System.Web.UI.HtmlControls.HtmlTableCell = Me.__BuildControl__control17()
        __ctrl.Add(__ctrl5)
        Dim __ctrl6 As Global.System.Web.UI.HtmlControls.HtmlTableCell = Me.__BuildControl__control18()
        __ctrl.Add(__ctrl6)
    End Sub

    ''' <summary>
    ''' The server-side header row; setting TemplateControl to the page ties relative paths and
    ''' template lookups to this page, and its cells come from __BuildControl__control5.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControltrradiotype() As Global.System.Web.UI.HtmlControls.HtmlTableRow
        Dim __ctrl As New Global.System.Web.UI.HtmlControls.HtmlTableRow()
        Me.trradiotype = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ID = "trradiotype"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "color: rgb(252, 245, 245); background-color: rgb(128, 125, 121); font-size: 12px;")
        Me.__BuildControl__control5(__ctrl.Cells)
        Return __ctrl
    End Function

    ''' <summary>
    ''' Close image button; its relative ImageUrl is resolved against this page's folder, so from
    ''' ~/EMR/IPInvestigation.aspx the path "../Img/whiteclose.png" points to ~/Img/whiteclose.png.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControlbtnclosedosage() As Global.System.Web.UI.WebControls.ImageButton
        Dim __ctrl As New Global.System.Web.UI.WebControls.ImageButton()
        Me.btnclosedosage = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ImageUrl = "../Img/whiteclose.png"
        __ctrl.ID = "btnclosedosage"
        __ctrl.ToolTip = "Close"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("Style", "margin-top: 2px; position: absolute; width: 19px; height: 20px;" & vbCrLf & "                                                right: 1px;")
        Return __ctrl
    End Function

    ''' <summary>
    ''' An HTML checkbox with no AutoPostBack, so its Checked state reaches the server only when
    ''' some other action submits the form.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControlchkShowAll() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim __ctrl As New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        Me.chkShowAll = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        __ctrl.ID = "chkShowAll"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "margin-bottom: 8px;" & vbCrLf & "                                                margin-left: 65px;")
        Return __ctrl
    End Function

    ''' <summary>
    ''' Container that starts with display:none and holds only whitespace here, so it shows nothing
    ''' until script or server code fills it and clears that style.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControldivTemplateItems() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")
        Me.divTemplateItems = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ID = "divTemplateItems"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "display: none;")
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "LGShadow LGBorder")
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                    "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden input whose Value travels both ways on each postback, so client script and server
    ''' code can pass a flag through it between requests.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControlhdnChanged() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnChanged = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnChanged"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden input carrying a value between client and server on postback; it starts empty unless
    ''' server code sets it.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControlhdnInSchemeCheck() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnInSchemeCheck = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnInSchemeCheck"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden input whose value posts back with the form; it has no initial value here.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControlhdnICDProMapBool() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnICDProMapBool = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnICDProMapBool"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden input that starts empty and posts back with the form.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControlhdnSetICDMapping() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnSetICDMapping = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnSetICDMapping"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden input that starts empty and posts back with the form.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControlhdnShowDesc() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnShowDesc = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnShowDesc"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Paragraph with only a whitespace literal, so its message text has to be set at run time
    ''' before anything shows.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControlpICDMapAlertMessage() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As New Global.System.Web.UI.HtmlControls.HtmlGenericControl("p")
        Me.pICDMapAlertMessage = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ID = "pICDMapAlertMessage"
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                    "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Button with type "button", no caption and display:none, so as built here it neither submits
    ''' the form nor appears on the page.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControlbtnAddUnmappedICDProc() As Global.System.Web.UI.HtmlControls.HtmlInputButton
        Dim __ctrl As New Global.System.Web.UI.HtmlControls.HtmlInputButton()
        Me.btnAddUnmappedICDProc = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
        __ctrl.ID = "btnAddUnmappedICDProc"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "display: none")
        Return __ctrl
    End Function

    ''' <summary>
    ''' Paragraph holding only whitespace; message text is set at run time.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControlpTemplateUnmappedICDProMsg() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As New Global.System.Web.UI.HtmlControls.HtmlGenericControl("p")
        Me.pTemplateUnmappedICDProMsg = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ID = "pTemplateUnmappedICDProMsg"
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                    "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden, caption-less button of type "button"; as built it does not submit and is not
    ''' visible.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControlbtnAddTempMappedIcdPro() As Global.System.Web.UI.HtmlControls.HtmlInputButton
        Dim __ctrl As New Global.System.Web.UI.HtmlControls.HtmlInputButton()
        Me.btnAddTempMappedIcdPro = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
        __ctrl.ID = "btnAddTempMappedIcdPro"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "display: none")
        Return __ctrl
    End Function

    ''' <summary>
    ''' A server CheckBox that posts back on change but is hidden with display:none, so a user can
    ''' change it only after client script shows it.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControlchkSchemeOnly() As Global.System.Web.UI.WebControls.CheckBox
        Dim __ctrl As New Global.System.Web.UI.WebControls.CheckBox()
        Me.chkSchemeOnly = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "chkSchemeOnly"
        __ctrl.AutoPostBack = True
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("Style", "display: none")
        Return __ctrl
    End Function

    ''' <summary>
    ''' Sets the class on whatever style object the caller passes in; this method itself does not
    ''' decide which rows of the table use TableHead.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Sub __BuildControl__control20(ByVal __ctrl As Global.System.Web.UI.WebControls.TableItemStyle)
        __ctrl.CssClass = "TableHead"
    End Sub

    ''' <summary>
    ''' Gives the passed style the two classes TableData and FS11, separated by a space.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Sub __BuildControl__control21(ByVal __ctrl As Global.System.Web.UI.WebControls.TableItemStyle)
        __ctrl.CssClass = "TableData FS11"
    End Sub

    ''' <summary>
    ''' Gives the passed style the pgr class.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Sub __BuildControl__control22(ByVal __ctrl As Global.System.Web.UI.WebControls.TableItemStyle)
        __ctrl.CssClass = "pgr"
    End Sub

    ''' <summary>
    ''' Places the pager below the data rows only, not above them.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Sub __BuildControl__control23(ByVal __ctrl As Global.System.Web.UI.WebControls.PagerSettings)
        __ctrl.Position = Global.System.Web.UI.WebControls.PagerPosition.Bottom
    End Sub

    ''' <summary>
    ''' Fills the template container with one literal whose text is cut from the shared string
    ''' resource, so it depends on the constructor having loaded __stringResource before the
    ''' template is built.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Sub __BuildControl__control26(ByVal __ctrl As Global.System.Web.UI.Control)
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 849, True))
    End Sub

    ''' <summary>
    ''' Builds a literal that mixes three fixed strings with two data-bound slots, rendered as
    ''' static0, data0, static1, data1, static2; for data "a.png" and "Lab", the output is &lt;img
    ''' src='a.png' title="Lab" style="float: left" /&gt;.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Function __BuildControl__control28() As Global.System.Web.UI.DataBoundLiteralControl
        ' The constructor arguments are the counts: 3 static strings and 2 data-bound strings, and
        ' these must match the SetStaticString indexes 0 to 2 and the two values the binding
        ' handler sets.
        Dim __ctrl As New Global.System.Web.UI.DataBoundLiteralControl(3, 2)
        __ctrl.TemplateControl = Me
        ' The src value sits inside single quotes and the title value inside double quotes, so the
        ' bound text has to be encoded for the quote character that surrounds it.
        __ctrl.SetStaticString(0, vbCrLf & "                                                                <img src='")
        __ctrl.SetStaticString(1, "'" & vbCrLf & "                                                                    title=""")
        __ctrl.SetStaticString(2, """" & vbCrLf & "                                                                    style=""float: left"" />" & vbCrLf & "                                                                ")
        ' The two data slots are filled only when DataBinding fires, so until the container is
        ' data-bound the img renders with empty src and title.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control28
        Return __ctrl
    End Function
End Class
End Namespace
