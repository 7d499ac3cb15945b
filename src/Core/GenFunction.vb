Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>
    ''' Helpers shared by the screens: client script registration, the application log file,
    ''' exact date parsing and the signed-in check.
    ''' </summary>
    Public Class GenFunction

        Private Shared ReadOnly _logLock As New Object

        ''' <summary>
        ''' Registers a client script block on the page, as the page's own RunScript does. Every
        ''' call gets its own key, so several scripts of one request all reach the client. With
        ''' addScriptTag the script waits for the document to be ready.
        ''' </summary>
        Public Sub RunScript(ByVal page As Page, ByVal script As String, Optional ByVal addScriptTag As Boolean = True)
            If addScriptTag Then
                script = "$(document).ready(function() {   " & script & "});"
            End If
            System.Web.UI.ScriptManager.RegisterClientScriptBlock(page, page.GetType(), "GenFunction" & Guid.NewGuid().ToString("N"), script, True)
        End Sub

        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception)
            AddToLogFile(message, ex, "", "")
        End Sub

        ''' <summary>
        ''' Appends one entry (time, message, the two extra texts when given, and the exception)
        ''' to the file named by the appSettings key LogFile. Logging never throws: it is called
        ''' from Catch blocks.
        ''' </summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal s1 As String, ByVal s2 As String)
            Try
                Dim path As String = LogFilePath()
                If String.IsNullOrEmpty(path) Then Return

                Dim line As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & " " & message
                If Not String.IsNullOrEmpty(s1) Then line &= " " & s1
                If Not String.IsNullOrEmpty(s2) Then line &= " " & s2
                If ex IsNot Nothing Then line &= Environment.NewLine & ex.ToString()

                SyncLock _logLock
                    Dim folder As String = System.IO.Path.GetDirectoryName(path)
                    If Not String.IsNullOrEmpty(folder) Then System.IO.Directory.CreateDirectory(folder)
                    System.IO.File.AppendAllText(path, line & Environment.NewLine)
                End SyncLock
            Catch
                ' A log that cannot be written is left alone.
            End Try
        End Sub

        ' The setting is an app-relative path (~/App_Data/app.log); outside a web host it is taken
        ' relative to the application's base folder.
        Private Shared Function LogFilePath() As String
            Dim setting As String = ConfigurationManager.AppSettings("LogFile")
            If String.IsNullOrEmpty(setting) Then Return Nothing
            Dim mapped As String = Nothing
            If System.Web.Hosting.HostingEnvironment.IsHosted Then
                mapped = System.Web.Hosting.HostingEnvironment.MapPath(setting)
            End If
            If String.IsNullOrEmpty(mapped) Then
                mapped = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, setting.TrimStart("~"c, "/"c, "\"c))
            End If
            Return mapped
        End Function

        ''' <summary>
        ''' Exact parse of value (a string, a DataRow value or Nothing) in the invariant culture.
        ''' False when it does not parse; result is then left as it was. A Date value is taken as is.
        ''' </summary>
        Public Function ConvertToDate(ByVal value As Object, ByRef result As Date, ByVal format As String) As Boolean
            If value Is Nothing OrElse IsDBNull(value) Then Return False
            If TypeOf value Is Date Then
                result = CDate(value)
                Return True
            End If
            Dim parsed As Date
            If Date.TryParseExact(Convert.ToString(value, CultureInfo.InvariantCulture).Trim(), format, CultureInfo.InvariantCulture, DateTimeStyles.None, parsed) Then
                result = parsed
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Sends a request whose session has no UserCode to the sign-in page (appSettings
        ''' SignInUrl) with the current URL as ReturnUrl, and ends the request.
        ''' </summary>
        Public Sub CheckSession()
            Dim context As HttpContext = HttpContext.Current
            If context Is Nothing Then Return
            Dim userCode As Object = Nothing
            If context.Session IsNot Nothing Then userCode = context.Session("UserCode")
            If userCode Is Nothing OrElse String.IsNullOrEmpty(userCode.ToString().Trim()) Then
                Dim signIn As String = ConfigurationManager.AppSettings("SignInUrl")
                context.Response.Redirect(signIn & "?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl), True)
            End If
        End Sub

    End Class

End Namespace
