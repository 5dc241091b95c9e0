Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>
''' Starts the site with ./start.sh, as a user does, waits until nginx answers, and stops it after
''' the tests.
''' </summary>
Public Class Site
    Implements IDisposable

    ''' <summary>
    ''' Redirects are not followed, so tests can see the 302 and its Location header. Cookies are
    ''' not stored, so each request carries no ticket and any Set-Cookie header stays readable in
    ''' the response.
    ''' </summary>
    Public ReadOnly Client As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False, .UseCookies = False}) With {.BaseAddress = New Uri("http://127.0.0.1:8080")}
    Private ReadOnly start As Process

    Public Sub New()
        Dim root As New IO.DirectoryInfo(AppContext.BaseDirectory)
        ' Walks up from the test output folder until it reaches the folder that holds start.sh,
        ' which is also used as the working directory.
        Do Until IO.File.Exists(IO.Path.Combine(root.FullName, "start.sh"))
            root = root.Parent
        Loop
        start = Process.Start(New ProcessStartInfo(IO.Path.Combine(root.FullName, "start.sh")) With {.WorkingDirectory = root.FullName})
        ' 240 tries at 500 ms each allows about two minutes. While the server is still coming up,
        ' failed connections surface through .Result as AggregateException and are retried.
        For i = 1 To 240
            Try
                If Client.GetAsync("/Paginas/InicioSesion.aspx").Result.StatusCode = HttpStatusCode.OK Then Return
            Catch ex As AggregateException
            End Try
            Threading.Thread.Sleep(500)
        Next
        ' The started processes are stopped before throwing, because a fixture whose constructor
        ' throws is never disposed.
        Dispose()
        Throw New TimeoutException("./start.sh did not serve the sign-in page.")
    End Sub

    ''' <summary>Posts the sign-in page's form, with its hidden fields, to the page its button names.</summary>
    Public Function SignIn(userName As String, password As String) As HttpResponseMessage
        Dim html = Client.GetStringAsync("/Paginas/InicioSesion.aspx").Result
        ' Collects the page's hidden fields so the post looks like a browser's. The pattern
        ' expects attributes in the order type, name, id, value. Values are HTML-decoded so they
        ' are posted as raw text.
        Dim fields = Regex.Matches(html, "<input type=""hidden"" name=""([^""]+)"" id=""[^""]+"" value=""([^""]*)""").ToDictionary(Function(m) m.Groups(1).Value, Function(m) WebUtility.HtmlDecode(m.Groups(2).Value))
        fields("txtNombreUsuario") = userName
        fields("txtContrasena") = password
        fields("login") = "Entrar"
        ' Default.aspx is the page the sign-in button posts to, as the first test checks.
        Return Client.PostAsync("/Paginas/Default.aspx", New FormUrlEncodedContent(fields)).Result
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Passing True kills the whole process tree, including whatever start.sh launched.
        start.Kill(True)
        start.WaitForExit()
    End Sub
End Class

''' <summary>
''' The class fixture makes every test in this class share one Site, so the server starts only once.
''' </summary>
Public Class SiteTests
    Implements IClassFixture(Of Site)

    Private ReadOnly site As Site

    Public Sub New(site As Site)
        Me.site = site
    End Sub

    <Fact>
    Public Sub SignInPageShowsFormWithResourceMarkupInPlace()
        Dim html = site.Client.GetStringAsync("/Paginas/InicioSesion.aspx").Result
        Assert.Matches("<!--\[if lte IE 6\]>\s*<link [^>]*ie6\.1\.1\.css", html)
        Assert.Matches("</head>\s*<body>\s*<form [^>]*id=""loginForm""", html)
        Assert.Matches("<input type=""text"" name=""txtNombreUsuario""", html)
        Assert.Matches("<input type=""password"" name=""txtContrasena""", html)
        Assert.Matches("<input type=""submit"" name=""login"" value=""Entrar""[^>]*Default\.aspx[^>]*/>\s*</fieldset>", html)
        Assert.EndsWith("</html>", html.TrimEnd())
    End Sub

    <Fact>
    Public Sub RequestValidationRefusesMarkupPostedToSignInPage()
        Dim response = site.Client.PostAsync("/Paginas/InicioSesion.aspx", New FormUrlEncodedContent(New Dictionary(Of String, String) From {{"txtNombreUsuario", "<b>x"}})).Result
        ' Request validation rejects the posted markup with a 500, and the exception name appears
        ' in the body.
        Assert.Equal(HttpStatusCode.InternalServerError, response.StatusCode)
        Assert.Contains("HttpRequestValidationException", response.Content.ReadAsStringAsync().Result)
    End Sub

    <Fact>
    Public Sub RightAccountGetsTicketAndWelcome()
        Dim response = site.SignIn("admin", "becor")
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Assert.Contains(response.Headers.GetValues("Set-Cookie"), Function(c) c.StartsWith(".MONOAUTH="))
        Assert.Contains("Bienvenido, admin", response.Content.ReadAsStringAsync().Result)
    End Sub

    <Theory>
    <InlineData("admin", "mala")>
    <InlineData("nadie", "becor")>
    <InlineData("", "")>
    <InlineData(Nothing, Nothing)>
    Public Sub AnythingElseGoesBackToSignInPage(userName As String, password As String)
        ' Nothing sends a plain GET with no form fields, so Page_Load reads no name or password.
        Dim response = If(userName Is Nothing, site.Client.GetAsync("/Paginas/Default.aspx").Result, site.SignIn(userName, password))
        Assert.Equal(HttpStatusCode.Redirect, response.StatusCode)
        Assert.Equal("/Paginas/InicioSesion.aspx", response.Headers.Location.OriginalString)
        ' The redirect ends the response before SetAuthCookie runs, so a failed sign-in gets no
        ' ticket.
        Assert.False(response.Headers.Contains("Set-Cookie"))
    End Sub
End Class
