Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Npgsql

''' <summary>
''' Reaches the screen served by host/run.sh as a browser does (a cookie container, the form posted
''' back with its fields), and its database with the connection string of src/web.config.
''' </summary>
Public Class Site
    Public Shared ReadOnly BaseUrl As String = If(Environment.GetEnvironmentVariable("PRELIM_URL"), "http://127.0.0.1:8080")
    Public Shared ReadOnly WebRoot As String = FindWebRoot()
    Public Const DateFormat As String = "dd/MM/yyyy hh:mm:ss tt"
    Private Shared ReadOnly Culture As New Globalization.CultureInfo("en-US")
    Private ReadOnly _client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer})
    Private _url As String

    Private Shared Function FindWebRoot() As String
        Dim folder As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until File.Exists(Path.Combine(folder.FullName, "src", "web.config"))
            folder = folder.Parent
        Loop
        Return Path.Combine(folder.FullName, "src")
    End Function

    Public Shared Function Setting(ByVal name As String) As String
        Dim config = XDocument.Load(Path.Combine(WebRoot, "web.config"))
        Return config.Descendants("add").First(Function(e) e.@name = name OrElse e.@key = name).Attributes().Last().Value
    End Function

    Public Shared Function FormatDate(ByVal value As Date) As String
        Return value.ToString(DateFormat, Culture)
    End Function

    ''' <summary>Runs SQL with parameters @p0, @p1, ... and returns the first column of the first row.</summary>
    Public Shared Function Sql(ByVal text As String, ByVal ParamArray values() As Object) As Object
        Using connection As New NpgsqlConnection(Setting("HIS"))
            connection.Open()
            Using command As New NpgsqlCommand(text, connection)
                For i As Integer = 0 To values.Length - 1
                    command.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
                Next
                Return command.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>A new patient and admission by doctor D_T1; returns the patient and IP numbers.</summary>
    Public Shared Function SeedAdmission(ByVal name As String, ByVal gender As String, ByVal years As Integer?, ByVal months As Integer, ByVal days As Integer, ByVal room As String) As String()
        Dim ptNo As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Sql("INSERT INTO DOCTOR VALUES ('D_T1', 'Asha Rao'), ('D_T2', 'Vikram Shah') ON CONFLICT DO NOTHING")
        Sql("INSERT INTO ROOM VALUES ('R_T1', 'Room T1') ON CONFLICT DO NOTHING")
        Sql("INSERT INTO PATIENT VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", ptNo, name, gender, years, months, days)
        Sql("INSERT INTO ADMISSION VALUES (@p0, @p1, 'D_T1', '2026-12-01 09:30:00', 'Ward 3', 'Deluxe', @p2, 'B-7')", "I" & ptNo, ptNo, room)
        Return {ptNo, "I" & ptNo}
    End Function

    Public Shared Function EntryCount(ByVal ptNo As String) As Long
        Return CLng(Sql("SELECT COUNT(*) FROM PRELIM_DEATH_ENTRY WHERE PT_NO = @p0", ptNo))
    End Function

    Public Function GetPage(ByVal url As String) As HttpResponseMessage
        Return _client.GetAsync(BaseUrl & url).Result
    End Function

    Public Sub SignIn(Optional ByVal userCode As String = "U_T1")
        GetPage("/SignIn.aspx?UserCode=" & userCode & "&OutletCode=OU_T1&HoCode=HO_T1")
    End Sub

    ''' <summary>Opens the screen for the admission, as the hospital system's other screens do.</summary>
    Public Function Open(ByVal ptNo As String, ByVal ipNo As String) As String
        _url = BaseUrl & "/NS/PrelimDeathEntry.aspx?Pt_No=" & ptNo & "&IpNo=" & ipNo & "&AdmitDate=01/12/2026&DoCode=D_T1&CallFrom=NS"
        Return _client.GetStringAsync(_url).Result
    End Function

    ''' <summary>
    ''' Posts the page's form back as a browser does when Save is clicked, with the fields changed
    ''' as (name, value) pairs; a value of Nothing leaves the field out, as an unticked box.
    ''' </summary>
    Public Function Save(ByVal page As String, ByVal ParamArray changes() As String) As String
        Dim fields As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(page, "<input\b[^>]*>")
            Dim attributes = Regex.Matches(input.Value, "(\w+)=""([^""]*)""").Cast(Of Match)().ToDictionary(Function(m) m.Groups(1).Value, Function(m) WebUtility.HtmlDecode(m.Groups(2).Value))
            If Not attributes.ContainsKey("name") OrElse {"submit", "button"}.Contains(attributes("type")) Then Continue For
            If attributes("type") = "checkbox" Then
                If input.Value.Contains("checked") Then fields(attributes("name")) = "on"
            Else
                fields(attributes("name")) = If(attributes.ContainsKey("value"), attributes("value"), "")
            End If
        Next
        For i As Integer = 0 To changes.Length - 1 Step 2
            fields.Remove(changes(i))
            If changes(i + 1) IsNot Nothing Then fields(changes(i)) = changes(i + 1)
        Next
        fields("btSave") = "Save[Alt+S]"
        Dim action As String = WebUtility.HtmlDecode(Regex.Match(page, "<form [^>]*action=""([^""]*)""").Groups(1).Value)
        Dim response = _client.PostAsync(New Uri(New Uri(_url), action), New FormUrlEncodedContent(fields)).Result
        Return response.Content.ReadAsStringAsync().Result
    End Function

    ''' <summary>The value attribute of the input with this id; Nothing when it has none.</summary>
    Public Shared Function ValueOf(ByVal page As String, ByVal id As String) As String
        Dim input As String = Regex.Match(page, "<input[^>]*id=""" & id & """[^>]*>").Value
        Dim value As Match = Regex.Match(input, "value=""([^""]*)""")
        Return If(value.Success, WebUtility.HtmlDecode(value.Groups(1).Value), Nothing)
    End Function

    Public Shared Function TextOf(ByVal page As String, ByVal id As String) As String
        Return Regex.Match(page, "<div id=""" & id & """[^>]*>(.*?)</div>", RegexOptions.Singleline).Groups(1).Value
    End Function
End Class
