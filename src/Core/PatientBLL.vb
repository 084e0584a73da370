Namespace Cylaza.Mediware.CAS.Core

    Public Class PatientBLL

        ''' <summary>
        ''' The patient's row: PTC_PTNAME, Gender and the age in years, months and days (0 or null
        ''' where a part does not apply). The last four arguments do not narrow the search.
        ''' </summary>
        Public Function GetPatientById(ByVal ptNo As String, ByVal visitType As String, ByVal reserved1 As String, ByVal reserved2 As String, ByVal reserved3 As String) As DataTable
            Return GetDataTable("SELECT PTC_PTNAME, PTC_GENDER AS GENDER, PTN_YEARAGE, PTN_MONTHAGE, PTN_DAYAGE FROM PATIENT WHERE PT_NO = @PT_NO", "PT_NO", ptNo)
        End Function

    End Class

End Namespace
