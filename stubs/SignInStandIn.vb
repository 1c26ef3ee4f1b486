' Stand-in for the site's sign-in page, which is not part of this code. Served at
' /mobile/cydetec/login.aspx through web.config: it asks for an email address, signs that visitor in
' with Forms authentication, with no password, and returns to the ReturnUrl, or to Step 1.
Imports System.Web
Imports System.Web.Security

Public Class SignInStandIn
    Implements IHttpHandler

    Public ReadOnly Property IsReusable() As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim email As String = context.Request.Form("email")
        If String.IsNullOrEmpty(email) Then
            context.Response.ContentType = "text/html"
            context.Response.Write("<html><head><title>Sign in</title></head><body><form method=""post"">" &
                                   "<input type=""email"" name=""email"" placeholder=""Email address"" />" &
                                   "<input type=""submit"" value=""Sign in"" /></form></body></html>")
        Else
            FormsAuthentication.SetAuthCookie(email.Trim, False)
            context.Response.Redirect(If(context.Request.QueryString("ReturnUrl"), "/mobile/cydetec/step1.aspx"))
        End If
    End Sub

End Class
