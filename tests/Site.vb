' Test helpers: a browser session on the running site (run.sh starts it) and the site's database.
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports MySqlConnector

''' <summary>A page as the browser got it: its HTML and the values its form would post.</summary>
Public Class WebPage
    Public Property Url As String
    Public Property Html As String
    Public Property Fields As New Dictionary(Of String, String)

    Private Shared ReadOnly Attr As New Regex("([\w:$\-]+)\s*=\s*""([^""]*)""", RegexOptions.Compiled)

    Private Shared Function Attributes(tag As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each m As Match In Attr.Matches(tag)
            d(m.Groups(1).Value) = WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        Return d
    End Function

    ''' <summary>Reads the form's fields as a browser would post them (no buttons).</summary>
    Public Sub New(url As String, html As String)
        Me.Url = url : Me.Html = html
        For Each m As Match In Regex.Matches(html, "<input\b[^>]*>", RegexOptions.IgnoreCase)
            Dim a = Attributes(m.Value)
            If Not a.ContainsKey("name") Then Continue For
            Dim type = If(a.ContainsKey("type"), a("type").ToLowerInvariant(), "text")
            Select Case type
                Case "submit", "button", "image", "file", "reset"
                Case "checkbox", "radio"
                    If a.ContainsKey("checked") Then Fields(a("name")) = If(a.ContainsKey("value"), a("value"), "on")
                Case Else
                    Fields(a("name")) = If(a.ContainsKey("value"), a("value"), "")
            End Select
        Next
        For Each m As Match In Regex.Matches(html, "<textarea\b([^>]*)>(.*?)</textarea>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim a = Attributes(m.Groups(1).Value)
            If a.ContainsKey("name") Then Fields(a("name")) = WebUtility.HtmlDecode(m.Groups(2).Value.TrimStart(ControlChars.Cr, ControlChars.Lf))
        Next
        For Each m As Match In Regex.Matches(html, "<select\b([^>]*)>(.*?)</select>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim a = Attributes(m.Groups(1).Value)
            If Not a.ContainsKey("name") Then Continue For
            Dim first As String = Nothing
            For Each o As Match In Regex.Matches(m.Groups(2).Value, "<option\b[^>]*>", RegexOptions.IgnoreCase)
                Dim oa = Attributes(o.Value)
                Dim v = If(oa.ContainsKey("value"), oa("value"), "")
                If first Is Nothing Then first = v
                If oa.ContainsKey("selected") Then first = v : Exit For
            Next
            If first IsNot Nothing Then Fields(a("name")) = first
        Next
    End Sub

    ''' <summary>The full form name of the control whose id ends in the given id (e.g. "btnSave").</summary>
    Public Function Name(id As String) As String
        For Each m As Match In Regex.Matches(Html, "name=""([^""]*)""", RegexOptions.IgnoreCase)
            Dim n = WebUtility.HtmlDecode(m.Groups(1).Value)
            If n = id OrElse n.EndsWith("$" & id) Then Return n
        Next
        Throw New Xunit.Sdk.XunitException("No field " & id & " on " & Url)
    End Function

    ''' <summary>Whether a desktop browser refuses to send the form with this field empty: a required-field
    ''' validator is bound to it in the page's script (pages carry it for Browser.AsDesktopBrowser).</summary>
    Public Function RequiresField(id As String) As Boolean
        Dim clientId = Name(id).Replace("$", "_")
        For Each m As Match In Regex.Matches(Html, "(\w+)\.controltovalidate = """ & Regex.Escape(clientId) & """")
            Dim validator = m.Groups(1).Value
            If Html.Contains(validator & ".evaluationfunction = ""RequiredFieldValidatorEvaluateIsValid""") AndAlso
               Not Html.Contains(validator & ".enabled = ""False""") Then Return True
        Next
        Return False
    End Function

    ''' <summary>The postback target (full UniqueID) of the n-th control whose id ends in the given id: a LinkButton, grid
    ''' command or AutoPostBack control as its script names it (__doPostBack('…'), or WebForm_PostBackOptions("…") for a
    ''' desktop browser; plain or HTML-encoded), or a button or image button by its form name.</summary>
    Public Function PostBackTarget(id As String, Optional nth As Integer = 0) As String
        Dim found As New List(Of String)
        For Each m As Match In Regex.Matches(WebUtility.HtmlDecode(Html), "['""]([\w$]*\$" & Regex.Escape(id) & ")\\?['""]")
            If Not found.Contains(m.Groups(1).Value) Then found.Add(m.Groups(1).Value)
        Next
        If nth >= found.Count Then Throw New Xunit.Sdk.XunitException("No postback target " & id & " #" & nth & " on " & Url)
        Return found(nth)
    End Function

    ''' <summary>The text of the page without tags, for looking up what the user reads.</summary>
    Public ReadOnly Property Text As String
        Get
            Dim t = Regex.Replace(Html, "<(script|style)\b.*?</\1>", " ", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            t = Regex.Replace(t, "<[^>]+>", " ")
            Return Regex.Replace(WebUtility.HtmlDecode(t), "\s+", " ")
        End Get
    End Property
End Class

''' <summary>A signed-in user's browser on the site.</summary>
Public Class Browser
    Public Shared ReadOnly BaseUrl As String = If(Environment.GetEnvironmentVariable("MLMS_BASE_URL"), "http://127.0.0.1:8080")
    Private ReadOnly _cookies As New CookieContainer
    Private ReadOnly _client, _clientWithoutRedirect As HttpClient

    Public Sub New(Optional userName As String = Nothing)
        _client = New HttpClient(New HttpClientHandler With {.CookieContainer = _cookies, .AllowAutoRedirect = True})
        _client.Timeout = TimeSpan.FromMinutes(3)
        _clientWithoutRedirect = New HttpClient(New HttpClientHandler With {.CookieContainer = _cookies, .AllowAutoRedirect = False})
        _clientWithoutRedirect.Timeout = TimeSpan.FromMinutes(3)
        If userName IsNot Nothing Then [Get]("/SignIn.aspx?user=" & userName)
    End Sub

    ''' <summary>Puts a user of the stand-in into a role, as its sign-in page does.</summary>
    Public Shared Sub AddToRole(userName As String, role As String)
        Call New Browser().Get("/SignIn.aspx?roleuser=" & userName & "&role=" & Uri.EscapeDataString(role))
    End Sub

    Private Function Read(resp As HttpResponseMessage) As WebPage
        Dim html = resp.Content.ReadAsStringAsync().Result
        If resp.StatusCode <> HttpStatusCode.OK Then
            Throw New Xunit.Sdk.XunitException(CInt(resp.StatusCode) & " at " & resp.RequestMessage.RequestUri.ToString() & vbLf & html)
        End If
        Return New WebPage(resp.RequestMessage.RequestUri.ToString(), html)
    End Function

    ''' <summary>From now on sends a desktop browser's User-Agent, so that pages carry their client-side form checks.</summary>
    Public Sub AsDesktopBrowser()
        _client.DefaultRequestHeaders.UserAgent.ParseAdd("Mozilla/5.0 (X11; Linux x86_64; rv:128.0) Gecko/20100101 Firefox/128.0")
    End Sub

    ''' <summary>The bytes and content type of a path of the site, e.g. a file a screen links to.</summary>
    Public Function Download(path As String) As Tuple(Of Byte(), String)
        Dim resp = _client.GetAsync(If(path.StartsWith("http"), path, BaseUrl & path)).Result
        Return Tuple.Create(resp.Content.ReadAsByteArrayAsync().Result, If(resp.Content.Headers.ContentType?.MediaType, ""))
    End Function

    ''' <summary>Opens a path of the site, e.g. "/Default.aspx?tabid=1&amp;mid=1&amp;ctl=Configuration".</summary>
    Public Function [Get](path As String) As WebPage
        Return Read(_client.GetAsync(If(path.StartsWith("http"), path, BaseUrl & path)).Result)
    End Function

    ''' <summary>What the site answers at a path as it is (status, headers such as a redirect's Location, content):
    ''' a redirect is not followed and any status is returned.</summary>
    Public Function GetWithoutRedirect(path As String) As HttpResponseMessage
        Return _clientWithoutRedirect.GetAsync(If(path.StartsWith("http"), path, BaseUrl & path)).Result
    End Function

    ''' <summary>Opens a module instance: its dashboard, or the control with the given key, as the site's links do.</summary>
    Public Function Open(moduleId As Integer, Optional key As String = "", Optional query As String = "") As WebPage
        Return [Get]("/Default.aspx?tabid=1&mid=" & moduleId & If(key = "", "", "&ctl=" & key) & query)
    End Function

    ''' <summary>Posts the page's form back with the given values set (ids or full names) and the button clicked.</summary>
    Public Function Post(page As WebPage, button As String, Optional values As IDictionary(Of String, String) = Nothing) As WebPage
        Return Read(_client.PostAsync(page.Url, New FormUrlEncodedContent(Form(page, button, values))).Result)
    End Function

    Private Shared Function Form(page As WebPage, button As String, values As IDictionary(Of String, String)) As Dictionary(Of String, String)
        Dim fields As New Dictionary(Of String, String)(page.Fields)
        If values IsNot Nothing Then
            For Each kv In values
                fields(If(kv.Key.StartsWith("__"), kv.Key, page.Name(kv.Key))) = kv.Value
            Next
        End If
        If button IsNot Nothing Then fields(page.Name(button)) = "x"
        Return fields
    End Function

    ''' <summary>Posts the form as a browser does with a file chosen in the file field (id), clicking the button
    ''' (or, with button Nothing, raising the __EVENTTARGET given in values).</summary>
    Public Function Upload(page As WebPage, fileField As String, fileName As String, content As Byte(), button As String,
                           Optional values As IDictionary(Of String, String) = Nothing) As WebPage
        Dim multipart As New MultipartFormDataContent()
        For Each kv In Form(page, button, values)
            multipart.Add(New StringContent(kv.Value), kv.Key)
        Next
        Dim file As New ByteArrayContent(content)
        file.Headers.ContentType = New Headers.MediaTypeHeaderValue(System.Web.MimeMapping.GetMimeMapping(fileName))
        multipart.Add(file, page.Name(fileField), fileName)
        Return Read(_client.PostAsync(page.Url, multipart).Result)
    End Function

    ''' <summary>Raises a postback event, as a LinkButton, a grid command or an AutoPostBack control does.</summary>
    Public Function PostBack(page As WebPage, target As String, Optional argument As String = "",
                             Optional values As IDictionary(Of String, String) = Nothing) As WebPage
        Dim v As New Dictionary(Of String, String)
        If values IsNot Nothing Then
            For Each kv In values : v(kv.Key) = kv.Value : Next
        End If
        v("__EVENTTARGET") = If(target.Contains("$"), target, page.Name(target))
        v("__EVENTARGUMENT") = argument
        Return Post(page, Nothing, v)
    End Function

    ''' <summary>Clicks the n-th LinkButton, button or AutoPostBack control whose id ends in the given id (see WebPage.PostBackTarget).</summary>
    Public Function Click(page As WebPage, id As String, Optional values As IDictionary(Of String, String) = Nothing,
                          Optional nth As Integer = 0) As WebPage
        Return PostBack(page, page.PostBackTarget(id, nth), "", values)
    End Function

    ''' <summary>Clicks the control id in the grid row that shows the cell text.</summary>
    Public Function ClickInRow(page As WebPage, cellText As String, id As String) As WebPage
        For Each r As Match In Regex.Matches(page.Html, "<tr\b(?:(?!<tr\b).)*?</tr>", RegexOptions.Singleline)
            If r.Value.Contains(">" & cellText & "<") Then Return PostBack(page, New WebPage(page.Url, r.Value).PostBackTarget(id))
        Next
        Throw New Xunit.Sdk.XunitException("No row " & cellText & " on " & page.Url)
    End Function
End Class

''' <summary>Values for a form, as Browser.Post, PostBack and Click take them.</summary>
Public Module FormValues
    ''' <summary>The values from pairs of field ids (or full names) and values, e.g. Values("txtName", "Ann", "chkActive", "on").</summary>
    Public Function Values(ParamArray idsAndValues As String()) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        For i = 0 To idsAndValues.Length - 1 Step 2 : d(idsAndValues(i)) = idsAndValues(i + 1) : Next
        Return d
    End Function
End Module

''' <summary>The site's database, for setting up and checking what the jobs store.</summary>
Public Module Db
    Public ReadOnly ConnectionString As String = If(Environment.GetEnvironmentVariable("MLMS_DB"),
        "Server=127.0.0.1;Port=3307;Database=mightylms;User ID=mlms;Password=mlms;")

    Private Function Command(cn As MySqlConnection, sql As String, args As Object()) As MySqlCommand
        Dim cmd As New MySqlCommand(sql, cn)
        For i = 0 To args.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, If(args(i), DBNull.Value))
        Next
        Return cmd
    End Function

    ''' <summary>Runs SQL whose values are @p0, @p1 … and returns the first column of the first row.</summary>
    Public Function Scalar(sql As String, ParamArray args As Object()) As Object
        Using cn As New MySqlConnection(ConnectionString)
            cn.Open()
            Dim v = Command(cn, sql, args).ExecuteScalar()
            Return If(v Is DBNull.Value, Nothing, v)
        End Using
    End Function

    Public Function Execute(sql As String, ParamArray args As Object()) As Integer
        Using cn As New MySqlConnection(ConnectionString)
            cn.Open()
            Return Command(cn, sql, args).ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>Scalar read as an Integer, e.g. a count or an id.</summary>
    Public Function ScalarInteger(sql As String, ParamArray args As Object()) As Integer
        Return CInt(Scalar(sql, args))
    End Function

    ''' <summary>Inserts a row of the real schema (column names and values in turn, values bound as @p0…) and returns its new id.</summary>
    Public Function Insert(table As String, ParamArray namesAndValues As Object()) As Integer
        Dim names As New List(Of String), values As New List(Of Object)
        For i = 0 To namesAndValues.Length - 1 Step 2
            names.Add(CStr(namesAndValues(i))) : values.Add(namesAndValues(i + 1))
        Next
        Dim params = Enumerable.Range(0, names.Count).Select(Function(n) "@p" & n)
        Return CInt(Scalar("INSERT INTO " & table & " (" & String.Join(", ", names) & ") VALUES (" &
                           String.Join(", ", params) & "); SELECT LAST_INSERT_ID()", values.ToArray()))
    End Function

    ''' <summary>A user in the stand-in's Users table (e-mail userName@example.com), made unless one of that name is
    ''' there already; returns its UserID. Roles: Browser.AddToRole.</summary>
    Public Function EnsureUser(userName As String, displayName As String, Optional firstName As String = Nothing,
                               Optional lastName As String = Nothing) As Integer
        Execute("INSERT IGNORE INTO Users (Username, FirstName, LastName, DisplayName, Email, IsSuperUser, CreatedOnDate) " &
                "VALUES (@p0, @p1, @p2, @p3, @p4, 0, NOW())", userName, firstName, lastName, displayName, userName & "@example.com")
        Return ScalarInteger("SELECT UserID FROM Users WHERE Username = @p0", userName)
    End Function

    ''' <summary>Writes a setting of a tab module, as the module's settings screens store it.</summary>
    Public Sub SetSetting(tabModuleId As Integer, name As String, value As String)
        Execute("INSERT INTO TabModuleSettings (TabModuleID, SettingName, SettingValue) VALUES (@p0, @p1, @p2) " &
                "ON DUPLICATE KEY UPDATE SettingValue = @p2", tabModuleId, name, value)
    End Sub
End Module
