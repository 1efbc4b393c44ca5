' Stand-in for the hospital system's sign-in, which is not part of this project. It only stores the
' user code and hospital code that the form is given in the session, as the real sign-in does after
' checking the user, and returns to the page the user came from. It checks no password.
Imports System.Web.SessionState

Public Class SignIn
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim returnUrl As String = If(context.Request("ReturnUrl"), "")
        ' Only an address on this site is followed back.
        If Not returnUrl.StartsWith("/") OrElse returnUrl.StartsWith("//") Then returnUrl = "/PAssessment/Assessment.aspx"
        If context.Request.HttpMethod = "POST" AndAlso If(context.Request.Form("UserCode"), "").Trim <> "" Then
            context.Session("UserCode") = context.Request.Form("UserCode").Trim
            context.Session("HoCode") = If(context.Request.Form("HoCode"), "").Trim
            context.Response.Redirect(returnUrl, False)
            Return
        End If
        context.Response.ContentType = "text/html"
        context.Response.Write("<!DOCTYPE html><html><head><title>Sign in</title></head><body><h1>Sign in</h1>" &
            "<form method=""post""><input type=""hidden"" name=""ReturnUrl"" value=""" & HttpUtility.HtmlAttributeEncode(returnUrl) & """ />" &
            "<p><label for=""UserCode"">User code</label> <input id=""UserCode"" name=""UserCode"" /></p>" &
            "<p><label for=""HoCode"">Hospital code</label> <input id=""HoCode"" name=""HoCode"" value=""H01"" /></p>" &
            "<p><input type=""submit"" id=""btnSignIn"" value=""Sign in"" /></p></form></body></html>")
    End Sub

End Class
