Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' One saved row of the mapping: a room category allowed for a patient type in a cost center.
    ''' </summary>
    Public Class PatientRoomcatMappingDto
        Public Property PT_CODE As String
        Public Property RC_CODE As String
        Public Property US_CODE As String
        Public Property MH_CODE As String
    End Class
End Namespace
