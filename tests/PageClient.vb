' The tests share one database and one session hospital, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The mapping page as a browser without script sees it at the address that scripts/start.sh
''' printed (SITE_URL): it keeps the session cookie, and posts the form back with its fields, the
''' changed values and the clicked button.
''' </summary>
Public Class PageClient
    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})
    Public Property Html As String

    Public Shared ReadOnly Property Address As String
        Get
            Return Environment.GetEnvironmentVariable("SITE_URL")
        End Get
    End Property

    Public Sub New()
        Html = client.GetStringAsync(Address).Result
    End Sub

    ''' <summary>
    ''' Gets an address relative to the page's in the same session, as the page's script does.
    ''' </summary>
    Public Function [Get](ByVal relative As String) As String
        Return client.GetStringAsync(New Uri(New Uri(Address), relative)).Result
    End Function

    ''' <summary>
    ''' Posts the form as a click on the named button, with name and value pairs set first.
    ''' </summary>
    Public Sub Click(ByVal button As String, ParamArray ByVal values() As String)
        Dim form As New Dictionary(Of String, String)()
        For Each input As Match In Regex.Matches(Html, "<input ([^>]*)>")
            Dim type As String = Attribute(input.Value, "type"), name As String = Attribute(input.Value, "name")
            If name IsNot Nothing AndAlso type <> "image" AndAlso type <> "submit" AndAlso type <> "button" Then
                form(name) = If(Attribute(input.Value, "value"), "")
            End If
        Next
        For Each list As Match In Regex.Matches(Html, "<select name=""([^""]*)""")
            Dim name As String = list.Groups(1).Value
            form(name) = If(Selected(name), Regex.Match(ListHtml(name), "value=""([^""]*)""").Groups(1).Value)
        Next
        For i As Integer = 0 To values.Length - 1 Step 2
            form(values(i)) = values(i + 1)
        Next
        If Html.Contains("type=""image"" name=""" & button & """") Then
            form(button & ".x") = "4"
            form(button & ".y") = "4"
        Else
            form(button) = button
        End If
        Dim answer As HttpResponseMessage = client.PostAsync(Address, New FormUrlEncodedContent(form)).Result
        Html = answer.Content.ReadAsStringAsync().Result
        Assert.Equal(HttpStatusCode.OK, answer.StatusCode)
    End Sub

    ''' <summary>
    ''' The names that a list shows, such as Entries("rptDepartments", "lblDepartmentName").
    ''' </summary>
    Public Function Entries(ByVal repeater As String, ByVal label As String) As List(Of String)
        Return Regex.Matches(Html, "id=""" & repeater & "_ctl\d+_" & label & "[^""]*"">([^<]*)<").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToList()
    End Function

    ''' <summary>
    ''' The value of the option selected in a list, Nothing where none is marked.
    ''' </summary>
    Public Function Selected(ByVal list As String) As String
        Dim match As Match = Regex.Match(ListHtml(list), "<option selected=""selected"" value=""([^""]*)""")
        Return If(match.Success, match.Groups(1).Value, Nothing)
    End Function

    Public Function Options(ByVal list As String) As List(Of String)
        Return Regex.Matches(ListHtml(list), ">([^<]*)</option>").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToList()
    End Function

    ''' <summary>
    ''' The options of a list, as the page writes them.
    ''' </summary>
    Private Function ListHtml(ByVal list As String) As String
        Return Regex.Match(Html, "<select name=""" & list & """[^>]*>(.*?)</select>", RegexOptions.Singleline).Groups(1).Value
    End Function

    Private Shared Function Attribute(ByVal tag As String, ByVal name As String) As String
        Dim match As Match = Regex.Match(tag, " " & name & "=""([^""]*)""")
        Return If(match.Success, WebUtility.HtmlDecode(match.Groups(1).Value), Nothing)
    End Function
End Class

''' <summary>
''' The database that the site and the business layer use, as the tests set it up and read it.
''' </summary>
Public Module TestDatabase

    ''' <summary>
    ''' Clears every hospital's mapping and stored laundry outlet; the seed stays.
    ''' </summary>
    Public Sub Reset()
        Execute("DELETE FROM laundry_outlet_mapping; UPDATE hospital SET ll_ou_code = NULL")
    End Sub

    ''' <summary>
    ''' Runs SQL whose values are given as @p0, @p1 and so on, and returns the first value it reads.
    ''' </summary>
    Public Function Execute(ByVal sql As String, ParamArray ByVal values() As Object) As Object
        Using connection As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("Laundry").ConnectionString)
            connection.Open()
            Dim command As New NpgsqlCommand(sql, connection)
            For i As Integer = 0 To values.Length - 1
                command.Parameters.AddWithValue("p" & i, values(i))
            Next
            Return command.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' A hospital's mapped entries in the order they were stored, as "type:code" joined by commas.
    ''' </summary>
    Public Function Mapping(ByVal hospital As String) As String
        Return Convert.ToString(Execute("SELECT string_agg(doc_type || ':' || COALESCE(dp_code, ou_code), ',' ORDER BY mapping_id) FROM laundry_outlet_mapping WHERE mh_code = @p0", hospital))
    End Function

End Module
