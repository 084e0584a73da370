Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core

    Public Class NSPrelimDeathEntryBLL

        ''' <summary>
        ''' The stored entry of the patient's admission with the declaring doctor's name; no row
        ''' when there is none. The death-care user comes back as PDC_DEATCHCAREUSCODE, the name
        ''' the screen reads.
        ''' </summary>
        Public Function GetPrelimDeathDetails(ByVal ptNo As String, ByVal ipNo As String) As DataTable
            Return GetDataTable("SELECT P.PDN_SLNO, P.PDD_DEATHDATE, D.DOC_NAME AS DOCNAME, P.PDC_DECLAREDDOCODE, P.PDC_DEATHCARE, P.PDC_DEATHCAREUSCODE AS PDC_DEATCHCAREUSCODE, P.PDD_DEATHCAREDATE" &
                                " FROM PRELIM_DEATH_ENTRY P LEFT JOIN DOCTOR D ON D.DOC_CODE = P.PDC_DECLAREDDOCODE WHERE P.PT_NO = @PT_NO AND P.IP_NO = @IP_NO", "PT_NO", ptNo, "IP_NO", ipNo)
        End Function

        ''' <summary>
        ''' Mode "N" inserts a new entry with the next serial number; mode "E" updates the entry
        ''' whose PDN_SLNO the dto carries. False, after logging, when the row is not stored.
        ''' </summary>
        Public Function SavePrelimDeath(ByVal dto As NSPrelimDeathEntryDto, ByVal mode As String) As Boolean
            Dim sql As String
            If mode = "E" Then
                sql = "UPDATE PRELIM_DEATH_ENTRY SET PT_NO = @PT_NO, IP_NO = @IP_NO, PDD_DEATHDATE = @PDD_DEATHDATE, PDC_DECLAREDDOCODE = @PDC_DECLAREDDOCODE," &
                      " OU_CODE = @OU_CODE, US_CODE = @US_CODE, HO_CODE = @HO_CODE, PDC_DEATHCARE = @PDC_DEATHCARE, PDC_DEATHCAREUSCODE = @PDC_DEATHCAREUSCODE," &
                      " PDD_DEATHCAREDATE = @PDD_DEATHCAREDATE WHERE PDN_SLNO = @PDN_SLNO"
            Else
                sql = "INSERT INTO PRELIM_DEATH_ENTRY (PT_NO, IP_NO, PDD_DEATHDATE, PDC_DECLAREDDOCODE, OU_CODE, US_CODE, HO_CODE, PDC_DEATHCARE, PDC_DEATHCAREUSCODE, PDD_DEATHCAREDATE)" &
                      " VALUES (@PT_NO, @IP_NO, @PDD_DEATHDATE, @PDC_DECLAREDDOCODE, @OU_CODE, @US_CODE, @HO_CODE, @PDC_DEATHCARE, @PDC_DEATHCAREUSCODE, @PDD_DEATHCAREDATE)"
            End If
            Try
                Return ExecuteNonQuery(sql, "PDN_SLNO", dto.PDN_SLNO, "PT_NO", dto.PT_NO, "IP_NO", dto.IP_NO, "PDD_DEATHDATE", dto.DEATHDATE,
                                       "PDC_DECLAREDDOCODE", dto.DECLAREDDOCODE, "OU_CODE", dto.OU_CODE, "US_CODE", dto.US_CODE, "HO_CODE", dto.MultiHospitalCode,
                                       "PDC_DEATHCARE", dto.PDC_DEATHCARE, "PDC_DEATHCAREUSCODE", dto.PDC_DEATHCAREUSCODE, "PDD_DEATHCAREDATE", dto.PDC_DEATHCAREDATE) = 1
            Catch Exp As Exception
                Dim objGenFun As New GenFunction
                objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + Exp.Message, Exp, "", "")
                Return False
            End Try
        End Function

    End Class

End Namespace
