Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' One patient type's room category mapping, as the page hands it to PAssessmentBLL.InsertMapping.
    ''' </summary>
    Public Class MappingDTO
        Public Property PT_CODE As String
        Public Property ItemList As List(Of PatientRoomcatMappingDto)
    End Class
End Namespace
