Namespace Cylaza.Mediware.CAS.Core

    Public Class InPatientBLL

        ''' <summary>
        ''' The admission's date, admitting doctor, nursing station, room type, room (RMC_DESC, NULL
        ''' when the admission has none) and bed. callFrom names the calling screen and does not
        ''' narrow the search.
        ''' </summary>
        Public Function GetPatientBedInfoById(ByVal ipNo As String, ByVal callFrom As String) As DataTable
            Return GetDataTable("SELECT A.ADMISSION_DATE, D.DOC_NAME AS DOCTOR_NAME, A.DOC_CODE AS DOCTOR_CODE, A.NURSING_STATION, A.BED_NUMBER, A.ROOM_TYPE, R.RMC_DESC" &
                                " FROM ADMISSION A JOIN DOCTOR D ON D.DOC_CODE = A.DOC_CODE LEFT JOIN ROOM R ON R.RMC_CODE = A.RMC_CODE WHERE A.IP_NO = @IP_NO", "IP_NO", ipNo)
        End Function

    End Class

End Namespace
