Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports System.Web.Script.Serialization
Imports System.Xml.Linq
Imports Npgsql

' The tests share the database, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The running site (start.sh) and its database, as the tests reach them.
''' </summary>
Public Module Site
    Public ReadOnly BaseUrl As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("PORT"), "8080")

    ''' <summary>The web root, found above the test's folder.</summary>
    Public ReadOnly WebRoot As String = FindWebRoot()

    Private Function FindWebRoot() As String
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(folder, "web", "Web.config"))
            folder = Path.GetDirectoryName(folder.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Return Path.Combine(folder, "web")
    End Function

    Private ReadOnly ConnectionString As String =
        XDocument.Load(Path.Combine(WebRoot, "Web.config")).Descendants("add").First(Function(e) CStr(e.Attribute("name")) = "BloodBank").Attribute("connectionString").Value

    ''' <summary>A client with a session of its own, as a new browser has.</summary>
    Public Function NewClient() As HttpClient
        Return New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})
    End Function

    Public Function FormUrl(ByVal requestCode As String, ByVal editVal As String) As String
        Return BaseUrl & "/BloodBank/EnterCrossMatches.aspx?RequestCode=" & requestCode & "&EditVal=" & editVal
    End Function

    Public Function OpenForm(ByVal client As HttpClient, ByVal requestCode As String, Optional ByVal editVal As String = "") As String
        Return client.GetStringAsync(FormUrl(requestCode, editVal)).Result
    End Function

    ''' <summary>The rows CrossMatchLookup.ashx answers to the query.</summary>
    Public Function Lookup(ByVal query As String) As List(Of Dictionary(Of String, Object))
        Dim json As String = NewClient().GetStringAsync(BaseUrl & "/BloodBank/CrossMatchLookup.ashx?" & query).Result
        Return New JavaScriptSerializer().Deserialize(Of List(Of Dictionary(Of String, Object)))(json)
    End Function

    ''' <summary>
    ''' Clicks Save as the UpdatePanel does, by an async postback of the form's fields (disabled ones
    ''' too, as Mono's client script sends them) with the changes made; Nothing unchecks a checkbox.
    ''' Returns the delta, which holds the scripts the server registered.
    ''' </summary>
    Public Function Save(ByVal client As HttpClient, ByVal url As String, ByVal html As String, ByVal changes As Dictionary(Of String, String)) As String
        Dim fields As New Dictionary(Of String, String)
        For Each tag As Match In Regex.Matches(html, "<input[^>]*>")
            Dim attribute = Function(name As String) WebUtility.HtmlDecode(Regex.Match(tag.Value, "\b" & name & "=""([^""]*)""").Groups(1).Value)
            Dim type As String = attribute("type")
            If type = "button" OrElse type = "submit" OrElse (type = "checkbox" AndAlso attribute("checked") = "") Then Continue For
            fields(attribute("name")) = If(type = "checkbox", "on", attribute("value"))
        Next
        For Each list As Match In Regex.Matches(html, "<select[^>]*\bname=""([^""]*)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
            Dim selected As Match = Regex.Match(list.Groups(2).Value, "<option selected=""selected"" value=""([^""]*)""")
            If Not selected.Success Then selected = Regex.Match(list.Groups(2).Value, "<option value=""([^""]*)""")
            fields(list.Groups(1).Value) = selected.Groups(1).Value
        Next
        For Each area As Match In Regex.Matches(html, "<textarea[^>]*\bname=""([^""]*)""[^>]*>([^<]*)</textarea>")
            fields(area.Groups(1).Value) = WebUtility.HtmlDecode(area.Groups(2).Value)
        Next
        For Each change In changes
            If change.Value Is Nothing Then fields.Remove(change.Key) Else fields(change.Key) = change.Value
        Next
        fields("ScriptManager1") = "UPDpanel|btnRegistration"
        fields("__EVENTTARGET") = "btnRegistration"
        fields("__ASYNCPOST") = "true"
        Dim request As New HttpRequestMessage(HttpMethod.Post, url) With {.Content = New FormUrlEncodedContent(fields)}
        request.Headers.Add("X-MicrosoftAjax", "Delta=true")
        Return client.SendAsync(request).Result.Content.ReadAsStringAsync().Result
    End Function

    ''' <summary>The value of the input or the text of the textarea with that id.</summary>
    Public Function Value(ByVal html As String, ByVal id As String) As String
        Dim area As Match = Regex.Match(html, "<textarea[^>]*\bid=""" & id & """[^>]*>([^<]*)</textarea>")
        If area.Success Then Return WebUtility.HtmlDecode(area.Groups(1).Value)
        Dim tag As Match = Regex.Match(html, "<input[^>]*\bid=""" & id & """[^>]*>")
        Assert.True(tag.Success, id & " is not on the page")
        Return WebUtility.HtmlDecode(Regex.Match(tag.Value, "\bvalue=""([^""]*)""").Groups(1).Value)
    End Function

    ''' <summary>Each option of the select with that id, as "value=text".</summary>
    Public Function Options(ByVal html As String, ByVal id As String) As String()
        Dim list As String = Regex.Match(html, "<select[^>]*\bid=""" & id & """[^>]*>(.*?)</select>", RegexOptions.Singleline).Groups(1).Value
        Return Regex.Matches(list, "<option[^>]*value=""([^""]*)""[^>]*>([^<]*)</option>").Cast(Of Match)().
            Select(Function(m) m.Groups(1).Value & "=" & m.Groups(2).Value).ToArray()
    End Function

    Public Function Execute(ByVal sql As String, ByVal ParamArray parameters() As Object) As Integer
        Using connection As New NpgsqlConnection(ConnectionString), command As NpgsqlCommand = NewCommand(connection, sql, parameters)
            Return command.ExecuteNonQuery()
        End Using
    End Function

    Public Function Scalar(ByVal sql As String, ByVal ParamArray parameters() As Object) As Object
        Using connection As New NpgsqlConnection(ConnectionString), command As NpgsqlCommand = NewCommand(connection, sql, parameters)
            Return command.ExecuteScalar()
        End Using
    End Function

    ''' <summary>Opens the connection; the parameters are named p0, p1 and so on.</summary>
    Private Function NewCommand(ByVal connection As NpgsqlConnection, ByVal sql As String, ByVal parameters() As Object) As NpgsqlCommand
        Dim command As New NpgsqlCommand(sql, connection)
        For i As Integer = 0 To parameters.Length - 1
            command.Parameters.AddWithValue("p" & i, parameters(i))
        Next
        connection.Open()
        Return command
    End Function

    ''' <summary>Runs the action while the signed-in user lacks the rights, then gives them back.</summary>
    Public Sub WithoutRights(ByVal rights() As String, ByVal action As Action)
        Execute("DELETE FROM user_menu_rights WHERE user_code = 'U001' AND cmenu_uniqueid = ANY(@p0)", CObj(rights))
        Try
            action()
        Finally
            Execute("INSERT INTO user_menu_rights SELECT '1', 'U001', 'BB', 'S', unnest(@p0)", CObj(rights))
        End Try
    End Sub
End Module
