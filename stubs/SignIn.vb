' STAND-IN for the hospital system's sign-in, which is not part of this project. It is no real
' sign-in: it asks for nothing but a hospital code, puts it into Session("HoCode") and returns the
' user to the page that sent them (?ReturnUrl=), as GenFunction.CheckSession expects.
Imports System.Web
Imports System.Web.SessionState

Public Class SignInStub
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim returnUrl As String = context.Request("ReturnUrl")
        If context.Request.HttpMethod = "POST" AndAlso context.Request.Form("HoCode") <> "" Then
            context.Session("HoCode") = context.Request.Form("HoCode")
            context.Response.Redirect(returnUrl, False)
            Return
        End If
        context.Response.ContentType = "text/html"
        context.Response.Write("<!DOCTYPE html><html><body><form method=""post"">" &
                               "<input type=""hidden"" name=""ReturnUrl"" value=""" & HttpUtility.HtmlAttributeEncode(returnUrl) & """ />" &
                               "Hospital code <input type=""text"" name=""HoCode"" id=""HoCode"" /> " &
                               "<input type=""submit"" id=""btnSignIn"" value=""Sign in"" /></form></body></html>")
    End Sub

End Class
