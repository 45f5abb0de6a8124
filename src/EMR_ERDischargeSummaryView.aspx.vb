Imports System.IO
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports System.Data.SqlClient
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.ScriptManagerProxy
Imports System.Web.UI.ScriptManager
Imports System.Web.UI.HtmlControls

Imports System.Security.Cryptography
Imports System.Net.Mail
Imports System.Math
Imports System.Web

''' <summary>
''' Read-only page that lists a patient's earlier ER discharge summary entries and their doctors,
''' taking its filters from the query string and session.
''' </summary>
Public Class EMR_ERDischargeSummaryView
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Setup runs only on the first request; postbacks keep the values already in the controls.
        If Not IsPostBack Then

            Dim objGen As New GenFunction
            objGen.CheckSession()
            ' LoadPreviousVisits reads the query string itself, so it does not depend on the
            ' hidden fields set below.
            LoadPreviousVisits()
            txtFrom.Value = DateTime.Now.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
            txtTo.Value = DateTime.Now.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)

            ' The visit number and date are copied into hidden fields so client script can read
            ' them after load.
            hidOpnKey.Value = Request("VisitNo")
            hidVisitDate.Value = Request("VisitDate")
        End If
    End Sub

    Private Sub LoadPreviousVisits()
        Dim objCDB As New CareDeskBLL
        Dim objSettBLL As New SettingsBLL
        Dim objDocBll As New DoctorBLL
        Dim objCdbf As New ClassDbFunctions
        Dim dtbl As New DataTable
        Dim Markup As String = ""
        Dim dtblDoc As DataTable
        Dim objDocSett As New DoctorSettingsDto
        Try


            ' Rows are selected by the DoCode and Pt_No query values and the HoCode session value.
            dtbl = objCDB.loadPrevERDischargeSummary(Request("DoCode"), Request("Pt_No"), Session("HoCode"))

            ' With no rows, the header spans, hidden dates and visit list all stay at their markup
            ' defaults.
            If dtbl.Rows.Count = 0 Then
                Exit Sub
            End If

            Me.spnDate.InnerText = objCdbf.GetDateString(dtbl.Rows(0).Item("ENT_DATE"), "dd/MM/yyyy")

            objDocSett = objSettBLL.GetDoctorSettings(Request("DoCode"))
            ' An empty configured label falls back to the fixed caption "Dr:".
            If objDocSett.DefaultDocLabel.Length > 0 Then
                spnDocCaption.InnerText = objDocSett.DefaultDocLabel
            Else
                spnDocCaption.InnerText = "Dr:"
            End If
            ' Quotes are doubled to fit the SQL literal, so O'Neil becomes O''Neil, and & "" turns
            ' a DBNull code into an empty string. An empty lookup result throws, and the Catch
            ' below logs it.
            dtblDoc = objDocBll.GetDatatable(" A.DO_CODE='" & Replace(dtbl.Rows(0).Item("DO_CODE") & "", "'", "''") & "'", "", "", "")
            spnDoctor.InnerText = dtblDoc.Rows(0).Item("SalutAlias") & " " & dtblDoc.Rows(0).Item("DocName")
            Markup = "<table style='width:100%; border:none;' cellpadding='5'>"

            ' Each entry becomes one table row: its date with hidden visit key and visit date,
            ' then its doctor's name with a hidden doctor code.
            For i As Integer = 0 To dtbl.Rows.Count - 1
                Markup += "<tr>"
                Markup += "<td>" & objCdbf.GetDateString(dtbl.Rows(i).Item("ENT_DATE"), "dd/MM/yyyy") & " <input type='hidden' id='hdnVisitKey' value='" & HttpUtility.HtmlEncode(dtbl.Rows(i).Item("VSC_SLNO")) & "'/> <input type='hidden' id='hdnVisitDate' value='" & HttpUtility.HtmlEncode(dtbl.Rows(i).Item("VSD_DATE")) & "'/>  </td>"
                dtblDoc = objDocBll.GetDatatable(" A.DO_CODE='" & Replace(dtbl.Rows(i).Item("DO_CODE") & "", "'", "''") & "'", "", "", "")
                Markup += "<td>" & HttpUtility.HtmlEncode(dtblDoc.Rows(0).Item("SalutAlias") & " " & dtblDoc.Rows(0).Item("DocName")) & "<input type='hidden' id='hdnDocCode' value='" & HttpUtility.HtmlEncode(dtbl.Rows(i).Item("DO_CODE")) & "' /> </td>"
                Markup += "</tr>"
            Next

            ' Row 0 gives the to-date and row 1 the from-date; with one row, both use row 0.
            If dtbl.Rows.Count > 0 Then
                hidTreatmentTDate.Value = objCdbf.GetDateString(dtbl.Rows(0).Item("ENT_DATE"), "dd/MM/yyyy")
                If dtbl.Rows.Count > 1 Then
                    hidTreatmentFDate.Value = objCdbf.GetDateString(dtbl.Rows(1).Item("ENT_DATE"), "dd/MM/yyyy")
                Else
                    hidTreatmentFDate.Value = objCdbf.GetDateString(dtbl.Rows(0).Item("ENT_DATE"), "dd/MM/yyyy")
                End If
            End If

            Markup += "</table>"
            ' The list is assigned only after every row is built, so an exception inside the loop
            ' leaves the div unchanged.
            divViewVisitDates.InnerHtml = Markup
        Catch ex As Exception
            Dim objGenFn As New GenFunction
            ' The log entry records the method name, the exception message and the raw request
            ' URL.
            objGenFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    Private Sub RunScript(ByVal Script As String)
        ' The key joins a seconds-resolution timestamp with a random number, so two blocks
        ' registered within the same second still get different keys.
        System.Web.UI.ScriptManager.RegisterClientScriptBlock(Page, Me.GetType(), System.DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub

End Class
