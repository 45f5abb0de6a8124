Imports System.Net
Imports Xunit

Public Class RequestTests
    Private ReadOnly site As New TestSite()

    <Fact>
    Public Sub ScriptHoldsRequestValuesJavaScriptEncoded()
        site.SignIn()
        Dim html As String = site.GetPage("DoCode=a'b&Pt_No=P1").Content.ReadAsStringAsync().Result
        Assert.Contains("var DoCode = 'a\u0027b';", html)
        Assert.DoesNotContain("a'b", html)
    End Sub

    <Fact>
    Public Sub RequestValueThatLooksLikeMarkupIsRefused()
        site.SignIn()
        ' %3Cscript%3E decodes to <script>. The page is expected to refuse it with status 500 and
        ' not render it.
        Assert.Equal(HttpStatusCode.InternalServerError, site.GetPage("DoCode=D&Pt_No=%3Cscript%3E").StatusCode)
    End Sub

    <Fact>
    Public Sub SummaryAndPrintPreviewAnswerTheVisitsSummary()
        Dim doctor As String = site.AddDoctor("Rao", "")
        site.AddSummary("V1", "P1", doctor, "2026-12-01 10:00:00", "Wrist <fracture>")
        site.AddSummary("V2", "P1", doctor, "2026-12-10 09:30:00", "Chest pain")
        site.SignIn()

        ' ProcessRequest reads only ReqType, ptno and visitno, so DoCode and visitdate have no
        ' effect. V1 is asked for, so V2's text must be absent and the angle brackets must arrive
        ' HTML-encoded.
        Dim summary As String = site.GetText("/AjaxRequest.aspx?ReqType=EMR_ERDischargeSummary&ptno=P1&DoCode=D&visitno=V1&visitdate=2026-12-01")
        ' "Dr." is the salutation that AddDoctor always stores.
        Assert.Contains("01/12/2026 Dr. Rao", summary)
        Assert.Contains("Wrist &lt;fracture&gt;", summary)
        Assert.DoesNotContain("Chest pain", summary)

        ' The preview wraps the same ERDischargeSummary HTML in a page whose onload calls
        ' window.print().
        Dim preview As String = site.GetText("/EMR/PrintPreview.aspx?Page=EMR_ERDischargeSummary&PT_NO=P1&DoCode=D&VisitNo=V2")
        Assert.Contains("window.print()", preview)
        Assert.Contains("10/12/2026 Dr. Rao", preview)
        Assert.Contains("Chest pain", preview)
    End Sub
End Class
