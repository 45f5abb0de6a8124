Imports System.Web
Imports Cylaza.Mediware.CAS.Core

''' <summary>
''' The pages' Ajax requests. ReqType=EMR_ERDischargeSummary answers the ER discharge summary of one
''' visit (ptno, visitno) in the signed-in hospital.
''' </summary>
Public Class AjaxRequest
    Implements IHttpHandler, SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable() As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        If context.Request("ReqType") = "EMR_ERDischargeSummary" Then
            context.Response.Write(ERDischargeSummary(context.Request("ptno"), context.Request("visitno")))
        End If
    End Sub

    ''' <summary>
    ''' The summary's date, doctor and text as HTML; empty when the visit has none.
    ''' </summary>
    Public Shared Function ERDischargeSummary(ByVal PtNo As String, ByVal VisitNo As String) As String
        Dim dtbl As DataTable = New CareDeskBLL().loadERDischargeSummary(PtNo, VisitNo, HttpContext.Current.Session("HoCode"))
        If dtbl.Rows.Count = 0 Then
            Return ""
        End If
        Dim row As DataRow = dtbl.Rows(0)
        Return "<div>" & New ClassDbFunctions().GetDateString(row("ENT_DATE"), "dd/MM/yyyy") & " " &
            HttpUtility.HtmlEncode(row("SalutAlias") & " " & row("DocName")) & "</div>" &
            "<div style='white-space: pre-wrap;'>" & HttpUtility.HtmlEncode(row("SUMMARY") & "") & "</div>"
    End Function
End Class
