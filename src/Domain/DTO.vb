Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' Base of the data transfer objects: what every saved row carries besides its own fields.
    ''' </summary>
    Public Class DTO
        Public Property MultiHospitalCode As String
    End Class

End Namespace
