Imports System.Web

''' <summary>
''' Print preview. Page=EMR_ERDischargeSummary answers the ER discharge summary of one visit (PT_NO,
''' VisitNo) as a page that prints itself.
''' </summary>
Public Class EMR_PrintPreview
    Implements IHttpHandler, SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable() As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        If context.Request("Page") = "EMR_ERDischargeSummary" Then
            context.Response.Write("<!DOCTYPE html><html><head><title>ER Discharge Summary</title></head><body onload='window.print();'>" &
                AjaxRequest.ERDischargeSummary(context.Request("PT_NO"), context.Request("VisitNo")) & "</body></html>")
        End If
    End Sub
End Class
