Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Reads and saves the patient type to room category mapping in the SQLite database that the
    ''' PAssessment connection string of web.config names.
    ''' </summary>
    Public Class PAssessmentBLL
        Private Function Connect() As SqliteConnection
            Dim con As New SqliteConnection(System.Configuration.ConfigurationManager.ConnectionStrings("PAssessment").ConnectionString)
            con.Open()
            Return con
        End Function

        ''' <summary>
        ''' Runs a query whose values are bound in order to @p0, @p1, ...
        ''' </summary>
        Private Function Query(ByVal sql As String, ByVal ParamArray values() As String) As DataTable
            Using con As SqliteConnection = Connect(), cmd As New SqliteCommand(sql, con)
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                Dim result As New DataTable()
                result.Load(cmd.ExecuteReader())
                Return result
            End Using
        End Function

        ''' <summary>
        ''' MH_CODE and MHC_DESC of the cost center with this code, or of every one when the code is empty.
        ''' </summary>
        Public Function LoadHospital(ByVal code As String) As DataTable
            Return Query("SELECT MH_CODE, MHC_DESC FROM CostCenter WHERE @p0 = '' OR MH_CODE = @p0 ORDER BY MH_CODE", code)
        End Function

        ''' <summary>
        ''' RC_CODE and RCC_DESC of the room categories saved for the patient type in the cost center,
        ''' in the order they were saved.
        ''' </summary>
        Public Function LoadPatMapping(ByVal patientTypeCode As String, ByVal costCenterCode As String) As DataTable
            Return Query("SELECT m.RC_CODE, r.RCC_DESC FROM PatientRoomCategory m JOIN RoomCategory r ON r.RC_CODE = m.RC_CODE " &
                         "WHERE m.PT_CODE = @p0 AND m.MH_CODE = @p1 ORDER BY m.ROWID", patientTypeCode, costCenterCode)
        End Function

        ''' <summary>
        ''' PT_CODE and PT_DESC of the patient types whose name contains the text.
        ''' </summary>
        Public Function LoadPatientTypes(ByVal text As String) As DataTable
            Return Query("SELECT PT_CODE, PT_DESC FROM PatientType WHERE PT_DESC LIKE '%' || @p0 || '%' ORDER BY PT_DESC", text)
        End Function

        ''' <summary>
        ''' RC_CODE and RCC_DESC of the room categories whose name contains the text.
        ''' </summary>
        Public Function LoadRoomCategories(ByVal text As String) As DataTable
            Return Query("SELECT RC_CODE, RCC_DESC FROM RoomCategory WHERE RCC_DESC LIKE '%' || @p0 || '%' ORDER BY RCC_DESC", text)
        End Function

        ''' <summary>
        ''' Makes the items the whole saved mapping of the patient type in their cost centers, in one
        ''' transaction. Returns False, with the error logged, when nothing was saved.
        ''' </summary>
        Public Function InsertMapping(ByVal data As Domain.MappingDTO) As Boolean
            Try
                Using con As SqliteConnection = Connect(), tran As SqliteTransaction = con.BeginTransaction()
                    For Each costCenter As String In data.ItemList.Select(Function(item) item.MH_CODE).Distinct()
                        Using cmd As New SqliteCommand("DELETE FROM PatientRoomCategory WHERE PT_CODE = @pt AND MH_CODE = @mh", con, tran)
                            cmd.Parameters.AddWithValue("@pt", data.PT_CODE)
                            cmd.Parameters.AddWithValue("@mh", costCenter)
                            cmd.ExecuteNonQuery()
                        End Using
                    Next
                    For Each item As Domain.PatientRoomcatMappingDto In data.ItemList
                        Using cmd As New SqliteCommand("INSERT INTO PatientRoomCategory (PT_CODE, RC_CODE, MH_CODE, US_CODE) VALUES (@pt, @rc, @mh, @us)", con, tran)
                            cmd.Parameters.AddWithValue("@pt", item.PT_CODE)
                            cmd.Parameters.AddWithValue("@rc", item.RC_CODE)
                            cmd.Parameters.AddWithValue("@mh", item.MH_CODE)
                            cmd.Parameters.AddWithValue("@us", item.US_CODE)
                            cmd.ExecuteNonQuery()
                        End Using
                    Next
                    tran.Commit()
                End Using
                Return True
            Catch ex As Exception
                Dim GenFun As New GenFunction
                GenFun.AddToLogFile("Method : InsertMapping , Exception: " & ex.Message, ex, "", "")
                Return False
            End Try
        End Function
    End Class
End Namespace
