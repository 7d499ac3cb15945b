' Stand-in for the hospital system's sign-in, which is not part of this project. It takes a user
' code and a hospital code, keeps them in the session as the real log-in does (the page reads
' Session("UserCode") and Session("HoCode")), and sends the user back to the page that asked.
Public Class SignIn
    Implements IHttpHandler, System.Web.SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim returnUrl As String = context.Request("ReturnUrl")
        If context.Request.HttpMethod = "POST" Then
            context.Session("UserCode") = context.Request.Form("UserCode")
            context.Session("HoCode") = context.Request.Form("HoCode")
            context.Response.Redirect(If(String.IsNullOrEmpty(returnUrl), "/", returnUrl))
            Return
        End If
        context.Response.ContentType = "text/html"
        context.Response.Write("<!DOCTYPE html><html><head><title>Sign in</title></head><body><form method=""post"">" &
            "<label>User code <input name=""UserCode"" id=""UserCode""></label> " &
            "<label>Hospital code <input name=""HoCode"" id=""HoCode""></label> " &
            "<input type=""hidden"" name=""ReturnUrl"" value=""" & HttpUtility.HtmlAttributeEncode(returnUrl) & """>" &
            "<button type=""submit"" id=""btnSignIn"">Sign in</button></form></body></html>")
    End Sub
End Class
