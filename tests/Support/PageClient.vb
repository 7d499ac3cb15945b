''' <summary>
''' Drives the page over HTTP as a browser does: signs in through the sign-in stand-in, keeps the
''' session cookie, and posts the page's form back with the fields it rendered, as __doPostBack or
''' a button click sends them.
''' </summary>
Public Class PageClient
    Public Shared ReadOnly SiteUrl As String = System.Configuration.ConfigurationManager.AppSettings("SiteUrl")
    Public Const PageQuery As String = "IpNo=IP1&Pt_no=P1&DoCode=D1&Admitdate=01/12/2026"

    Private ReadOnly _http As HttpClient
    Private _url As String
    Public Property Html As String
    Public ReadOnly Property Fields As New Dictionary(Of String, String)

    Public Sub New(Optional ByVal userCode As String = "U1", Optional ByVal hoCode As String = "H1")
        _http = New HttpClient(New HttpClientHandler With {.CookieContainer = New System.Net.CookieContainer(), .AllowAutoRedirect = False})
        If userCode IsNot Nothing Then
            Send(SiteUrl & "/SignIn.aspx", New Dictionary(Of String, String) From {{"UserCode", userCode}, {"HoCode", hoCode}, {"ReturnUrl", "/"}})
        End If
    End Sub

    ''' <summary>Opens the page; the response (or the redirect it answers with) is kept.</summary>
    Public Function Open(Optional ByVal query As String = PageQuery) As HttpResponseMessage
        _url = SiteUrl & "/EMR/IPInvestigation.aspx?" & query
        Return Read(_http.GetAsync(_url).Result)
    End Function

    ''' <summary>What __doPostBack(target, argument) sends.</summary>
    Public Sub PostBack(ByVal target As String, Optional ByVal argument As String = "")
        Fields("__EVENTTARGET") = target
        Fields("__EVENTARGUMENT") = argument
        Read(Send(_url, Fields))
    End Sub

    ''' <summary>A click on an image button (input type=image).</summary>
    Public Sub ClickImage(ByVal name As String)
        Dim form As New Dictionary(Of String, String)(Fields)
        form("__EVENTTARGET") = ""
        form(name & ".x") = "5"
        form(name & ".y") = "5"
        Read(Send(_url, form))
    End Sub

    ''' <summary>A click on the Add button of the catalogue row of procedure pdCode.</summary>
    Public Sub Add(ByVal pdCode As String)
        ClickImage(RowField("grdItemSelection", pdCode, "btnAdd"))
    End Sub

    ''' <summary>The form field name of the control with this ID in the row showing procedure pdCode.</summary>
    Public Function RowField(ByVal grid As String, ByVal pdCode As String, ByVal id As String) As String
        Dim codeField As String = If(grid = "grdItem", "txtPdCode", "hidPdCode")
        Dim row = Fields.First(Function(f) f.Key.StartsWith(grid & "$") AndAlso f.Key.EndsWith("$" & codeField) AndAlso f.Value = pdCode).Key
        Return row.Substring(0, row.Length - codeField.Length) & id
    End Function

    ''' <summary>The procedure codes of the rows of a grid, in order (removed rows are not rendered).</summary>
    Public Function Codes(ByVal grid As String) As List(Of String)
        Dim codeField As String = If(grid = "grdItem", "txtPdCode", "hidPdCode")
        Return Fields.Where(Function(f) f.Key.StartsWith(grid & "$") AndAlso f.Key.EndsWith("$" & codeField)).Select(Function(f) f.Value).ToList()
    End Function

    ''' <summary>The HTML of the grid row of procedure pdCode.</summary>
    Public Function RowHtml(ByVal grid As String, ByVal pdCode As String) As String
        Dim at As Integer = Html.IndexOf("name=""" & RowField(grid, pdCode, ""))
        Dim start As Integer = Html.LastIndexOf("<tr", at)
        Return Html.Substring(start, Html.IndexOf("</tr>", at) - start)
    End Function

    ''' <summary>A field's value in the row of procedure pdCode.</summary>
    Public Function RowValue(ByVal grid As String, ByVal pdCode As String, ByVal id As String) As String
        Return Fields(RowField(grid, pdCode, id))
    End Function

    ''' <summary>The text of the element with this id.</summary>
    Public Function Text(ByVal id As String) As String
        Dim m As Match = Regex.Match(Html, "id=""" & id & """[^>]*>(.*?)<", RegexOptions.Singleline)
        Return If(m.Success, System.Net.WebUtility.HtmlDecode(m.Groups(1).Value).Trim(), Nothing)
    End Function

    Private Function Send(ByVal url As String, ByVal form As Dictionary(Of String, String)) As HttpResponseMessage
        Dim body As String = String.Join("&", form.Select(Function(f) System.Net.WebUtility.UrlEncode(f.Key) & "=" & System.Net.WebUtility.UrlEncode(f.Value)))
        Return _http.PostAsync(url, New StringContent(body, System.Text.Encoding.UTF8, "application/x-www-form-urlencoded")).Result
    End Function

    Private Function Read(ByVal response As HttpResponseMessage) As HttpResponseMessage
        Html = response.Content.ReadAsStringAsync().Result
        Fields.Clear()
        For Each m As Match In Regex.Matches(Html, "<input\b[^>]*>", RegexOptions.IgnoreCase)
            Dim name As String = Attr(m.Value, "name")
            Dim type As String = If(Attr(m.Value, "type"), "text").ToLowerInvariant()
            If name Is Nothing OrElse m.Value.Contains("disabled=") OrElse {"submit", "button", "image"}.Contains(type) Then Continue For
            If (type = "checkbox" OrElse type = "radio") AndAlso Not m.Value.Contains("checked=") Then Continue For
            Fields(name) = If(Attr(m.Value, "value"), If(type = "checkbox", "on", ""))
        Next
        For Each m As Match In Regex.Matches(Html, "<textarea\b([^>]*)>(.*?)</textarea>", RegexOptions.Singleline)
            If Not m.Groups(1).Value.Contains("disabled=") Then Fields(Attr(m.Value, "name")) = System.Net.WebUtility.HtmlDecode(m.Groups(2).Value.TrimStart(ControlChars.Cr, ControlChars.Lf))
        Next
        For Each m As Match In Regex.Matches(Html, "<select\b([^>]*)>(.*?)</select>", RegexOptions.Singleline)
            Dim selected As Match = Regex.Match(m.Groups(2).Value, "<option selected=""selected"" value=""([^""]*)""")
            If Not selected.Success Then selected = Regex.Match(m.Groups(2).Value, "<option[^>]*value=""([^""]*)""")
            If Not m.Groups(1).Value.Contains("disabled=") Then Fields(Attr(m.Value, "name")) = selected.Groups(1).Value
        Next
        Return response
    End Function

    Private Shared Function Attr(ByVal tag As String, ByVal name As String) As String
        Dim m As Match = Regex.Match(tag, "\s" & name & "=""([^""]*)""", RegexOptions.IgnoreCase)
        Return If(m.Success, System.Net.WebUtility.HtmlDecode(m.Groups(1).Value), Nothing)
    End Function
End Class
