''' <summary>
''' Drives the running page as a browser does: it keeps the session cookie and posts back the form
''' fields of the last page it got, as a full (not partial) postback. SITE_URL is the page's address.
''' </summary>
Public Class Browser
    Private Shared ReadOnly Url As String = Environment.GetEnvironmentVariable("SITE_URL")
    Private ReadOnly Client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})
    Public Html As String

    Public Sub New()
        Html = Client.GetStringAsync(Url).Result
    End Sub

    ''' <summary>
    ''' The values of the inputs whose names end in $name, or are name, in page order.
    ''' </summary>
    Public Function Values(ByVal name As String) As List(Of String)
        Return Inputs().Where(Function(i) i.Key = name OrElse i.Key.EndsWith("$" & name)).Select(Function(i) i.Value).ToList()
    End Function

    ''' <summary>
    ''' The grid's rows as "SLno:RC_CODE".
    ''' </summary>
    Public Function Rows() As String()
        Return Values("hidSLno").Zip(Values("hidroomCode"), Function(n, code) n & ":" & code).ToArray()
    End Function

    Public Function CostCenter() As String
        Return Regex.Match(Html, "<option selected=""selected"" value=""([^""]*)""").Groups(1).Value
    End Function

    ''' <summary>
    ''' Posts the page back with its hidden and text fields and the selected cost center, the
    ''' fields given as pairs of (name or name's ending, value) put in their place. An image
    ''' button named by its ending is posted as clicked: pass it with Nothing as its value.
    ''' </summary>
    Public Sub Post(ByVal ParamArray pairs() As String)
        Dim form As New Dictionary(Of String, String)
        Dim fields = Inputs().ToList()
        For Each field In fields.Where(Function(i) i.Type <> "image" AndAlso i.Type <> "submit" AndAlso i.Type <> "button")
            form(field.Key) = field.Value
        Next
        form("DRPhospital") = CostCenter()
        For p As Integer = 0 To pairs.Length - 1 Step 2
            Dim ending As String = pairs(p)
            Dim name As String = If(fields.Select(Function(i) i.Key).FirstOrDefault(Function(k) k.EndsWith("$" & ending)), ending)
            If pairs(p + 1) Is Nothing Then
                form(name & ".x") = "5"
                form(name & ".y") = "5"
            Else
                form(name) = pairs(p + 1)
            End If
        Next
        Dim response = Client.PostAsync(Url, New FormUrlEncodedContent(form)).Result
        Html = response.Content.ReadAsStringAsync().Result
        Assert.True(response.IsSuccessStatusCode, Html)
    End Sub

    Private Function Inputs() As IEnumerable(Of (Key As String, Value As String, Type As String))
        Return Regex.Matches(Html, "<input[^>]*>").Select(Function(m) (Attribute(m.Value, "name"), WebUtility.HtmlDecode(Attribute(m.Value, "value")), Attribute(m.Value, "type"))).Where(Function(i) i.Item1 <> "")
    End Function

    Private Shared Function Attribute(ByVal tag As String, ByVal name As String) As String
        Return Regex.Match(tag, "\s" & name & "=""([^""]*)""").Groups(1).Value
    End Function

    ''' <summary>
    ''' Posts a JSON body to a method of the page's lookup service, as the page's script does.
    ''' </summary>
    Public Function Lookup(ByVal method As String, ByVal json As String) As String
        Dim service As String = Url.Replace("PatientTypeRCateogryMapping.aspx", "PAssessmentLookup.asmx/") & method
        Return Client.PostAsync(service, New StringContent(json, Text.Encoding.UTF8, "application/json")).Result.Content.ReadAsStringAsync().Result
    End Function
End Class
