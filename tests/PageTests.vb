''' <summary>
''' The page's jobs, run against the started site with a fresh database: the seed maps patient type
''' PT01 in cost center CC02 (the signed-in one) to RC01, RC02 and RC03.
''' </summary>
Public Class PageTests
    ''' <summary>
    ''' Matches the exact script call that the page renders for a warning, so the text must equal
    ''' the page's message, including its spacing.
    ''' </summary>
    Private Shared Function Warned(ByVal page As Browser, ByVal text As String) As Boolean
        Return page.Html.Contains("ShowError('Warning','" & text & "')")
    End Function

    <Fact>
    Public Sub OpensWithCostCentersAndEmptyGrid()
        Dim page As New Browser()
        ' The three cost centers come back in page order. CostCenter then reads the first option
        ' marked selected, which should be the signed-in CC02.
        Assert.Equal({"CC01", "CC02", "CC03"}, Regex.Matches(page.Html, "<option[^>]*value=""([^""]*)""").Select(Function(m) m.Groups(1).Value))
        Assert.Equal("CC02", page.CostCenter())
        Assert.Empty(page.Rows())
        ' There must be exactly one entry box, so no grid row has rendered yet.
        Assert.Single(page.Values("txtroomcatname"))
    End Sub

    <Fact>
    Public Sub ShowsSavedCategoriesOfPickedPatientType()
        Dim page As New Browser()
        ' Posting btndisp as __EVENTTARGET raises the display postback that the page's script
        ' would fire once a patient type is picked in hidpatCode.
        page.Post("hidpatCode", "PT01", "__EVENTTARGET", "btndisp")
        Assert.Equal({"1:RC01", "2:RC02", "3:RC03"}, page.Rows())
    End Sub

    <Fact>
    Public Sub AddsPickedRoomCategory()
        Dim page As New Browser()
        page.Post("hidpatCode", "PT01", "__EVENTTARGET", "btndisp")
        ' Nothing posts imgAdd as a clicked image (.x and .y). txtITEMhideList carries the picked
        ' category's code, and the name is only display text.
        page.Post("txtroomcatname", "Deluxe Suite", "txtITEMhideList", "RC04", "imgAdd", Nothing)
        ' The new row is appended and numbered after the three saved ones.
        Assert.Equal({"1:RC01", "2:RC02", "3:RC03", "4:RC04"}, page.Rows())
        Assert.Equal({""}, page.Values("txtroomcatname"))
    End Sub

    <Fact>
    Public Sub AddRowWarnsOnBlankPatientTypeBlankCategoryAndDuplicate()
        Dim page As New Browser()
        ' No patient type has been displayed yet, so the blank patient type check fires first.
        page.Post("txtroomcatname", "Deluxe Suite", "txtITEMhideList", "RC04", "imgAdd", Nothing)
        Assert.True(Warned(page, "Patient type cannot be blank"))
        page.Post("hidpatCode", "PT01", "__EVENTTARGET", "btndisp")
        ' hidpatCode still holds PT01 because Post resends the last page's hidden fields, so only
        ' the category is blank here.
        page.Post("imgAdd", Nothing)
        Assert.True(Warned(page, "Room category cannot be blank"))
        page.Post("txtroomcatname", "Semi Private", "txtITEMhideList", "RC02", "imgAdd", Nothing)
        Assert.True(Warned(page, "Item already added"))
        ' None of the three warnings changed the grid.
        Assert.Equal({"1:RC01", "2:RC02", "3:RC03"}, page.Rows())
    End Sub

    <Fact>
    Public Sub ClearsEntryRow()
        Dim page As New Browser()
        page.Post("hidpatCode", "PT01", "txtroomcatname", "Private Room", "txtITEMhideList", "RC03", "imgClear", Nothing)
        Assert.Equal({""}, page.Values("txtroomcatname"))
        Assert.Equal({""}, page.Values("txtITEMhideList"))
        Assert.DoesNotContain("ShowError('Warning'", page.Html)
    End Sub

    <Fact>
    Public Sub DeletesRowAndRenumbers()
        Dim page As New Browser()
        page.Post("hidpatCode", "PT01", "__EVENTTARGET", "btndisp")
        ' ctl02 is the second row's delete button, so RC02 goes and the rows left are renumbered
        ' from 1.
        page.Post("RptRoomCategory$ctl02$imgDelete", Nothing)
        Assert.Equal({"1:RC01", "2:RC03"}, page.Rows())
    End Sub

    <Fact>
    Public Sub SavesGridWithPendingEntryAsWholeMapping()
        Dim page As New Browser()
        page.Post("hidpatCode", "PT02", "__EVENTTARGET", "btndisp")
        page.Post("txtroomcatname", "General Ward", "txtITEMhideList", "RC01", "imgAdd", Nothing)
        ' RC05 is typed but never added, yet saving includes it, so the save takes the pending
        ' entry along with the grid.
        page.Post("txtroomcatname", "Intensive Care", "txtITEMhideList", "RC05", "btSave", "Save[Alt+S]")
        Assert.Contains("ShowError('Info','Mapping Saved Successfully ');", page.Html)
        Assert.Empty(page.Rows())
        page.Post("hidpatCode", "PT02", "__EVENTTARGET", "btndisp")
        Assert.Equal({"1:RC01", "2:RC05"}, page.Rows())
        ' ctl01 is the first row, RC01. After the next save, reloading shows only RC05, because a
        ' save replaces the patient type's whole mapping in its cost center.
        page.Post("RptRoomCategory$ctl01$imgDelete", Nothing)
        page.Post("btSave", "Save[Alt+S]")
        page.Post("hidpatCode", "PT02", "__EVENTTARGET", "btndisp")
        Assert.Equal({"1:RC05"}, page.Rows())
    End Sub

    <Fact>
    Public Sub SaveOfEmptyGridWarns()
        Dim page As New Browser()
        page.Post("hidpatCode", "PT03", "btSave", "Save[Alt+S]")
        Assert.True(Warned(page, "No Data Found to Save."))
    End Sub

    <Fact>
    Public Sub ClearEmptiesScreenAndRestoresCostCenter()
        Dim page As New Browser()
        page.Post("hidpatCode", "PT01", "txtpatcategory", "General", "__EVENTTARGET", "btndisp")
        ' CC01 is posted together with Clear, and Clear still puts back the signed-in CC02.
        page.Post("DRPhospital", "CC01", "btnclear", "Clear[Alt+C]")
        Assert.Empty(page.Rows())
        Assert.Equal({""}, page.Values("txtpatcategory"))
        Assert.Equal("CC02", page.CostCenter())
    End Sub

    <Fact>
    Public Sub ChangingCostCenterEmptiesGrid()
        Dim page As New Browser()
        page.Post("hidpatCode", "PT01", "__EVENTTARGET", "btndisp")
        ' Posting DRPhospital as __EVENTTARGET raises the dropdown's change postback, which
        ' empties the grid and keeps CC01 selected.
        page.Post("DRPhospital", "CC01", "__EVENTTARGET", "DRPhospital")
        Assert.Empty(page.Rows())
        Assert.Equal("CC01", page.CostCenter())
    End Sub
End Class
