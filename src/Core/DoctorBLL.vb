Namespace Cylaza.Mediware.CAS.Core
    Public Class DoctorBLL
        ''' <summary>
        ''' SalutAlias and DocName of the doctors (table alias A) that match the condition, which is
        ''' taken as written.
        ''' </summary>
        Public Function GetDatatable(ByVal Condition As String, ByVal a As String, ByVal b As String, ByVal c As String) As DataTable
            Return New ClassDbFunctions().GetDataTable("SELECT A.SALUT_ALIAS AS SalutAlias, A.DOC_NAME AS DocName FROM DOCTOR A WHERE" & Condition)
        End Function
    End Class
End Namespace
