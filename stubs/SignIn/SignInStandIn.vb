' Stand-in for the larger program's sign-in page: a form for a user code and an HO code, which it
' puts into Session("UserCode") and Session("HoCode"), then back to the page that asked (ReturnUrl).
' It checks no password.
Imports System.Web
Imports System.Web.SessionState

Public Class SignInStandIn
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim returnUrl As String = If(context.Request("ReturnUrl"), "")
        If context.Request.HttpMethod = "POST" AndAlso context.Request.Form("UserCode") <> "" Then
            context.Session("UserCode") = context.Request.Form("UserCode")
            context.Session("HoCode") = context.Request.Form("HoCode")
            context.Response.Redirect(If(returnUrl = "", "~/", returnUrl), False)
            Return
        End If
        context.Response.ContentType = "text/html"
        context.Response.Write("<!DOCTYPE html><html><head><title>Sign in</title></head><body><form method=""post"">" &
            "<input type=""hidden"" name=""ReturnUrl"" value=""" & HttpUtility.HtmlAttributeEncode(returnUrl) & """ />" &
            "<label>User <input id=""UserCode"" name=""UserCode"" /></label> " &
            "<label>HO code <input id=""HoCode"" name=""HoCode"" /></label> " &
            "<input type=""submit"" id=""SignIn"" value=""Sign in"" /></form></body></html>")
    End Sub

End Class
