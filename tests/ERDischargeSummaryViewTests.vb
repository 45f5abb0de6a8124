Imports System.IO
Imports System.Net
Imports Xunit

''' <summary>
''' xUnit builds a new instance for each test, so each test gets a fresh TestSite with its own
''' hospital code and cookies.
''' </summary>
Public Class ERDischargeSummaryViewTests
    Private ReadOnly site As New TestSite()

    <Fact>
    Public Sub ShowsLatestVisitItsDoctorAndAllVisitsOfTheHospital()
        ' Doctor codes are the hospital code plus the name. "O'Neil" therefore gives a code with
        ' an apostrophe, which is checked for encoding below.
        Dim labelled As String = site.AddDoctor("Rao", "Consultant:")
        Dim plain As String = site.AddDoctor("Ito", Nothing)
        Dim quoted As String = site.AddDoctor("O'Neil", Nothing)
        site.AddSummary("V0", "P1", quoted, "2026-11-20 08:00:00", "Sprain")
        site.AddSummary("V1", "P1", labelled, "2026-12-01 10:00:00", "Wrist fracture")
        site.AddSummary("V2", "P1", plain, "2026-12-10 09:30:00", "Chest pain")
        ' V3 has the same patient but another hospital, so the list is expected to leave it out.
        site.AddSummary("V3", "P1", plain, "2026-12-11 09:30:00", "Elsewhere", "H-other")
        site.SignIn()

        Dim html As String = site.GetPage("DoCode=" & labelled & "&Pt_No=P1&VisitNo=V1&VisitDate=2026-12-01&Type=E").Content.ReadAsStringAsync().Result
        ' The date and doctor expected are those of V2, the newest visit of this hospital, and not
        ' those of the requested V1.
        Assert.Equal("10/12/2026", TestSite.TextOf(html, "spnDate"))
        Assert.Equal("Dr. Ito", TestSite.TextOf(html, "spnDoctor"))
        ' The caption is expected to be the requesting doctor's own label.
        Assert.Equal("Consultant:", TestSite.TextOf(html, "spnDocCaption"))
        Assert.Contains("value='V1'", html)
        Assert.Contains("value='V2'", html)
        Assert.DoesNotContain("value='V3'", html)
        Assert.Contains("value=""01/12/2026""", html)
        ' The apostrophe is expected as &#39; both in the name text and in the hidden field's
        ' value.
        Assert.Contains("Dr. O&#39;Neil<input type='hidden' id='hdnDocCode' value='" & quoted.Replace("'", "&#39;") & "' />", html)
        Assert.Contains("</html>", html)

        html = site.GetPage("DoCode=" & plain & "&Pt_No=P1").Content.ReadAsStringAsync().Result
        ' A doctor whose label is Nothing is expected to get the caption "Dr:".
        Assert.Equal("Dr:", TestSite.TextOf(html, "spnDocCaption"))
    End Sub

    <Fact>
    Public Sub PatientWithoutSummariesRendersAnEmptyList()
        site.SignIn()
        Dim response = site.GetPage("DoCode=D&Pt_No=none")
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        ' The match is exact, including the CRLF and indentation, so any change to the page's
        ' whitespace fails this test.
        Assert.Contains("<div id=""divViewVisitDates"" class=""LGShadow LGBorder"" style=""overflow-y: scroll;"">" & vbCrLf & "            </div>",
            response.Content.ReadAsStringAsync().Result)
    End Sub

    <Fact>
    Public Sub RequestNotSignedInIsSentToSignIn()
        ' Without SignIn the session has no HoCode. Because redirects are not followed, the 302
        ' itself is what the test sees.
        Dim response = site.GetPage("DoCode=D&Pt_No=P1")
        Assert.Equal(HttpStatusCode.Found, response.StatusCode)
        Assert.StartsWith("/Login.aspx?ReturnUrl=", response.Headers.Location.OriginalString)
    End Sub

    <Fact>
    Public Sub VisitWithMissingDoctorIsLoggedAndThePageAnswers()
        ' No DOCTOR row has this code. The query value Type carries the hospital code, which makes
        ' the expected log entry unique to this test even though ErrorLog.txt is shared and only
        ' appended to.
        site.AddSummary("V1", "P1", site.HoCode & "gone", "2026-12-01 10:00:00", "x")
        site.SignIn()
        Dim response = site.GetPage("DoCode=D&Pt_No=P1&Type=" & site.HoCode)
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Assert.Contains("Type=" & site.HoCode, File.ReadAllText(Path.Combine(TestSite.DataDir, "ErrorLog.txt")))
    End Sub
End Class
