Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

''' <summary>
''' A browser-like visitor of the started site (http://127.0.0.1:8080): keeps its cookies, does not
''' follow redirects, and posts a page's forms with its hidden fields.
''' </summary>
Public Class Site
    Public Const Base As String = "http://127.0.0.1:8080"

    Private ReadOnly client As HttpClient
    Private ReadOnly jar As New CookieContainer()
    Public Property Location As String
    Public Property Body As String
    Public Property Url As String
    ''' <summary>False to send no Referer header, as a browser that withholds it.</summary>
    Public Property SendsReferrer As Boolean = True

    Public Sub New()
        client = New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False, .CookieContainer = jar})
    End Sub

    ''' <summary>Gets a page, with the current page as referrer, as a followed link sends it.</summary>
    Public Function [Get](path As String) As String
        Dim request As New HttpRequestMessage(HttpMethod.Get, Base & path)
        If Url IsNot Nothing AndAlso SendsReferrer Then request.Headers.Referrer = New Uri(Url)
        Return Send(request)
    End Function

    ''' <summary>Follows redirects from path and returns the path the visitor ends on.</summary>
    Public Function Follow(path As String) As String
        [Get](path)
        While Location IsNot Nothing
            [Get](Location)
        End While
        Return New Uri(Url).PathAndQuery
    End Function

    ''' <summary>Posts the current page's form back with its hidden fields, the given fields and the button.</summary>
    Public Function Post(fields As IDictionary(Of String, String)) As String
        Dim form As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Body, "<input [^>]*type=""hidden""[^>]*>")
            form(Regex.Match(m.Value, "name=""([^""]+)""").Groups(1).Value) = WebUtility.HtmlDecode(Regex.Match(m.Value, "value=""([^""]*)""").Groups(1).Value)
        Next
        For Each kv In fields
            form(kv.Key) = kv.Value
        Next
        Dim action As String = WebUtility.HtmlDecode(Regex.Match(Body, "<form method=""post"" action=""([^""]*)""").Groups(1).Value)
        Dim request As New HttpRequestMessage(HttpMethod.Post, New Uri(New Uri(Url), action))
        request.Content = New FormUrlEncodedContent(form)
        If SendsReferrer Then request.Headers.Referrer = New Uri(Url)
        Return Send(request)
    End Function

    ''' <summary>What a browser sends for the checked box of that name: its value, or "on" without one.</summary>
    Public Function Checkbox(name As String) As String
        Dim m As Match = Regex.Match(Body, "name=""" & Regex.Escape(name) & """[^>]*?value=""([^""]*)""")
        Return If(m.Success, m.Groups(1).Value, "on")
    End Function

    Public ReadOnly Property Cookies As String
        Get
            Return jar.GetCookieHeader(New Uri(Base))
        End Get
    End Property

    Public Const Admin As String = "admin@callero.example"

    ''' <summary>Logs a contact in with control/login.aspx's myLogin; returns where it was sent.</summary>
    Public Function LogIn(email As String, password As String) As String
        Return SignIn("/control/login.aspx", "myLogin", email, password)
    End Function

    ''' <summary>Signs a site account in with the LoginUser control; returns where it was sent.</summary>
    Public Function LogInUser(userName As String, password As String) As String
        Return SignIn("/control/login.aspx?ReturnUrl=%2fcontrol%2fadmin.aspx", "LoginUser", userName, password)
    End Function

    Private Function SignIn(page As String, control As String, userName As String, password As String) As String
        [Get](page)
        Dim prefix As String = "ctl00$adminContentPlaceholder$" & control & "$"
        Post(New Dictionary(Of String, String) From {
            {prefix & "UserName", userName}, {prefix & "Password", password}, {prefix & "LoginButton", "Log In"}})
        Return Location
    End Function

    Private Function Send(request As HttpRequestMessage) As String
        Dim response As HttpResponseMessage = client.SendAsync(request).Result
        Location = If(response.Headers.Location Is Nothing, Nothing, New Uri(request.RequestUri, response.Headers.Location).PathAndQuery)
        Body = response.Content.ReadAsStringAsync().Result
        Url = request.RequestUri.ToString()
        Return Body
    End Function
End Class
