Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' A doctor's settings. DefaultDocLabel is the doctor's own label, empty when the doctor has none.
    ''' </summary>
    Public Class DoctorSettingsDto
        Public Property DefaultDocLabel As String = ""
    End Class
End Namespace
