Imports System.Web.UI

Namespace ASP
Public Class paginas_default_aspx
    Inherits System.Web.UI.Page

    Public Sub New()
        Me.AppRelativeVirtualPath = "~/Paginas/Default.aspx"
    End Sub

    ''' <summary>
    ''' Returning False turns off automatic wiring of Page_Load, so FrameworkInitialize attaches it.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        AddHandler Me.Load, AddressOf Page_Load
        Request.ValidateInput()
    End Sub

    ''' <summary>
    ''' Reads the user name and password that the sign-in page posts under its controls' names and
    ''' checks them against the forms credentials in web.config. The right pair gets the forms ticket
    ''' and a welcome; anything else goes back to the sign-in page.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim userName As String = Request.Form("txtNombreUsuario")
        If Not Global.System.Web.Security.FormsAuthentication.Authenticate(userName, Request.Form("txtContrasena")) Then
            Response.Redirect("~/Paginas/InicioSesion.aspx")
        End If
        Global.System.Web.Security.FormsAuthentication.SetAuthCookie(userName, False)
        Dim parser As IParserAccessor = Me
        parser.AddParsedSubObject(New LiteralControl("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf & "<head><title>BECOR - Electronic Enclosures Security System</title></head>" & vbCrLf & "<body>" & vbCrLf & "    <p>Bienvenido, " & Global.System.Web.HttpUtility.HtmlEncode(userName) & "</p>" & vbCrLf & "</body>" & vbCrLf & "</html>"))
    End Sub
End Class
End Namespace
