' Lets a user map a patient type to a list of room categories for a chosen hospital and save that
' list. On first load it binds an empty repeater, fills the hospital drop-down, then lists any
' stored mapping. Edits go into the repeater's footer entry row. The AddRow, DeleteRow and
' clearBaseRow commands rebuild the whole list from each item's hidden inputs into a fresh
' DataTable and rebind it. Saving turns every repeater item into a PatientRoomcatMappingDto under
' one MappingDTO and passes it to PAssessmentBLL.InsertMapping. State between postbacks lives only
' in the repeater's hidden inputs, hidpatCode, hdnMode and the session codes for user and
' hospital.
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data


Partial Class PAssessment_PatientTypeRCateogryMapping
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs only on the first request, because postbacks depend on the repeater items restored from
    ''' view state.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            ' FillRepeater must run before Listvalues, and LoadHospital must run before it too,
            ' because Listvalues reads DRPhospital.SelectedValue as a lookup key.
            FillRepeater()
            LoadHospital()
            Listvalues()
        End If
    End Sub

    ''' <summary>
    ''' Loads the stored mapping for the patient type in hidpatCode and the selected hospital. It
    ''' adds an Slno column numbered from 1 and binds the rows. With no rows it falls back to the
    ''' empty repeater.
    ''' </summary>
    Public Sub Listvalues()


        Dim Helper As PAssessmentBLL = New PAssessmentBLL()
        Dim results As DataTable
        Dim hospCode As String
        Dim rowCounter As Integer = 0
        results = New DataTable()
        Dim patCode As String = ""
        hospCode = ""
        Try

            patCode = hidpatCode.Value
            hospCode = DRPhospital.SelectedValue
            results = Helper.LoadPatMapping(patCode, hospCode)
            If results.Rows.Count > 0 Then
                results.Columns.Add("Slno")


                Dim row As DataRow

                'Using enumerator as rows
                rowCounter = 0

                ' Select with no filter returns every row, so three rows get Slno 1, 2 and 3 in
                ' table order.
                For Each row In results.Select
                    rowCounter = rowCounter + 1
                    row("Slno") = rowCounter

                Next row

                RptRoomCategory.DataSource = results
                RptRoomCategory.DataBind()
            Else
                initializeDatas()

            End If
            ' The repeater's last child control is treated as the footer item, and its first
            ' control holds the entry text box. The same lookup is used throughout the page to
            ' reach the entry row.
            RptRoomCategory.Controls(RptRoomCategory.Controls.Count - 1).Controls(0).FindControl("txtroomcatname").Focus()

        Catch ex As Exception
            Dim GenFun As New GenFunction

            GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            ' Errors are logged with the method name and URL, and the user only sees a generic
            ' message.
            Me.RunScript("ShowError('Error','Patient assessment mapping.');")
        End Try

    End Sub
    ''' <summary>
    ''' Binds the hospitals returned for an empty filter, using MHC_DESC as the text and MH_CODE as
    ''' the value, then preselects the session's hospital code.
    ''' </summary>
    Private Function LoadHospital() As Boolean
        Dim result As DataTable
        Dim Helper As PAssessmentBLL = New PAssessmentBLL()
        result = New DataTable
        Try

            result = Helper.LoadHospital("")

            Dim i As Integer = 0
            For i = 0 To result.Rows.Count - 1
                DRPhospital.DataSource = result
                DRPhospital.DataTextField = "MHC_DESC"
                DRPhospital.DataValueField = "MH_CODE"

                DRPhospital.DataBind()
            Next
            ' If the session's HoCode is not among the bound values, the assignment throws, and
            ' the exception is only logged.
            DRPhospital.SelectedValue = Session("HoCode")
        Catch ex As Exception
            Dim GenFun As New GenFunction
            GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Function
    ''' <summary>
    ''' Binding a table that has columns but no rows makes the repeater render with no data items
    ''' while still producing its template controls. The result is True on success and stays at the
    ''' default False after a logged error.
    ''' </summary>
    Private Function FillRepeater() As Boolean
        Try
            Dim Repdata As DataTable
            Repdata = New DataTable
            Repdata.Columns.Add("SLno")
            Repdata.Columns.Add("RCC_DESC")
            RptRoomCategory.DataSource = Repdata
            RptRoomCategory.DataBind()
            FillRepeater = True
        Catch ex As Exception
            Dim GenFun As New GenFunction
            GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Function
    ''' <summary>
    ''' Each registration gets a key built from the current second plus a random number, so several
    ''' scripts registered in one request are less likely to replace one another. With addScriptTag
    ''' set, the script is wrapped in a jQuery document-ready handler.
    ''' </summary>
    Private Sub RunScript(ByVal script As String, Optional ByVal addScriptTag As Boolean = False)
        If (addScriptTag) Then
            script = "$(document).ready(function() {   " + script + "});"
        End If
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(),
                    DateTime.Now.ToString("yyyyMMddHHmmss") + CStr(Rnd(1500)), script, True)
    End Sub
    ''' <summary>
    ''' Resets the repeater to its empty state, and logs any failure instead of raising it.
    ''' </summary>
    Public Sub initializeDatas()
        Try
            FillRepeater()


        Catch ex As Exception

            Dim GenFun As New GenFunction
            GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try


    End Sub
    ''' <summary>
    ''' Empties the patient category text, unbinds the repeater, then rebinds it empty so the entry
    ''' row is rendered again.
    ''' </summary>
    Public Sub clear()
        Try
            txtpatcategory.Text = ""
            RptRoomCategory.DataSource = Nothing
            RptRoomCategory.DataBind()
            initializeDatas()
        Catch ex As Exception

            Dim GenFun As New GenFunction
            GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Builds the save request from the current repeater items and reports the outcome through
    ''' client scripts. The function never sets its own result, so callers get False.
    ''' </summary>
    Private Function savemapping() As Boolean
        Try
            Dim Data As MappingDTO
            Data = New MappingDTO()
            Dim dataRoom As PatientRoomcatMappingDto
            Dim Repeatrecord As List(Of PatientRoomcatMappingDto) = New List(Of PatientRoomcatMappingDto)()
            Dim pos As Integer
            Dim Helper As PAssessmentBLL = New PAssessmentBLL()
            Dim GenFun As New GenFunction()
            Dim detailsave As Boolean = False
            ' If the footer text box still holds an entry that has not been added, the code builds
            ' the same RepeaterCommandEventArgs the imgAdd button would raise and calls the
            ' item-command handler directly. This puts the pending entry into the list before it
            ' is read.
            If CType(RptRoomCategory.Controls(RptRoomCategory.Controls.Count - 1).Controls(0).FindControl("txtroomcatname"), TextBox).Text = "" Then
            Else
                Dim imgBtn As ImageButton = CType(RptRoomCategory.Controls(RptRoomCategory.Controls.Count - 1).Controls(0).FindControl("imgAdd"), ImageButton)
                Dim arg As CommandEventArgs = New CommandEventArgs(imgBtn.CommandName, imgBtn.CommandArgument)
                Dim e As RepeaterCommandEventArgs = New RepeaterCommandEventArgs(CType(RptRoomCategory.Controls(RptRoomCategory.Controls.Count - 1), RepeaterItem), imgBtn, arg)
                RptRoomCategory_ItemCommand(imgBtn, e)
            End If

            With RptRoomCategory
                ' Creates one DTO per repeater item. The category code comes from each item's
                ' hidroomCode, while the patient, user and hospital codes are the same for every
                ' item.
                For pos = 0 To RptRoomCategory.Items.Count - 1
                    dataRoom = New PatientRoomcatMappingDto
                    dataRoom.PT_CODE = hidpatCode.Value
                    dataRoom.RC_CODE = CType(.Items(pos).FindControl("hidroomCode"), HtmlInputHidden).Value
                    dataRoom.US_CODE = Session("UserCode")
                    dataRoom.MH_CODE = DRPhospital.SelectedValue

                    Repeatrecord.Add(dataRoom)
                Next pos
            End With
            Data.PT_CODE = hidpatCode.Value
            Data.ItemList = Repeatrecord

            ' With zero items the business layer is not called, and only a warning is shown.
            If RptRoomCategory.Items.Count > 0 Then
                detailsave = Helper.InsertMapping(Data)

            Else
                detailsave = False
                RunScript("ShowError('Warning','No Data Found to Save.');")
                Exit Function
            End If

            ' On success the hospital is reset to the session default and the form is cleared for
            ' the next entry.
            If detailsave Then
                GenFun.RunScript(Me, "ShowError('Info','Mapping Saved Successfully ');", True)
                DRPhospital.SelectedValue = Session("HoCode")
                clear()
            Else
                RunScript("ShowError('Error','Sorry, Unable to save...Something went wrong ');")
                Exit Function
            End If


        Catch ex As Exception


            Dim GenFun As New GenFunction
            GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Sorry, Unable to save...Something went wrong ');")
        End Try

    End Function
    Protected Sub btSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btSave.Click
        savemapping()
    End Sub

    ''' <summary>
    ''' clear already rebinds the empty repeater, so the final FillRepeater rebinds it once more
    ''' after the hospital is reset.
    ''' </summary>
    Protected Sub btnclear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnclear.Click
        clear()
        DRPhospital.SelectedValue = Session("HoCode")
        FillRepeater()
    End Sub
    ''' <summary>
    ''' Reloads the stored mapping for the current patient type and hospital, then focuses the entry
    ''' box once the page is ready.
    ''' </summary>
    Protected Sub btndisp_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btndisp.ServerClick
        Listvalues()
        Me.RunScript("$('#RptRoomCategory_txtroomcatname').focus();", True)
    End Sub

    ''' <summary>
    ''' Handles the repeater commands by rebuilding the full item list into BlankTable and rebinding
    ''' it. Every existing row is renumbered from 1 on each rebuild.
    ''' </summary>
    Protected Sub RptRoomCategory_ItemCommand(ByVal source As Object, ByVal e As RepeaterCommandEventArgs) Handles RptRoomCategory.ItemCommand
        Try

            Dim BlankTable As DataTable
            Dim dRows As DataRow
            Dim pos As Integer
            Dim rowCounter As Integer

            Try

                BlankTable = New DataTable
                rowCounter = 0
                BlankTable.Columns.Add("SLno")
                BlankTable.Columns.Add("RC_CODE")
                BlankTable.Columns.Add("RCC_DESC")
                ' The Added flag is cleared on every command and set to "Y" only after an entry is
                ' successfully added.
                Me.ViewState("Added") = ""
                Select Case e.CommandName
                    Case "AddRow"
                        ' hdnMode is set to "E" at the start of each add, which is what lets the
                        ' edit branch below match an existing row.
                        hdnMode.Value = "E"
                        ' Both blank checks run before any rebuild, so a rejected add leaves the
                        ' bound list untouched.
                        If hidpatCode.Value = "" Then
                            RunScript("ShowError('Warning','Patient type cannot be blank');")
                            txtpatcategory.Focus()
                            Exit Sub
                        ElseIf CType(RptRoomCategory.Controls(RptRoomCategory.Controls.Count - 1).Controls(0).FindControl("txtroomcatname"), TextBox).Text = "" Then
                            RunScript("ShowError('Warning','Room category cannot be blank');")
                            CType(RptRoomCategory.Controls(RptRoomCategory.Controls.Count - 1).Controls(0).FindControl("txtroomcatname"), TextBox).Focus()
                            Exit Sub

                        End If
                        With RptRoomCategory
                            BlankTable.Clear()
                            ' Copies each existing item from its hidden code and description
                            ' inputs into the table.
                            For pos = 0 To RptRoomCategory.Items.Count - 1
                                dRows = BlankTable.NewRow()
                                rowCounter = rowCounter + 1
                                dRows.Item("SLno") = rowCounter
                                dRows.Item("RC_CODE") = CType(.Items(pos).FindControl("hidroomCode"), HtmlInputHidden).Value

                                dRows.Item("RCC_DESC") = CType(.Items(pos).FindControl("hidroomcatname"), HtmlInputHidden).Value

                                BlankTable.Rows.Add(dRows)
                            Next pos
                        End With
                        With RptRoomCategory.Controls(RptRoomCategory.Controls.Count - 1).Controls(0)
                            'Coz for 1st time, the selecteditem is not having the lblSLNO value
                            If Not BlankTable.Select("SLno='" & CType(.FindControl("hidFootItemSlno"), HtmlInputHidden).Value.Replace("'", "''") & "'").Count = 0 And hdnMode.Value = "E" Then
                                hdnMode.Value = ""
                                dRows = BlankTable.Select("SLno='" & CType(.FindControl("hidFootItemSlno"), HtmlInputHidden).Value.Replace("'", "''") & "'").FirstOrDefault()
                            ElseIf BlankTable.Select("RC_CODE='" & CType(.FindControl("txtITEMhideList"), HtmlInputHidden).Value.Replace("'", "''") & "'").Count = 0 Then
                                dRows = BlankTable.NewRow()
                                rowCounter = rowCounter + 1

                                dRows.Item("SLno") = rowCounter
                            Else
                                RunScript("ShowError('Warning','Item already added');")

                                CType(.FindControl("txtroomcatname"), TextBox).Text = ""
                                CType(.FindControl("txtroomcatname"), TextBox).Focus()

                                Exit Sub
                            End If
                            dRows.Item("RC_CODE") = CType(.FindControl("txtITEMhideList"), HtmlInputHidden).Value
                            dRows.Item("RCC_DESC") = CType(.FindControl("txtroomcatname"), TextBox).Text
                            ' An edited row is already in the table and now carries the new code,
                            ' so this check finds it and skips adding it twice. A newly created
                            ' row is not found and is added.
                            If BlankTable.Select("RC_CODE='" & CType(.FindControl("txtITEMhideList"), HtmlInputHidden).Value.Replace("'", "''") & "'").Count = 0 Then

                                BlankTable.Rows.Add(dRows)
                            End If

                            ' AcceptChanges commits the rows before they are bound as the new data
                            ' source.
                            BlankTable.AcceptChanges()
                            RptRoomCategory.DataSource = BlankTable
                            RptRoomCategory.DataBind()
                            Me.ViewState("Added") = "Y"


                            RptRoomCategory.Controls(RptRoomCategory.Controls.Count - 1).Controls(0).FindControl("txtroomcatname").Focus()
                            ' Fires a client click on the entry box, so any click handler bound to
                            ' it on the page runs after the rebind.
                            RunScript("$('input[id$=_txtroomcatname]').click();")
                        End With

                    Case "DeleteRow"


                        With RptRoomCategory
                            BlankTable.Clear()
                            For pos = 0 To RptRoomCategory.Items.Count - 1
                                ' Keeps every item whose hidSLno differs from the command
                                ' argument, so deleting 2 from rows 1, 2 and 3 leaves rows
                                ' renumbered 1 and 2.
                                If e.CommandArgument <> CType(.Items(pos).FindControl("hidSLno"), HtmlInputHidden).Value Then
                                    dRows = BlankTable.NewRow()
                                    rowCounter = rowCounter + 1
                                    dRows.Item("SLno") = rowCounter
                                    dRows.Item("RC_CODE") = CType(.Items(pos).FindControl("hidroomCode"), HtmlInputHidden).Value
                                    dRows.Item("RCC_DESC") = CType(.Items(pos).FindControl("hidroomcatname"), HtmlInputHidden).Value

                                    BlankTable.Rows.Add(dRows)

                                End If
                            Next pos
                        End With

                        BlankTable.AcceptChanges()
                        RptRoomCategory.DataSource = BlankTable
                        RptRoomCategory.DataBind()


                        RunScript("$('input[id$=_txtroomcatname]').focus();$('input[id$=_txtroomcatname]').click();", True)

                    ' Empties the footer's text and both hidden code inputs without touching the
                    ' listed rows.
                    Case "clearBaseRow"

                        With RptRoomCategory.Controls(RptRoomCategory.Controls.Count - 1).Controls(0)
                            CType(.FindControl("txtroomcatname"), TextBox).Text = ""
                            CType(.FindControl("txtITEMactiveList"), HtmlInputHidden).Value = ""
                            CType(.FindControl("txtITEMhideList"), HtmlInputHidden).Value = ""

                        End With

                End Select
            Catch ex As Exception
                ' The exception message is JavaScript-encoded before being placed inside the
                ' quoted script argument.
                RunScript("ShowError('Warning','" & System.Web.HttpUtility.JavaScriptStringEncode(ex.Message) & "');")
                Dim GenFun As New GenFunction
                GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            End Try
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Changing the hospital discards the edited list and returns focus to the patient category
    ''' box.
    ''' </summary>
    Protected Sub DRPhospital_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        clear()
        txtpatcategory.Focus()
    End Sub
End Class
