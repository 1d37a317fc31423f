' STAND-IN: the main program's sign-in is not part of this project and is not rebuilt. This plain
' handler, mapped at ~/Login.aspx in src/Web.config, takes a user code and a hospital code, puts
' them into Session("UserCode") and Session("HoCode") and goes on to the ReturnUrl. It checks no
' password.
Imports System.Web
Imports System.Web.SessionState

Public Class LoginHandler
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim request As HttpRequest = context.Request
        Dim returnUrl As String = request("ReturnUrl")
        If String.IsNullOrEmpty(returnUrl) OrElse Not returnUrl.StartsWith("/") Then returnUrl = "/OP/MLCEntry.aspx?Module=OP"
        If request.HttpMethod = "POST" AndAlso request.Form("UserCode") <> "" Then
            context.Session("UserCode") = request.Form("UserCode").Trim().ToUpperInvariant()
            context.Session("HoCode") = request.Form("HoCode").Trim().ToUpperInvariant()
            context.Response.Redirect(returnUrl, False)
            Return
        End If
        context.Response.ContentType = "text/html"
        context.Response.Write("<!DOCTYPE html><html><head><title>Sign in (stand-in)</title></head><body>" &
            "<h3>Sign in (stand-in: no password is checked)</h3><form method=""post"">" &
            "<input type=""hidden"" name=""ReturnUrl"" value=""" & HttpUtility.HtmlAttributeEncode(returnUrl) & """ />" &
            "<p><label>User code <input name=""UserCode"" value=""ADMIN"" /></label></p>" &
            "<p><label>Hospital code <input name=""HoCode"" value=""H01"" /></label></p>" &
            "<p><input type=""submit"" value=""Sign in"" /></p></form></body></html>")
    End Sub
End Class
