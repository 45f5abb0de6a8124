Namespace Cylaza.Mediware.CAS.Core
    Public Class CareDeskBLL
        ''' <summary>
        ''' The patient's ER discharge summaries in the hospital, newest first, by any doctor.
        ''' </summary>
        Public Function loadPrevERDischargeSummary(ByVal DoCode As String, ByVal PtNo As String, ByVal HoCode As String) As DataTable
            Return New ClassDbFunctions().GetDataTable("SELECT ENT_DATE, VSC_SLNO, VSD_DATE, DO_CODE FROM ER_DISCHARGE_SUMMARY" &
                " WHERE PT_NO = @p0 AND HO_CODE = @p1 ORDER BY ENT_DATE DESC", PtNo, HoCode)
        End Function

        ''' <summary>
        ''' The ER discharge summary of one visit of the patient in the hospital, with its doctor's name.
        ''' </summary>
        Public Function loadERDischargeSummary(ByVal PtNo As String, ByVal VisitNo As String, ByVal HoCode As String) As DataTable
            Return New ClassDbFunctions().GetDataTable("SELECT S.ENT_DATE, S.SUMMARY, D.SALUT_ALIAS AS SalutAlias, D.DOC_NAME AS DocName" &
                " FROM ER_DISCHARGE_SUMMARY S LEFT JOIN DOCTOR D ON D.DO_CODE = S.DO_CODE" &
                " WHERE S.PT_NO = @p0 AND S.VSC_SLNO = @p1 AND S.HO_CODE = @p2", PtNo, VisitNo, HoCode)
        End Function
    End Class
End Namespace
