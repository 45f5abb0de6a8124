Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core
    Public Class SettingsBLL
        ''' <summary>
        ''' The settings start with an empty DefaultDocLabel, and an unknown doctor code leaves it
        ''' that way.
        ''' </summary>
        Public Function GetDoctorSettings(ByVal DoCode As String) As DoctorSettingsDto
            Dim objDocSett As New DoctorSettingsDto
            Dim dtbl As DataTable = New ClassDbFunctions().GetDataTable("SELECT DEFAULT_DOC_LABEL FROM DOCTOR WHERE DO_CODE = @p0", DoCode)
            If dtbl.Rows.Count > 0 Then
                ' Appending "" turns a DBNull label into an empty string.
                objDocSett.DefaultDocLabel = dtbl.Rows(0).Item("DEFAULT_DOC_LABEL") & ""
            End If
            Return objDocSett
        End Function
    End Class
End Namespace
