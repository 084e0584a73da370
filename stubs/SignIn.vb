' Stand-in for the hospital system's sign-in, which is not part of this project. It runs in the
' same ASP.NET application as the screen, so the session it fills is the screen's. No password and
' no fixed user: it stores the UserCode, OutletCode and HoCode it is given (query string, or the
' form it shows when they are absent) in the session and returns to ReturnUrl.
Imports System.Web
Imports System.Web.SessionState

Public Class SignIn
    Implements IHttpHandler, IRequiresSessionState

    Private Shared ReadOnly Codes() As String = {"UserCode", "OutletCode", "HoCode"}

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim request As HttpRequest = context.Request
        If Array.TrueForAll(Codes, Function(code) request.QueryString(code) <> "") Then
            For Each code As String In Codes
                context.Session(code) = request.QueryString(code)
            Next
            context.Response.Redirect(If(request.QueryString("ReturnUrl"), "~/"))
            Return
        End If
        context.Response.ContentType = "text/html"
        context.Response.Write("<!DOCTYPE html><html><head><title>Sign in</title></head><body><form method=""get"">")
        For Each code As String In Codes
            context.Response.Write("<p><label>" & code & " <input name=""" & code & """ /></label></p>")
        Next
        context.Response.Write("<input type=""hidden"" name=""ReturnUrl"" value=""" & HttpUtility.HtmlAttributeEncode(request.QueryString("ReturnUrl")) & """ />")
        context.Response.Write("<input type=""submit"" value=""Sign in"" /></form></body></html>")
    End Sub

End Class
