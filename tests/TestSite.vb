Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Cylaza.Mediware.CAS.Core

''' <summary>
''' The started site (SITE_URL) and its database, where each test makes its own rows in a hospital
''' of its own.
''' </summary>
Public Class TestSite
    ''' <summary>
    ''' This resolves to src/App_Data, two levels above the test binaries, where the site appends
    ''' ErrorLog.txt. It is also set as DataDirectory for connection strings that use it.
    ''' </summary>
    Public Shared ReadOnly DataDir As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../src/App_Data"))
    ''' <summary>
    ''' The "N" format gives 32 hex digits without dashes. Every query filters by HO_CODE, so one
    ''' test's rows never show up in another's results.
    ''' </summary>
    Public ReadOnly HoCode As String = "H" & Guid.NewGuid().ToString("N")
    Public ReadOnly Client As HttpClient

    Public Sub New()
        AppDomain.CurrentDomain.SetData("DataDirectory", DataDir)
        ' The CookieContainer keeps the session cookie from SignIn for later requests, and with
        ' redirects off the tests can see 302 answers. SITE_URL must be set, because New
        ' Uri(Nothing) throws.
        Client = New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer(), .AllowAutoRedirect = False}) With {
            .BaseAddress = New Uri(Environment.GetEnvironmentVariable("SITE_URL"))}
    End Sub

    Public Sub SignIn()
        ' Login stores the posted HoCode in the session and redirects to "/". The redirect is not
        ' followed, and the response is disposed.
        Client.PostAsync("/Login.aspx?ReturnUrl=%2f", New FormUrlEncodedContent({New KeyValuePair(Of String, String)("HoCode", HoCode)})).Result.Dispose()
    End Sub

    Public Function GetPage(ByVal query As String) As HttpResponseMessage
        Return Client.GetAsync("/EMR/ERDischargeSummaryView.aspx?" & query).Result
    End Function

    ''' <summary>
    ''' The text of the element with that id.
    ''' </summary>
    Public Shared Function TextOf(ByVal html As String, ByVal id As String) As String
        ' The match captures the text from the end of the element's opening tag up to the next
        ' "<", and gives "" when no element matches. The id is put into the pattern without
        ' escaping.
        Return Regex.Match(html, "id=""" & id & """[^>]*>([^<]*)<").Groups(1).Value
    End Function

    Public Function GetText(ByVal url As String) As String
        Return Client.GetStringAsync(url).Result
    End Function

    ''' <summary>
    ''' A doctor with a code of this hospital's, returned.
    ''' </summary>
    Public Function AddDoctor(ByVal name As String, ByVal label As String) As String
        Dim code As String = HoCode & name
        ' The columns are code, the salutation 'Dr.', name and label. For example, the name "Rao"
        ' gives the code HoCode & "Rao".
        Call New ClassDbFunctions().GetDataTable("INSERT INTO DOCTOR VALUES (@p0, 'Dr.', @p1, @p2)", code, name, label)
        Return code
    End Function

    Public Sub AddSummary(ByVal visit As String, ByVal ptNo As String, ByVal doCode As String, ByVal entDate As String, ByVal text As String, Optional ByVal hospital As String = Nothing)
        ' @p1 appears twice, so the entry date fills both the second and the sixth column. The
        ' hospital defaults to this site's own code.
        Call New ClassDbFunctions().GetDataTable("INSERT INTO ER_DISCHARGE_SUMMARY VALUES (@p0, @p1, @p2, @p3, @p4, @p1, @p5)",
            visit, entDate, ptNo, If(hospital, HoCode), doCode, text)
    End Sub
End Class
