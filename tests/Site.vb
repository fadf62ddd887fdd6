Imports System.Data
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Web
Imports System.Web.Hosting

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Serializable because Host returns it from the site's application domain, so it crosses that
''' boundary as a copy.
''' </summary>
<Serializable>
Public Class Reply
    Public Status As Integer
    Public Location As String = ""
    Public Cookie As String = ""
    Public Body As String = ""
End Class

'Runs requests through Mono's ASP.NET runtime in the site's application domain.
Public Class Host
    Inherits MarshalByRefObject

    ''' <summary>
    ''' ASP.NET reads the request from this worker request and reports the response through it.
    ''' Status, Location and cookie land in Reply; the body goes to the writer given to the
    ''' constructor.
    ''' </summary>
    Private Class Request
        Inherits SimpleWorkerRequest
        Private ReadOnly pPath, pBody, pCookie As String
        Public ReadOnly Reply As New Reply

        Public Sub New(path As String, query As String, body As String, cookie As String, output As TextWriter)
            ' The base class takes the page relative to the application root, hence the trimmed
            ' slash; the overrides below report the full path.
            MyBase.New(path.TrimStart("/"c), query, output)
            pPath = path : pBody = body : pCookie = cookie
        End Sub

        Public Overrides Function GetFilePath() As String
            Return pPath
        End Function
        Public Overrides Function GetUriPath() As String
            Return pPath
        End Function
        Public Overrides Function GetPathInfo() As String
            Return ""
        End Function
        Public Overrides Function GetHttpVerbName() As String
            ' A body makes a POST, even an empty one; Nothing makes a GET.
            Return If(pBody Is Nothing, "GET", "POST")
        End Function
        Public Overrides Function GetKnownRequestHeader(index As Integer) As String
            ' The cookie goes with every request, the form headers only with a POST. The length
            ' counts UTF-8 bytes, the same encoding GetPreloadedEntityBody uses.
            If index = HeaderCookie Then Return pCookie
            If pBody Is Nothing Then Return Nothing
            If index = HeaderContentType Then Return "application/x-www-form-urlencoded"
            If index = HeaderContentLength Then Return Encoding.UTF8.GetByteCount(pBody).ToString()
            Return Nothing
        End Function
        Public Overrides Function GetPreloadedEntityBody() As Byte()
            Return If(pBody Is Nothing, Nothing, Encoding.UTF8.GetBytes(pBody))
        End Function
        Public Overrides Function IsEntireEntityBodyIsPreloaded() As Boolean
            Return True
        End Function
        Public Overrides Sub SendStatus(statusCode As Integer, statusDescription As String)
            Reply.Status = statusCode
        End Sub
        Public Overrides Sub SendKnownResponseHeader(index As Integer, value As String)
            SendUnknownResponseHeader(GetKnownResponseHeaderName(index), value)
        End Sub
        Public Overrides Sub SendUnknownResponseHeader(name As String, value As String)
            If name = "Location" Then Reply.Location = value
            ' Only name=value is kept, dropping attributes such as path. A later Set-Cookie in the
            ' same response replaces an earlier one.
            If name = "Set-Cookie" Then Reply.Cookie = value.Split(";"c)(0)
        End Sub
    End Class

    Public Function Process(path As String, query As String, body As String, cookie As String) As Reply
        Using output As New StringWriter
            Dim request As New Request(path, query, body, cookie, output)
            HttpRuntime.ProcessRequest(request)
            ' The callbacks above fill Reply during ProcessRequest; the body is read from the
            ' writer after it returns.
            request.Reply.Body = output.ToString()
            Return request.Reply
        End Using
    End Function

    'places a licence that the test builds into the application state that the pages read
    Public Sub License(branding As Boolean, disablePolling As Boolean, acs As Boolean, licensing As Boolean)
        ' Brands 1 and 2 are always enabled, and the ACS module is added only when asked.
        Dim lic As New HelpersAutoprov.XLicense.Lic With {.enableBranding = branding, .allowDisablePolling = disablePolling}
        lic.Brands.Add(New HelpersAutoprov.XLicense.LicBrand With {.BrandID = 1, .BrandName = "Brand One", .Enabled = True})
        lic.Brands.Add(New HelpersAutoprov.XLicense.LicBrand With {.BrandID = 2, .BrandName = "Brand Two", .Enabled = True})
        If acs Then lic.Modules.Add(HelpersAutoprov.XLicense.Enums.Modules.ACS_Provisioning)
        lic.Licensing.Enabled = licensing
        ' The context is built only to reach the application state. The licence stored under
        ' Application_License serves every later request until the next call replaces it.
        Dim context As New HttpContext(New SimpleWorkerRequest("", "", TextWriter.Null))
        context.Application("Application_License") = lic
    End Sub

    'runs SQL against the site's database through the site's own access, values as @p0, @p1, ...; returns the first column of each row
    Public Function Sql(text As String, ParamArray values() As Object) As List(Of String)
        ' Convert.ToString turns DBNull into an empty string and bits into True or False.
        Return HelpersAutoprov.v2.DB.Query(text, values).Rows.Cast(Of DataRow).Select(Function(r) Convert.ToString(r(0))).ToList()
    End Function
End Class

'A browser of the site: keeps the session cookie, reads forms and posts them back.
Public Class Browser
    ''' <summary>
    ''' One host serves all tests. The assembly attribute turns off parallel runs, so the shared
    ''' host and its application state are used by one test at a time.
    ''' </summary>
    Private Shared pHost As Host
    Public Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "site"))
    Public Cookie As String = ""
    Public Last As Reply

    Public Shared ReadOnly Property Site As Host
        Get
            If pHost Is Nothing Then
                ' The first access creates the site's application domain with Host loaded in it,
                ' and later calls on Site cross into that domain.
                pHost = CType(ApplicationHost.CreateApplicationHost(GetType(Host), "/", Root), Host)
                pHost.Process("/editor/builder/error.aspx", "", Nothing, "") 'starts the application
            End If
            Return pHost
        End Get
    End Property

    Public Shared Function NewGuid() As String
        Return Guid.NewGuid().ToString("N")
    End Function

    Public Shared Function NewAgent(type As HelpersObnorelPublic.Enums.AgentType, pageRights As String, adminRights As String) As String
        Dim agent As String = NewGuid()
        Site.Sql("INSERT INTO Agents VALUES (@p0, @p1, 'en', 1, '', @p2, @p3)", agent, CInt(type), pageRights, adminRights)
        Return agent
    End Function

    Public Function [Get](url As String, Optional body As String = Nothing) As Reply
        Dim parts() As String = url.Split({"?"c}, 2)
        Last = Site.Process(parts(0), If(parts.Length > 1, parts(1), ""), body, Cookie)
        If Last.Cookie <> "" Then Cookie = Last.Cookie
        Return Last
    End Function

    'signs in through the stand-in and opens the page
    Public Function SignIn(agent As String, page As String) As Reply
        ' Two requests are made. The sign-in URL answers with a redirect, whose Location is then
        ' opened with the cookie from the first reply. The page is URL-encoded, so its own ?sid=
        ' stays inside the page parameter.
        Return [Get]([Get]("/signin.axd?agent=" & agent & "&page=" & HttpUtility.UrlEncode(page)).Location)
    End Function

    'the value that the last page's form posts for a control of the content (Nothing where it posts none)
    Public Function Field(id As String) As String
        Dim value As String = Nothing
        ' ctl00$cph_01$ is the posted-name prefix of the content controls. TryGetValue leaves
        ' Nothing when the form has no such field.
        Form().TryGetValue("ctl00$cph_01$" & id, value)
        Return value
    End Function

    'the fields that the last page's form posts, by name
    Public Function Form() As Dictionary(Of String, String)
        Dim fields As New Dictionary(Of String, String)
        ' Only tags written "<input" plus a space are seen, and nameless and image inputs are
        ' skipped. A checkbox counts only when checked, and then posts "on"; other inputs post
        ' their value or an empty string. A repeated name keeps the later value.
        For Each input As Match In Regex.Matches(Last.Body, "<input ([^>]*)>")
            Dim a As Dictionary(Of String, String) = Attributes(input.Groups(1).Value)
            If a.ContainsKey("name") AndAlso a("type") <> "image" AndAlso (a("type") <> "checkbox" OrElse a.ContainsKey("checked")) Then
                fields(a("name")) = If(a("type") = "checkbox", "on", If(a.ContainsKey("value"), a("value"), ""))
            End If
        Next
        ' The name must be the first attribute, double-quoted. The value is that of the first
        ' option whose tag contains "selected", else of the first option; a select without options
        ' posts nothing.
        For Each list As Match In Regex.Matches(Last.Body, "<select name=""([^""]*)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
            Dim options As MatchCollection = Regex.Matches(list.Groups(2).Value, "<option ([^>]*)>")
            Dim chosen As Match = options.Cast(Of Match).FirstOrDefault(Function(o) o.Value.Contains("selected"))
            If chosen Is Nothing AndAlso options.Count > 0 Then chosen = options(0)
            If chosen IsNot Nothing Then fields(list.Groups(1).Value) = Attributes(chosen.Groups(1).Value)("value")
        Next
        Return fields
    End Function

    'posts the form back to the last page, with the given fields changed (by control ID; Nothing leaves one out)
    Public Function Post(page As String, changes As Dictionary(Of String, String)) As Reply
        ' Hidden fields go back unchanged. {"cbox_active", Nothing} removes
        ' ctl00$cph_01$cbox_active, so the box posts as unchecked, and the non-Nothing body makes
        ' Get send a POST.
        Dim fields As Dictionary(Of String, String) = Form()
        For Each change In changes
            Dim name As String = "ctl00$cph_01$" & change.Key
            If change.Value Is Nothing Then fields.Remove(name) Else fields(name) = change.Value
        Next
        Return [Get](page, String.Join("&", fields.Select(Function(f) HttpUtility.UrlEncode(f.Key) & "=" & HttpUtility.UrlEncode(f.Value))))
    End Function

    Private Shared Function Attributes(tag As String) As Dictionary(Of String, String)
        ' type starts empty so that Form can test it on inputs without one. Only double-quoted
        ' attributes are read, and values are HTML-decoded, so &#39; becomes an apostrophe.
        Dim a As New Dictionary(Of String, String) From {{"type", ""}}
        For Each m As Match In Regex.Matches(tag, "(\w+)=""([^""]*)""")
            a(m.Groups(1).Value) = HttpUtility.HtmlDecode(m.Groups(2).Value)
        Next
        Return a
    End Function
End Class
