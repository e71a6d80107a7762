''' <summary>
''' The page's lookups, called from its script as JSON: [code, name] of each patient type or room
''' category whose name contains the typed text.
''' </summary>
<System.Web.Script.Services.ScriptService()>
Public Class PAssessmentLookup
    Inherits System.Web.Services.WebService

    <System.Web.Services.WebMethod()>
    Public Function PatientTypes(ByVal text As String) As List(Of String())
        Return Pairs(New Cylaza.Mediware.CAS.Core.PAssessmentBLL().LoadPatientTypes(text))
    End Function

    <System.Web.Services.WebMethod()>
    Public Function RoomCategories(ByVal text As String) As List(Of String())
        Return Pairs(New Cylaza.Mediware.CAS.Core.PAssessmentBLL().LoadRoomCategories(text))
    End Function

    Private Shared Function Pairs(ByVal table As DataTable) As List(Of String())
        Return table.Rows.Cast(Of DataRow)().Select(Function(row) New String() {CStr(row(0)), CStr(row(1))}).ToList()
    End Function
End Class
