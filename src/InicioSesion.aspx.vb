Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
''' <summary>
''' Each Protected WithEvents field below is filled in by the build function of the same name while
''' the control tree is built, so the fields are Nothing until FrameworkInitialize has run.
''' </summary>
Public Class paginas_iniciosesion_aspx
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead

    Protected WithEvents lblNombreUsuario As Global.System.Web.UI.WebControls.Label

    Protected WithEvents txtNombreUsuario As Global.System.Web.UI.WebControls.TextBox

    Protected WithEvents lblContrasena As Global.System.Web.UI.WebControls.Label

    Protected WithEvents txtContrasena As Global.System.Web.UI.WebControls.TextBox

    Protected WithEvents login As Global.System.Web.UI.WebControls.Button

    Protected WithEvents loginForm As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' These three shared fields are set by the first instance's constructor and reused by every
    ''' later instance, so the string resource and dependency list are read only once per
    ''' application domain.
    ''' </summary>
    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    ''' <summary>
    ''' The virtual path must be set before the shared setup below, because
    ''' GetWrappedFileDependencies resolves the same app-relative path.
    ''' </summary>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/Paginas/InicioSesion.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' A one-element array holding only the page's own markup file, so edits to that file
            ' make the framework treat the page as out of date.
            Dim dependencies As String() = New String(0) {}
            dependencies(0) = "~/Paginas/InicioSesion.aspx"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' Server.ScriptTimeout is measured in seconds and is set on every instance, not only the
        ' first.
        Me.Server.ScriptTimeout = 30000000
    End Sub

    '''<summary>
    '''Propiedad Profile.
    '''</summary>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    ''' <summary>
    ''' Returning False stops the framework from binding handlers by naming convention, such as
    ''' Page_Load, so any handler for this page must be attached explicitly.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    '''<summary>
    '''Propiedad ApplicationInstance.
    '''</summary>
    Protected ReadOnly Property ApplicationInstance() As Global.System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property

    ''' <summary>
    ''' Builds the page title as a child literal, which the head control renders inside its title
    ''' element.
    ''' </summary>
    Private Function __BuildControl__control2() As HtmlTitle
        Dim ctrl As New HtmlTitle()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("BECOR - Electronic Enclosures Security System"))
        Return ctrl
    End Function

    Private Function __BuildControl__control3() As HtmlLink
        Dim ctrl As New HtmlLink()
        CType(ctrl, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
        ctrl.Href = "../App_Themes/Becor/Imagenes/favicon.ico"
        Return ctrl
    End Function

    Private Function __BuildControl__control4() As HtmlLink
        Dim ctrl As New HtmlLink()
        ctrl.Href = "../App_Themes/Becor/Becor.css"
        CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        Return ctrl
    End Function

    Private Function __BuildControl__control5() As HtmlLink
        Dim ctrl As New HtmlLink()
        CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        ctrl.Href = "../App_Themes/Becor/login/css/style.css"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        Return ctrl
    End Function

    Private Function __BuildControl__control6() As HtmlLink
        Dim ctrl As New HtmlLink()
        CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        ctrl.Href = "http://universal-ie6-css.googlecode.com/files/ie6.1.1.css"
        CType(ctrl, IAttributeAccessor).SetAttribute("media", "screen, projection")
        Return ctrl
    End Function

    ''' <summary>
    ''' Child order here is render order: title, icon link, theme stylesheet, login stylesheet, a
    ''' resource slice, the extra stylesheet link, then a closing literal.
    ''' </summary>
    Private Function __BuildControlHead1() As HtmlHead
        Dim ctrl As New HtmlHead("head")
        Head1 = ctrl
        ctrl.ID = "Head1"
        Dim title As HtmlTitle = __BuildControl__control2()
        Dim iconLink, themeLink, styleLink, ieLink As HtmlLink
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(title)
        iconLink = __BuildControl__control3()
        parser.AddParsedSubObject(iconLink)
        themeLink = __BuildControl__control4()
        parser.AddParsedSubObject(themeLink)
        styleLink = __BuildControl__control5()
        parser.AddParsedSubObject(styleLink)
        ' Takes 1828 characters of the shared string resource starting at offset 0; the True flag
        ' marks the text as ASCII-only.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 1828, True))
        ieLink = __BuildControl__control6()
        parser.AddParsedSubObject(ieLink)
        ' Emits the end marker of an HTML conditional comment right after the stylesheet link
        ' added above.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<![endif]-->" & vbCrLf & "    " & vbCrLf))
        Return ctrl
    End Function

    Private Function __BuildControllblNombreUsuario() As Label
        Dim ctrl As New Label()
        lblNombreUsuario = ctrl
        ' The skin is applied before ID and Text are set, so values set here win over any matching
        ' skin values.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblNombreUsuario"
        ctrl.Text = "Nombre de usuario"
        Return ctrl
    End Function

    Private Function __BuildControltxtNombreUsuario() As TextBox
        Dim ctrl As New TextBox()
        txtNombreUsuario = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtNombreUsuario"
        Return ctrl
    End Function

    Private Function __BuildControllblContrasena() As Label
        Dim ctrl As New Label()
        lblContrasena = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblContrasena"
        ctrl.Text = "Contraseña"
        Return ctrl
    End Function

    Private Function __BuildControltxtContrasena() As TextBox
        Dim ctrl As New TextBox()
        txtContrasena = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtContrasena"
        ' Password mode makes the box render as a masked input that does not echo its value back
        ' after a postback.
        ctrl.TextMode = TextBoxMode.Password
        Return ctrl
    End Function

    Private Function __BuildControllogin() As Button
        Dim ctrl As New Button()
        login = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "login"
        ctrl.Text = "Entrar"
        ' The button posts the form to Default.aspx instead of back to this page, so nothing in
        ' this class reads the entered user name or password.
        ctrl.PostBackUrl = "~/Paginas/Default.aspx"
        Return ctrl
    End Function

    ''' <summary>
    ''' Static markup literals are interleaved with the controls so the two label and text box pairs
    ''' end up in separate fieldset blocks, with the button after them.
    ''' </summary>
    Private Function __BuildControlloginForm() As HtmlForm
        Dim ctrl As New HtmlForm()
        loginForm = ctrl
        ctrl.ID = "loginForm"
        Dim userLabel As Label
        Dim userBox As TextBox
        Dim passwordLabel As Label
        Dim passwordBox As TextBox
        Dim loginButton As Button
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <fieldset id=""body"">" & vbCrLf & "                            <fieldset>" & vbCrLf & "                                "))
        userLabel = __BuildControllblNombreUsuario()
        parser.AddParsedSubObject(userLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        userBox = __BuildControltxtNombreUsuario()
        parser.AddParsedSubObject(userBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </fieldset>" & vbCrLf & "                            <fieldset>" & vbCrLf & "                                "))
        passwordLabel = __BuildControllblContrasena()
        parser.AddParsedSubObject(passwordLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        passwordBox = __BuildControltxtContrasena()
        parser.AddParsedSubObject(passwordBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                " & vbCrLf & "                            </fieldset>" & vbCrLf & "                            "))
        loginButton = __BuildControllogin()
        parser.AddParsedSubObject(loginButton)
        ' This slice continues the resource right where the head slice ended: 0 + 1828 = 1828, and
        ' it is 329 characters long.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1828, 329, False))
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the whole page as an ordered list of children: doctype and html opening, head, markup
    ''' slice, form, then the trailing markup slice.
    ''' </summary>
    Private Sub __BuildControlTree(ByVal __ctrl As paginas_iniciosesion_aspx)
        ' Culture is set up before any child control is created, so controls built afterwards see
        ' the page's culture.
        InitializeCulture()
        Dim head As HtmlHead
        Dim form As HtmlForm
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        head = __BuildControlHead1()
        parser.AddParsedSubObject(head)
        ' The slices are contiguous: 1828 + 329 = 2157, and 2157 + 529 = 2686, where the final
        ' 4768-character slice begins.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2157, 529, False))
        form = __BuildControlloginForm()
        parser.AddParsedSubObject(form)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2686, 4768, False))
    End Sub

    ''' <summary>
    ''' The order matters: the resource pointer must be set before building the tree, since every
    ''' resource-based literal reads from it.
    ''' </summary>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        ' Registers the markup file saved by the first constructor as a dependency of this page
        ' instance.
        AddWrappedFileDependencies(__fileDependencies)
        ' Turns on request validation, so reading form, query string or cookie values that look
        ' like markup or script raises an HttpRequestValidationException.
        Request.ValidateInput()
    End Sub

    ''' <summary>
    ''' Returns a fixed value that the framework uses to identify this page type's control layout.
    ''' </summary>
    Public Overrides Function GetTypeHashCode() As Integer
        Return -1907900922
    End Function

    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
