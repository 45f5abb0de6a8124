' Sign-in stand-in: the program's own sign-in is not part of this project. It takes the hospital code,
' puts it into the session and returns to the page that sent the user here (ReturnUrl).
Imports System.Web

Public Class Login
    Implements IHttpHandler, SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable() As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        If context.Request.HttpMethod = "POST" Then
            context.Session("HoCode") = context.Request.Form("HoCode")
            context.Response.Redirect(context.Request("ReturnUrl"))
        Else
            context.Response.Write("<!DOCTYPE html><html><body><form method='post'>Hospital code <input name='HoCode' />" &
                " <input type='submit' value='Sign in' /></form></body></html>")
        End If
    End Sub
End Class
