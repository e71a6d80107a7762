''' <summary>
''' The page's lookup service, asked as the page's script asks it, against the seeded names: a typed
''' part that matches two names, and one that matches none.
''' </summary>
Public Class LookupTests
    <Theory>
    <InlineData("PatientTypes", "ra", "[[""PT03"",""Corporate""],[""PT01"",""General""]]")>
    <InlineData("RoomCategories", "private", "[[""RC03"",""Private Room""],[""RC02"",""Semi Private""]]")>
    Public Sub ListsCodeAndNameOfThoseWhoseNameContainsText(ByVal method As String, ByVal text As String, ByVal expected As String)
        Dim page As New Browser()
        Assert.Equal("{""d"":" & expected & "}", page.Lookup(method, "{""text"":""" & text & """}"))
        Assert.Equal("{""d"":[]}", page.Lookup(method, "{""text"":""xyz""}"))
    End Sub
End Class
