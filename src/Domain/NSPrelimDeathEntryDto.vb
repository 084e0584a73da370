Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' One preliminary death entry as the nursing station's screen saves it.
    ''' </summary>
    Public Class NSPrelimDeathEntryDto
        Inherits DTO

        Public Property PDN_SLNO As Integer
        Public Property PT_NO As String
        Public Property IP_NO As String
        Public Property DEATHDATE As Date
        Public Property DECLAREDDOCODE As String
        Public Property OU_CODE As String
        Public Property US_CODE As String
        Public Property PDC_DEATHCARE As String
        Public Property PDC_DEATHCAREUSCODE As String
        ' Nothing when no death care is requested; stored as NULL then.
        Public Property PDC_DEATHCAREDATE As Date?
    End Class

End Namespace
