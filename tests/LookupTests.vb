''' <summary>
''' The page's lookup service, asked as the page's script asks it, against the seeded names.
''' </summary>
Public Class LookupTests
    <Fact>
    Public Sub PatientTypesWhoseNameContainsText()
        Dim page As New Browser()
        Assert.Equal("{""d"":[[""PT03"",""Corporate""],[""PT01"",""General""]]}", page.Lookup("PatientTypes", "{""text"":""ra""}"))
        Assert.Equal("{""d"":[]}", page.Lookup("PatientTypes", "{""text"":""xyz""}"))
    End Sub

    <Fact>
    Public Sub RoomCategoriesWhoseNameContainsText()
        Dim page As New Browser()
        Assert.Equal("{""d"":[[""RC03"",""Private Room""],[""RC02"",""Semi Private""]]}", page.Lookup("RoomCategories", "{""text"":""private""}"))
        Assert.Equal("{""d"":[]}", page.Lookup("RoomCategories", "{""text"":""xyz""}"))
    End Sub
End Class
