' Builds and renders the user-management page. The page has a header block of station data, a
' read-only consultation panel, and an editing panel that starts hidden and holds name, nickname,
' password, despachador and option-list fields. The first constructor call loads resources that
' all instances share. FrameworkInitialize then builds the control tree, and at render time two
' delegates write the surrounding HTML and place each child control by its position in the tree.
' Rendering also queries the database for the signed-in user's authorized option codes and writes
' only the menu entries those codes unlock, and requests run through the classic-ASP compatibility
' path.
Imports coves
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class usuarios_usuario_aspx
    Inherits coves.usuario
    Implements System.Web.IHttpAsyncHandler

    ''' <summary>
    ''' Shared by every instance and set by the first constructor call, so the resource read and the
    ''' dependency list are built once per application domain.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Holds the string resource from which CreateResourceBasedLiteralControl and
    ''' WriteUTF8ResourceString take slices by offset and length; FrameworkInitialize points each
    ''' instance at it before building the tree.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' List of files the page depends on, attached to every instance in FrameworkInitialize so the
    ''' framework can react when any of them changes.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        ' Set first, so that anything resolving app-relative paths for this page sees the right
        ' location.
        Me.AppRelativeVirtualPath = "~/usuarios/usuario.aspx"
        ' Only the first instance fills the shared fields; later instances reuse what is already
        ' stored.
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' Declared with upper bound 7, which gives eight slots (indexes 0 through 7) because
            ' VB array bounds are inclusive.
            Dim dependencies(7) As String
            dependencies(0) = "~/usuarios/usuario.aspx"
            dependencies(1) = "~/comunes/salir.aspx"
            dependencies(2) = "~/comunes/salir.aspx.vb"
            dependencies(3) = "~/usuarios/usuario.aspx.vb"
            dependencies(4) = "~/comunes/title.asp"
            dependencies(5) = "~/comunes/menu_arriba.aspx"
            dependencies(6) = "~/comunes/arriba.asp"
            dependencies(7) = "~/comunes/session_coves.asp"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            ' The flag is raised only after both shared fields are filled.
            __initialized = True
        End If
        ' Applied to each request this instance serves, not stored in shared state.
        Server.ScriptTimeout = 30000000
        ' Compatibility mode sends requests through AspCompatBeginProcessRequest below, which runs
        ' the page on a single-threaded apartment thread as classic ASP components expect.
        Me.AspCompatMode = True
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            ' Returning False stops the framework from binding methods such as Page_Load by name,
            ' so any page handler must be attached explicitly.
            Return False
        End Get
    End Property

    <DebuggerNonUserCode()>
    Private Function __BuildControlMensaje() As BunnyBear.msgBox
        ' This message control becomes the form's first child, which __Renderforma writes as
        ' Controls(0).
        Dim ctrl As New BunnyBear.msgBox()
        Me.Mensaje = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Mensaje"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlTitulo() As Label
        Dim ctrl As New Label()
        Me.Titulo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Titulo"
        Dim parser As IParserAccessor = ctrl
        ' The literal text becomes the label's content because it is added as a parsed child
        ' rather than through Text.
        parser.AddParsedSubObject(New LiteralControl("Manejo de Usuarios"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCNumUsuarioCoves() As TextBox
        Dim ctrl As New TextBox()
        Me.CNumUsuarioCoves = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CNumUsuarioCoves"
        ' An invisible control is not sent to the browser, so this box's value can only come from
        ' server code, not from a posted form field.
        ctrl.Visible = False
        ctrl.Columns = 1
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCClaveAntiguaReal() As TextBox
        Dim ctrl As New TextBox()
        Me.CClaveAntiguaReal = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CClaveAntiguaReal"
        ctrl.Columns = 1
        ' Hidden like CNumUsuarioCoves, so only server code can read or write its value.
        ctrl.Visible = False
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLUsuario() As Label
        Dim ctrl As New Label()
        Me.LUsuario = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LUsuario"
        ctrl.CssClass = "Labels"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLRazonSocial() As Label
        Dim ctrl As New Label()
        Me.LRazonSocial = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LRazonSocial"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLSiglas() As Label
        Dim ctrl As New Label()
        Me.LSiglas = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LSiglas"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLRFC() As Label
        Dim ctrl As New Label()
        Me.LRFC = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LRFC"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLClavePemex() As Label
        Dim ctrl As New Label()
        Me.LClavePemex = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LClavePemex"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLNombre() As Label
        Dim ctrl As New Label()
        Me.LNombre = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LNombre"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLSobreNombre() As Label
        Dim ctrl As New Label()
        Me.LSobreNombre = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ' Set as a raw attribute, so it is written to the markup as given rather than merged with
        ' the Font settings.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
        ctrl.ID = "LSobreNombre"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLManejoAutoservicio() As Label
        Dim ctrl As New Label()
        Me.LManejoAutoservicio = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LManejoAutoservicio"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnOpcionesAutorizadas() As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        Me.BtnOpcionesAutorizadas = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
        ctrl.ID = "BtnOpcionesAutorizadas"
        ' With type=button the click does not submit the form; it only runs the client function
        ' ver with arguments 'T1' and 3.
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "ver('T1',3);")
        ctrl.Value = "Opciones Autorizadas"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.Name = "BtnOpcionesAutorizadas"
        ' Set as a raw attribute, so it appears in the markup under this exact name.
        CType(ctrl, IAttributeAccessor).SetAttribute("CssClass", "BtnTransparente")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnEliminar() As Button
        Dim ctrl As New Button()
        Me.BtnEliminar = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnEliminar"
        ctrl.Width = New Unit(80.0, UnitType.Pixel)
        ctrl.Text = "Eliminar"
        ' With validation off, Eliminar posts back even when field validators on the page would
        ' fail.
        ctrl.CausesValidation = False
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnModificar() As Button
        Dim ctrl As New Button()
        Me.BtnModificar = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnModificar"
        ctrl.Width = New Unit(80.0, UnitType.Pixel)
        ' Unlike BtnEliminar, Modificar keeps the default CausesValidation, so validators run
        ' before its click is processed.
        ctrl.Text = "Modificar"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnSalir() As Button
        Dim ctrl As New Button()
        Me.BtnSalir = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnSalir"
        ctrl.Width = New Unit(80.0, UnitType.Pixel)
        ctrl.Text = "Salir"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlOpcionesAutC() As ListBox
        Dim ctrl As New ListBox()
        Me.OpcionesAutC = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "OpcionesAutC"
        ' Shows 15 lines at once; longer lists scroll.
        ctrl.Rows = 15
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlPanelConsulta() As Panel
        Dim ctrl As New Panel()
        Me.PanelConsulta = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "PanelConsulta"
        Dim ctlNombre, ctlSobreNombre, ctlManejoAutoservicio As Label
        Dim ctlOpcionesAutorizadas As HtmlInputButton
        Dim ctlEliminar, ctlModificar, ctlSalir As Button
        Dim ctlOpcionesAutC As ListBox
        Dim parser As IParserAccessor
        ' The panel fills the full width of its cell; it is not hidden, so it renders by default.
        ctrl.Width = New Unit(100.0, UnitType.Percentage)
        parser = ctrl
        ' Resource slices are consecutive: each offset plus its length gives the next offset used,
        ' for example 0+278=278 and 278+715=993, which is where PanelModificacion starts. Editing
        ' one slice's length therefore shifts every later offset in the page.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 278, True))
        ctlNombre = __BuildControlLNombre()
        parser.AddParsedSubObject(ctlNombre)
        ' Closes the name cell and opens the cell that holds the nickname label; the tabs only
        ' indent the HTML.
        parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD>Usuario</TD>" & vbCrLf &
            StrDup(12, vbTab) & "<TD>" & vbCrLf & StrDup(13, vbTab)))
        ctlSobreNombre = __BuildControlLSobreNombre()
        parser.AddParsedSubObject(ctlSobreNombre)
        parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(11, vbTab) & "</TR>" & vbCrLf &
            StrDup(11, vbTab) & "<TR>" & vbCrLf &
            StrDup(12, vbTab) & "<TD>Manejo Autoservicio</TD>" & vbCrLf &
            StrDup(12, vbTab) & "<TD colspan=""3"">" & vbCrLf & StrDup(13, vbTab)))
        ctlManejoAutoservicio = __BuildControlLManejoAutoservicio()
        parser.AddParsedSubObject(ctlManejoAutoservicio)
        parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(11, vbTab) & "</TR>" & vbCrLf &
            StrDup(11, vbTab) & "<TR>" & vbCrLf &
            StrDup(12, vbTab) & "<TD colSpan=""4"">" & vbCrLf &
            StrDup(13, vbTab) & "<HR>" & vbCrLf &
            StrDup(12, vbTab) & "</TD>" & vbCrLf &
            StrDup(11, vbTab) & "</TR>" & vbCrLf &
            StrDup(11, vbTab) & "<TR>" & vbCrLf &
            StrDup(12, vbTab) & "<TD colSpan=""2"" align=""middle"">" & vbCrLf & StrDup(13, vbTab)))
        ctlOpcionesAutorizadas = __BuildControlBtnOpcionesAutorizadas()
        parser.AddParsedSubObject(ctlOpcionesAutorizadas)
        parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD colSpan=""2"">" & vbCrLf & StrDup(13, vbTab)))
        ctlEliminar = __BuildControlBtnEliminar()
        parser.AddParsedSubObject(ctlEliminar)
        parser.AddParsedSubObject(New LiteralControl("&nbsp;" & vbCrLf & StrDup(13, vbTab)))
        ctlModificar = __BuildControlBtnModificar()
        parser.AddParsedSubObject(ctlModificar)
        parser.AddParsedSubObject(New LiteralControl("&nbsp;" & vbCrLf & StrDup(13, vbTab)))
        ctlSalir = __BuildControlBtnSalir()
        parser.AddParsedSubObject(ctlSalir)
        ' Second slice, starting at 278, which is where the first slice ended.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(278, 715, True))
        ctlOpcionesAutC = __BuildControlOpcionesAutC()
        ' The authorized-options list box is the last control in this panel; the closing literal
        ' after it ends the nested tables opened by the resource slices.
        parser.AddParsedSubObject(ctlOpcionesAutC)
        parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(14, vbTab) & "</TR>" & vbCrLf &
            StrDup(13, vbTab) & "</TABLE>" & vbCrLf &
            StrDup(12, vbTab) & "</TD>" & vbCrLf &
            StrDup(11, vbTab) & "</TR>" & vbCrLf &
            StrDup(10, vbTab) & "</TABLE>" & vbCrLf &
            StrDup(9, vbTab) & "</TD>" & vbCrLf &
            StrDup(8, vbTab) & "</TR>" & vbCrLf &
            StrDup(7, vbTab) & "</TABLE>" & vbCrLf & StrDup(6, vbTab)))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCNombre() As TextBox
        Dim ctrl As New TextBox()
        Me.CNombre = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CNombre"
        ctrl.Columns = 30
        ' Columns sets the display width and MaxLength caps typing at 30 characters in the
        ' browser.
        ctrl.MaxLength = 30
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlVNombre() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        Me.VNombre = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VNombre"
        ' Fails when CNombre is empty or holds only whitespace, because the value is trimmed
        ' before it is compared.
        ctrl.ControlToValidate = "CNombre"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlRENombre() As RegularExpressionValidator
        Dim ctrl As New RegularExpressionValidator()
        Me.RENombre = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RENombre"
        ctrl.ControlToValidate = "CNombre"
        ctrl.ErrorMessage = "Error"
        ' The expression must match the whole value, and empty input is skipped, so an empty name
        ' passes here and is caught only by VNombre. For example, "Ana López" passes, but "Ana;"
        ' fails because ';' is not in the character class.
        ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCSobreNombreCoves() As TextBox
        Dim ctrl As New TextBox()
        Me.CSobreNombreCoves = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CSobreNombreCoves"
        ctrl.Columns = 30
        ' Display width is 30, but input stops at 15 characters.
        ctrl.MaxLength = 15
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlVSobreNombre() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        Me.VSobreNombre = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VSobreNombre"
        ' Same pairing as the name field: VSobreNombre rejects empty input and RESobreNombre
        ' checks the characters.
        ctrl.ControlToValidate = "CSobreNombreCoves"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlRESobreNombre() As RegularExpressionValidator
        Dim ctrl As New RegularExpressionValidator()
        Me.RESobreNombre = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RESobreNombre"
        ctrl.ControlToValidate = "CSobreNombreCoves"
        ctrl.ErrorMessage = "Error"
        ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlchkManejoAutoservicio() As CheckBox
        Dim ctrl As New CheckBox()
        Me.chkManejoAutoservicio = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "chkManejoAutoservicio"
        ' Toggling the box posts the form at once; a CheckBox does not run validators by default,
        ' so the post goes through even with invalid fields.
        ctrl.AutoPostBack = True
        ctrl.Text = "Manejo Autoservicio"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCNumDespachador() As DropDownList
        Dim ctrl As New DropDownList()
        Me.CNumDespachador = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CNumDespachador"
        ctrl.DataTextField = "Nombre"
        ' Any data bound to this list must have columns named Nombre and NumDespachador, or
        ' DataBind fails when it tries to read them.
        ctrl.DataValueField = "NumDespachador"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnRestablecerContraseña() As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        Me.BtnRestablecerContraseña = ctrl
        ctrl.ID = "BtnRestablecerContraseña"
        ' Client-only button like BtnOpcionesAutorizadas, but it calls ver with 'T2' and 4.
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "ver('T2',4);")
        ctrl.Value = "Restablecer Contraseña"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.Name = "BtnRestablecerContraseña"
        CType(ctrl, IAttributeAccessor).SetAttribute("CssClass", "BtnTransparente")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlButton1() As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        Me.Button1 = ctrl
        ctrl.ID = "Button1"
        ' Same caption as BtnOpcionesAutorizadas, but it calls ver with 'T2' and 5 inside the
        ' editing panel.
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "ver('T2',5);")
        ctrl.Value = "Opciones Autorizadas"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.Name = "BtnOpcionesAutorizadas"
        CType(ctrl, IAttributeAccessor).SetAttribute("CssClass", "BtnTransparente")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCClave2() As TextBox
        Dim ctrl As New TextBox()
        Me.CClave2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CClave2"
        ctrl.Columns = 20
        ctrl.MaxLength = 30
        ' In password mode the browser masks input and the value is not written back when the page
        ' renders again, so after a postback this box is empty.
        ctrl.TextMode = TextBoxMode.Password
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlREClave2() As RegularExpressionValidator
        Dim ctrl As New RegularExpressionValidator()
        Me.REClave2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "REClave2"
        ctrl.ControlToValidate = "CClave2"
        ctrl.ErrorMessage = "Error"
        ' Empty input skips this check, so a blank password passes REClave2; only the compare
        ' validators tie the two boxes together.
        ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCompareValidator2() As CompareValidator
        Dim ctrl As New CompareValidator()
        Me.CompareValidator2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CompareValidator2"
        ctrl.ControlToValidate = "CClave2"
        ctrl.ErrorMessage = "ERROR"
        ' The two compare validators check each box against the other. A compare validator skips
        ' its own empty box, so with CClave2="abc" and CClave3="" only this validator runs: it
        ' compares "abc" with "" and fails.
        ctrl.ControlToCompare = "CClave3"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCClave3() As TextBox
        Dim ctrl As New TextBox()
        Me.CClave3 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CClave3"
        ctrl.Columns = 20
        ctrl.MaxLength = 30
        ctrl.TextMode = TextBoxMode.Password
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlREClave3() As RegularExpressionValidator
        Dim ctrl As New RegularExpressionValidator()
        Me.REClave3 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "REClave3"
        ctrl.ControlToValidate = "CClave3"
        ctrl.ErrorMessage = "Error"
        ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlComparevalidator3() As CompareValidator
        Dim ctrl As New CompareValidator()
        Me.Comparevalidator3 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Comparevalidator3"
        ctrl.ControlToValidate = "CClave3"
        ctrl.ErrorMessage = "ERROR"
        ' Mirror of CompareValidator2. With CClave2="" and CClave3="abc", this is the only compare
        ' validator that runs, and it fails.
        ctrl.ControlToCompare = "CClave2"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlOpcionesDisp() As HtmlSelect
        Dim ctrl As New HtmlSelect()
        Me.OpcionesDisp = ctrl
        ctrl.ID = "OpcionesDisp"
        ' Multiple selection lets the browser post every selected value under this field name, not
        ' just the first.
        ctrl.Multiple = True
        ctrl.Size = 15
        ctrl.Name = "OpcionesDisp"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlOpcionesAut() As HtmlSelect
        Dim ctrl As New HtmlSelect()
        Me.OpcionesAut = ctrl
        ctrl.ID = "OpcionesAut"
        ctrl.Multiple = True
        ctrl.Size = 15
        ctrl.Name = "OpcionesAut"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnGuardar() As Button
        Dim ctrl As New Button()
        Me.BtnGuardar = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnGuardar"
        ctrl.Width = New Unit(80.0, UnitType.Pixel)
        ' Guardar keeps default validation, so the name, nickname and password validators must all
        ' pass before its click is handled.
        ctrl.Text = "Guardar"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnSalir2() As Button
        Dim ctrl As New Button()
        Me.BtnSalir2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnSalir2"
        ctrl.Width = New Unit(80.0, UnitType.Pixel)
        ctrl.Text = "Salir"
        ' Validation is off so the user can leave the editing panel while its fields are still
        ' invalid.
        ctrl.CausesValidation = False
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlPanelModificacion() As Panel
        Dim ctrl As New Panel()
        Me.PanelModificacion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "PanelModificacion"
        Dim ctlNombre As TextBox
        Dim ctlButton1 As HtmlInputButton
        Dim ctlClave2 As TextBox
        Dim ctlREClave2 As RegularExpressionValidator
        Dim ctlCompare2 As CompareValidator
        Dim ctlClave3 As TextBox
        Dim ctlREClave3 As RegularExpressionValidator
        Dim ctlCompare3 As CompareValidator
        Dim ctlOpcionesDisp, ctlOpcionesAut As HtmlSelect
        Dim ctlGuardar As Button
        Dim ctlVNombre As RequiredFieldValidator
        Dim ctlSalir2 As Button
        Dim ctlRENombre As RegularExpressionValidator
        Dim ctlSobreNombre As TextBox
        Dim ctlVSobreNombre As RequiredFieldValidator
        Dim ctlRESobreNombre As RegularExpressionValidator
        Dim ctlManejoAutoservicio As CheckBox
        Dim ctlDespachador As DropDownList
        Dim ctlRestablecer As HtmlInputButton
        Dim parser As IParserAccessor
        ctrl.Width = New Unit(100.0, UnitType.Percentage)
        ' Starts hidden. A hidden panel renders nothing, so only the consultation panel shows
        ' until server code makes this one visible.
        ctrl.Visible = False
        parser = ctrl
        ' Continues the slice chain at 993 (278+715). The chain goes on through 1269, 1754, 4369
        ' and 4734, each being the previous offset plus its length.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(993, 276, True))
        ctlNombre = __BuildControlCNombre()
        parser.AddParsedSubObject(ctlNombre)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        ctlVNombre = __BuildControlVNombre()
        parser.AddParsedSubObject(ctlVNombre)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        ctlRENombre = __BuildControlRENombre()
        parser.AddParsedSubObject(ctlRENombre)
        parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD>Usuario</TD>" & vbCrLf &
            StrDup(12, vbTab) & "<TD>" & vbCrLf & StrDup(13, vbTab)))
        ctlSobreNombre = __BuildControlCSobreNombreCoves()
        parser.AddParsedSubObject(ctlSobreNombre)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        ctlVSobreNombre = __BuildControlVSobreNombre()
        parser.AddParsedSubObject(ctlVSobreNombre)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        ctlRESobreNombre = __BuildControlRESobreNombre()
        parser.AddParsedSubObject(ctlRESobreNombre)
        ' Space(52) only indents the HTML around the checkbox and the list.
        parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(11, vbTab) & "</TR>" & vbCrLf &
            StrDup(11, vbTab) & "<TR>" & vbCrLf &
            StrDup(12, vbTab) & "<TD colSpan=""4"">" & vbCrLf & Space(52)))
        ctlManejoAutoservicio = __BuildControlchkManejoAutoservicio()
        parser.AddParsedSubObject(ctlManejoAutoservicio)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(52) & "&nbsp;"))
        ctlDespachador = __BuildControlCNumDespachador()
        parser.AddParsedSubObject(ctlDespachador)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(48) & "</TD>" & vbCrLf &
            StrDup(11, vbTab) & "</TR>" & vbCrLf &
            StrDup(11, vbTab) & "<TR>" & vbCrLf &
            StrDup(12, vbTab) & "<TD colSpan=""2"" align=""middle"">" & vbCrLf & StrDup(13, vbTab)))
        ctlRestablecer = __BuildControlBtnRestablecerContraseña()
        parser.AddParsedSubObject(ctlRestablecer)
        parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD colSpan=""2"" align=""middle"">" & vbCrLf & StrDup(13, vbTab)))
        ctlButton1 = __BuildControlButton1()
        parser.AddParsedSubObject(ctlButton1)
        ' The False flag marks this slice as not ASCII-only, so it is decoded as UTF-8 instead of
        ' being copied byte for byte.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1269, 485, False))
        ctlClave2 = __BuildControlCClave2()
        parser.AddParsedSubObject(ctlClave2)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
        ctlREClave2 = __BuildControlREClave2()
        parser.AddParsedSubObject(ctlREClave2)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
        ctlCompare2 = __BuildControlCompareValidator2()
        parser.AddParsedSubObject(ctlCompare2)
        parser.AddParsedSubObject(New LiteralControl("&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;</TD>" & vbCrLf &
            StrDup(14, vbTab) & "</TR>" & vbCrLf &
            StrDup(14, vbTab) & "<TR>" & vbCrLf &
            StrDup(15, vbTab) & "<TD>Confirmar Contraseña</TD>" & vbCrLf &
            StrDup(15, vbTab) & "<TD>" & vbCrLf & StrDup(16, vbTab)))
        ctlClave3 = __BuildControlCClave3()
        parser.AddParsedSubObject(ctlClave3)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
        ctlREClave3 = __BuildControlREClave3()
        parser.AddParsedSubObject(ctlREClave3)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
        ctlCompare3 = __BuildControlComparevalidator3()
        parser.AddParsedSubObject(ctlCompare3)
        ' The long slice from 1754 (1269+485) holds the fixed markup between the confirm-password
        ' validators and the available-options list.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1754, 2615, True))
        ctlOpcionesDisp = __BuildControlOpcionesDisp()
        parser.AddParsedSubObject(ctlOpcionesDisp)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4369, 365, True))
        ctlOpcionesAut = __BuildControlOpcionesAut()
        parser.AddParsedSubObject(ctlOpcionesAut)
        ' Slice from 4734 (4369+365). After it come the Guardar and Salir buttons and the closing
        ' tags of the panel's tables.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4734, 693, True))
        ctlGuardar = __BuildControlBtnGuardar()
        parser.AddParsedSubObject(ctlGuardar)
        parser.AddParsedSubObject(New LiteralControl("&nbsp;" & vbCrLf & StrDup(13, vbTab)))
        ctlSalir2 = __BuildControlBtnSalir2()
        parser.AddParsedSubObject(ctlSalir2)
        parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(11, vbTab) & "</TR>" & vbCrLf &
            StrDup(10, vbTab) & "</TABLE>" & vbCrLf &
            StrDup(9, vbTab) & "</TD>" & vbCrLf &
            StrDup(8, vbTab) & "</TR>" & vbCrLf &
            StrDup(7, vbTab) & "</TABLE>" & vbCrLf & StrDup(6, vbTab)))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlforma() As HtmlForm
        Dim ctrl As New HtmlForm()
        Me.forma = ctrl
        ctrl.ID = "forma"
        ctrl.Name = "forma"
        ' Every submit first runs the client function subm.
        CType(ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
        ctrl.Method = "post"
        Dim ctlMensaje As BunnyBear.msgBox = __BuildControlMensaje()
        Dim ctlPanelConsulta, ctlPanelModificacion As Panel
        Dim ctlTitulo As Label
        Dim ctlNumUsuario, ctlClaveAntigua As TextBox
        Dim ctlUsuario, ctlRazonSocial, ctlSiglas, ctlRFC, ctlClavePemex As Label
        Dim parser As IParserAccessor = ctrl
        ' The order of these adds fixes the child indexes that __Renderforma uses: 0 message, 1
        ' title, 2 and 3 hidden text boxes, 4 user label, 5 to 8 station labels, 9 consultation
        ' panel, 10 editing panel. If a control is added in a different place, it is written into
        ' the wrong table cell.
        parser.AddParsedSubObject(ctlMensaje)
        ctlTitulo = __BuildControlTitulo()
        parser.AddParsedSubObject(ctlTitulo)
        ctlNumUsuario = __BuildControlCNumUsuarioCoves()
        parser.AddParsedSubObject(ctlNumUsuario)
        ctlClaveAntigua = __BuildControlCClaveAntiguaReal()
        parser.AddParsedSubObject(ctlClaveAntigua)
        ctlUsuario = __BuildControlLUsuario()
        parser.AddParsedSubObject(ctlUsuario)
        ctlRazonSocial = __BuildControlLRazonSocial()
        parser.AddParsedSubObject(ctlRazonSocial)
        ctlSiglas = __BuildControlLSiglas()
        parser.AddParsedSubObject(ctlSiglas)
        ctlRFC = __BuildControlLRFC()
        parser.AddParsedSubObject(ctlRFC)
        ctlClavePemex = __BuildControlLClavePemex()
        parser.AddParsedSubObject(ctlClavePemex)
        ctlPanelConsulta = __BuildControlPanelConsulta()
        parser.AddParsedSubObject(ctlPanelConsulta)
        ctlPanelModificacion = __BuildControlPanelModificacion()
        parser.AddParsedSubObject(ctlPanelModificacion)
        ' The delegate replaces normal child rendering, so the form's output is exactly what
        ' __Renderforma writes, with children placed by index.
        ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Renderforma))
        Return ctrl
    End Function

    Private Sub __Renderforma(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        ' Writes the form body: hidden fields that echo request values, an optional script block,
        ' then a table whose cells hold the eleven children in index order.
        __w.Write(vbCrLf & StrDup(3, vbTab))
        __w.Write("<input type=""hidden"" name=""CSobreNombre"" value=""")
        ' Request searches the query string, form, cookies and server variables.
        ' HtmlAttributeEncode escapes quotes, so a value such as a"b is written as a&quot;b and
        ' cannot close the attribute early. A missing value gives an empty attribute.
        __w.Write(HttpUtility.HtmlAttributeEncode(Request("CSobreNombre")))
        __w.Write(""" /> " & vbCrLf & "<input type=""hidden"" name=""CClave"" value=""")
        __w.Write(HttpUtility.HtmlAttributeEncode(Request("CClave")))
        __w.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""NumEs"" value=""")
        __w.Write(HttpUtility.HtmlAttributeEncode(Request("NumEs")))
        __w.Write(""" />" & vbCrLf)
        ' The comparison is late-bound. A missing session value counts as zero, so the script
        ' block is written when no user is stored in the session. A non-numeric string here raises
        ' a conversion error.
        If Session("Usuario_COVES") <= 0 Then
            Me.WriteUTF8ResourceString(__w, 5427, 729, True)
            ' Session("Action") is written directly into the script text, and "&Bandera=1" is
            ' appended to it.
            __w.Write(Session("Action"))
            __w.Write("&Bandera=1""" & vbTab & vbCrLf &
                vbTab & vbTab & "document.forma.submit();" & vbTab & vbTab & vbCrLf &
                vbTab & "}" & vbCrLf &
                vbTab & "else" & vbCrLf &
                vbTab & "{" & vbCrLf &
                vbTab & vbTab & "location='/covesR/comunes/salir.aspx';" & vbCrLf &
                vbTab & "}*/" & vbCrLf &
                vbTab & "</script>" & vbCrLf)
        End If
        ' Index 0 is the message control, added first in __BuildControlforma.
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf &
            StrDup(4, vbTab) & "<tr>" & vbCrLf &
            StrDup(5, vbTab) & "<td align=""middle"">")
        parameterContainer.Controls(1).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf &
            StrDup(4, vbTab) & "<tr>" & vbCrLf &
            StrDup(5, vbTab) & "<td>")
        ' Indexes 2 and 3 are the hidden text boxes; they sit in this cell but produce no output
        ' while invisible.
        parameterContainer.Controls(2).RenderControl(__w)
        __w.Write(vbCrLf & StrDup(6, vbTab))
        parameterContainer.Controls(3).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf &
            StrDup(5, vbTab) & "<td>" & vbCrLf &
            StrDup(6, vbTab) & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf &
            StrDup(7, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf &
            StrDup(8, vbTab) & "<td>Datos Estacion de Servicio</td>" & vbCrLf &
            StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(9, vbTab))
        ' Index 4 is the user label, placed in the header row of the station table.
        parameterContainer.Controls(4).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf &
            StrDup(7, vbTab) & "<tr>" & vbCrLf &
            StrDup(8, vbTab) & "<td colSpan=""2"">" & vbCrLf &
            StrDup(9, vbTab) & "<table class=""TablaAncha"" align=""center"">" & vbCrLf &
            StrDup(10, vbTab) & "<tr>" & vbCrLf &
            StrDup(11, vbTab) & "<td>Razon Social</td>" & vbCrLf &
            StrDup(11, vbTab) & "<td>")
        ' Indexes 5 to 8 are the four station-data labels, written in the same order they were
        ' added.
        parameterContainer.Controls(5).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>Siglas</TD>" & vbCrLf &
            StrDup(11, vbTab) & "<TD>")
        parameterContainer.Controls(6).RenderControl(__w)
        __w.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf &
            StrDup(10, vbTab) & "<TR>" & vbCrLf &
            StrDup(11, vbTab) & "<td>RFC</td>" & vbCrLf &
            StrDup(11, vbTab) & "<td>")
        parameterContainer.Controls(7).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>Cliente Pemex</TD>" & vbCrLf &
            StrDup(11, vbTab) & "<TD>")
        parameterContainer.Controls(8).RenderControl(__w)
        __w.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf &
            StrDup(9, vbTab) & "</table>" & vbCrLf &
            StrDup(8, vbTab) & "</td>" & vbCrLf &
            StrDup(7, vbTab) & "</tr>" & vbCrLf &
            StrDup(6, vbTab) & "</table>" & vbCrLf &
            StrDup(5, vbTab) & "</td>" & vbCrLf &
            StrDup(4, vbTab) & "</tr>" & vbCrLf &
            StrDup(4, vbTab) & "<tr>" & vbCrLf &
            StrDup(5, vbTab) & "<td>" & vbCrLf &
            StrDup(6, vbTab) & "<hr>" & vbCrLf &
            StrDup(5, vbTab) & "</td>" & vbCrLf &
            StrDup(4, vbTab) & "</tr>" & vbCrLf &
            StrDup(4, vbTab) & "<tr>" & vbCrLf &
            StrDup(5, vbTab) & "<td align=""middle"">")
        ' Both panels are written into the same cell; the hidden one writes nothing, so only one
        ' panel appears at a time.
        parameterContainer.Controls(9).RenderControl(__w)
        parameterContainer.Controls(10).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf &
            StrDup(3, vbTab) & "</table>" & vbCrLf & StrDup(2, vbTab))
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As usuarios_usuario_aspx)
        ' Culture is set before any control is created, so culture-dependent settings apply to the
        ' whole tree.
        Me.InitializeCulture()
        Dim ctlForma As HtmlForm = __BuildControlforma()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(ctlForma)
        ' The page's own output comes from __Render__control1, which writes the document shell
        ' around the single form child.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
    End Sub

    Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        ' Writes the head, builds the menu script from the user's option codes, then renders the
        ' form and closes the document.
        __w.Write(vbCrLf & "<html>" & vbCrLf & vbTab & "<head>" & vbCrLf &
            vbTab & vbTab & "<LINK href=""/covesR/css/Estilo1.css"" rel=""stylesheet""></LINK>" & vbCrLf & vbTab & vbTab)
        __w.Write("<title>.:Control Volumetrico:.</title>")
        Me.WriteUTF8ResourceString(__w, 6156, 337, True)
        ' Every flag starts False, and only the codes listed in the Select Case below can turn one
        ' True. The other flags stay False for every user.
        Dim TienedesbloUsuario, TieneCompararAforo, TieneHorPico, tieneControl, tienecambioPrecios, TienecambPreciosManuales, TieneCapAforo, TieneCondAmbTanque, tieneAnexos As Boolean
        Dim cmd As SqlCommand
        Dim ConexionCoves As SqlConnection = Nothing
        cmd = New SqlCommand()
        Dim TieneRegBitacora, tieneRecepciones, tieneCambPreciosP, TieneRConsPers, tieneAutoServicio, tienequitarAfecta, TieneRecepAuto, tieneCortes As Boolean
        Dim tieneAlta, tieneAplicarCambPrecios, tieneUsuarios, tieneControles, tieneCambPreciosC, tienePiso, tieneControlVenta As Boolean
        Dim TieneEstServicio, tieneAdmRecepciones, TieneCliCred, TieneRefAut, tienecambBitacora, TieneSmartCards, TieneSearchMemo, tieneBaja As Boolean
        ' Defaults to 0 and stays 0 when the query returns no rows, which affects the Autoservicio
        ' check below.
        Dim PumpNumberEnabler As Integer
        Dim tieneRecepComb As Boolean
        Dim rs As SqlDataReader = Nothing
        Dim TieneSQScadisa, TieneReportes, TieneRepPzdPers, TieneVentasEsp As Boolean
        Dim strsql As String
        Dim strConexion As String = CStr(Application("Conexion"))
        Dim tieneCambios, TieneCapAforoManual, tieneTodosAut, TieneDifPlanta, TienePendAct As Boolean
        strsql = ""
        tienePiso = False
        tieneCortes = False
        tieneAnexos = False
        tieneTodosAut = False
        tieneRecepciones = False
        tieneControles = False
        tieneAlta = False
        tieneBaja = False
        tieneCambios = False
        tieneCambPreciosP = False
        tieneCambPreciosC = False
        tieneAplicarCambPrecios = False
        TieneCondAmbTanque = False
        TieneCapAforoManual = False
        TieneRConsPers = False
        tieneControlVenta = False
        tieneUsuarios = False
        TieneDifPlanta = False
        tieneAutoServicio = False
        tienecambBitacora = False
        TienePendAct = False
        tienequitarAfecta = False
        tienecambioPrecios = False
        TieneSmartCards = False
        TieneSearchMemo = False
        TieneRecepAuto = False
        TieneHorPico = False
        TieneRegBitacora = False
        TienedesbloUsuario = False
        TieneSQScadisa = False
        TieneCliCred = False
        tieneControl = False
        TieneReportes = False
        TieneRepPzdPers = False
        TieneRefAut = False
        TieneVentasEsp = False
        TieneCompararAforo = False
        tieneAdmRecepciones = False
        tieneRecepComb = False
        TieneEstServicio = False
        TienecambPreciosManuales = False
        TieneCapAforo = False
        ' When the session value is missing or not numeric, no query runs. All flags then stay
        ' False, and only the menu parts that do not depend on flags are written.
        If IsNumeric(Session("Usuario_COVES")) Then
            ConexionCoves = New SqlConnection(strConexion)
            Try
            ConexionCoves.Open()
            cmd.Connection = ConexionCoves
            ' The subquery returns the same count on every row. Because the WHERE clause filters
            ' on the joined options table, a user with no authorized options returns no rows at
            ' all.
            strsql = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) " &
                "From TUsuariosCoves left outer join TOpcionesCovesAut on " &
                "TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves Where " &
                "TOpcionesCovesAut.NumUsuarioCoves = @NumUsuarioCoves"
            cmd.CommandText = strsql
            ' The session value is passed as a parameter rather than joined into the SQL text.
            cmd.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES"))
            rs = cmd.ExecuteReader()
            Do While rs.Read()
                ' Each row stores the same count again, so the last row read gives the same result
                ' as the first.
                PumpNumberEnabler = CInt(rs("PumpNumberEnabler"))
                Dim op As Object = rs("opcion")
                ' The comparison is late-bound, so the Opcion column may hold text or numbers.
                ' Codes not listed are ignored, and a repeated code just sets the same flag again.
                Select Case op
                    Case "11"
                        tienePiso = True
                    Case "12"
                        tieneCortes = True
                    Case "13"
                        tieneAnexos = True
                    Case "14"
                        tieneRecepciones = True
                    Case "41"
                        tieneControlVenta = True
                    Case "42"
                        tieneUsuarios = True
                    Case "43"
                        tieneAutoServicio = True
                    Case "51"
                        TieneRecepAuto = True
                    Case "53"
                        tienequitarAfecta = True
                    Case "55"
                        tienecambioPrecios = True
                    Case "57"
                        TieneReportes = True
                    Case "63"
                        TieneRepPzdPers = True
                    Case "67"
                        tieneControl = True
                    Case "69"
                        tienecambBitacora = True
                    Case "71"
                        TieneSmartCards = True
                    Case "73"
                        TieneSearchMemo = True
                    Case "91"
                        TieneRegBitacora = True
                    Case "101"
                        TieneSQScadisa = True
                    Case "103"
                        tieneAdmRecepciones = True
                    Case "105"
                        tieneRecepComb = True
                    Case "107"
                        TieneEstServicio = True
                    Case "109"
                        TieneCapAforo = True
                    Case "110"
                        TienecambPreciosManuales = True
                    Case "120"
                        TienedesbloUsuario = True
                End Select
            Loop
            Finally
            ' Runs even when the query or a read throws: it closes the reader if it was opened and
            ' always closes the connection. The exception still leaves the render method.
            If rs IsNot Nothing Then rs.Close()
            ConexionCoves.Close()
            End Try
        End If
        Me.WriteUTF8ResourceString(__w, 6493, 2180, True)
        ' For example, a user with code 67 where no TPosCarga row has PumpNumberEnabler above 0
        ' gets a count of 0, so the Autoservicio entry is written. If any such row exists, the
        ' entry is omitted.
        If PumpNumberEnabler = 0 And tieneControl Then
            __w.Write(vbCrLf & "aI(""showmenu=Autoservicio;text=Autoservicio;"");" & vbCrLf)
        End If
        Me.WriteUTF8ResourceString(__w, 8673, 274, False)
        ' Each flag adds its menu entries only when the matching option code was returned; the
        ' order of the writes is the order the entries appear in the menu.
        If tieneAdmRecepciones Then
            __w.Write(vbCrLf & "aI(""text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;"");" & vbCrLf &
                "aI(""text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;"");" & vbCrLf)
        End If
        If tieneRecepComb Then
            __w.Write(vbCrLf & "aI(""text=Recepciones;url=/covesR/tanques/recepciones/recepcion.aspx;"");" & vbCrLf)
        End If
        ' The fixed end of the current menu, followed by the opening of the Reportes menu
        ' definition, where the next two flags add their entries.
        __w.Write(vbCrLf & "aI(""text=---------;url=;"");" & vbCrLf &
            "aI(""text=Cerrar Session;url=/covesR/coves.aspx?abandon=1;"");" & vbCrLf &
            "aI(""text=Salir;url=/covesR/comunes/salir.asp;"");" & vbCrLf &
            "}" & vbCrLf & vbCrLf &
            "with(milonic=new menuname(""Reportes"")){" & vbCrLf &
            "margin=3;" & vbCrLf &
            "style=vertStyle;" & vbCrLf &
            "top=""offset=2"";" & vbCrLf)
        If TieneReportes Then
            __w.Write(vbCrLf & "aI(""text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;"");" & vbCrLf)
        End If
        If TieneRepPzdPers Then
            __w.Write(vbCrLf & "aI(""text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf)
        End If
        ' The fixed text between the Reportes entries and the next group of flag-driven entries is
        ' a slice starting at 8947 (8673+274).
        Me.WriteUTF8ResourceString(__w, 8947, 361, True)
        If TienecambPreciosManuales Then
            __w.Write(vbCrLf & "aI(""text=Capturar Recepciones;url=/covesR/tanques/adminrecepciones/admin_recep.aspx;"");" & vbCrLf)
        End If
        If tienecambioPrecios Then
            __w.Write(vbCrLf & "aI(""text=Cambio de Precios;url=/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx;"");" & vbCrLf)
        End If
        ' Option code 43 unlocks the entry that lists users.
        If tieneAutoServicio Then
            __w.Write(vbCrLf & "aI(""text=Usuarios;url=/covesR/usuarios/listar_usuarios.aspx;"");" & vbCrLf)
        End If
        If TieneRegBitacora Then
            __w.Write(vbCrLf & "aI(""text=Registro Bitacora;url=/covesR/gasolinera/registrobitacora/reg_bitacora.aspx;"");" & vbCrLf)
        End If
        Me.WriteUTF8ResourceString(__w, 9308, 268, True)
        If TieneCapAforo Then
            __w.Write(vbCrLf & "aI(""text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;"");" & vbCrLf)
        End If
        ' Code 63 adds a second entry here in addition to the one under Reportes.
        If TieneRepPzdPers Then
            __w.Write(vbCrLf & "aI(""text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;"");" & vbCrLf)
        End If
        ' The nested check means the activation entry needs both code 91 and code 120. Code 120
        ' alone writes nothing, because the whole block depends on code 91.
        If TieneRegBitacora Then
            Me.WriteUTF8ResourceString(__w, 9576, 530, True)
            If TienedesbloUsuario Then
                __w.Write(vbCrLf & "aI(""text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "aI(""showmenu=estacion;text=Estacion de Servicio;"");" & vbCrLf)
        End If
        Me.WriteUTF8ResourceString(__w, 10106, 1242, True)
        ' Code 107 unlocks the dispensary-status entry; the two slices after it complete the fixed
        ' menu and page script.
        If TieneEstServicio Then
            __w.Write(vbCrLf & "aI(""text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;"");" & vbCrLf & vbTab)
        End If
        Me.WriteUTF8ResourceString(__w, 11348, 285, True)
        Me.WriteUTF8ResourceString(__w, 11633, 351, True)
        __w.Write("<br>" & vbCrLf & "<br>" & vbCrLf & "<br>" & vbCrLf &
            "<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 60px""><img src=""/covesR/design/coves.gif"" width=""130""></div>")
        ' The form is the page's only child, so index 0 is the form built in __BuildControlTree.
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        ' The order matters: the resource pointer must be set before the tree is built, because
        ' literal controls read their text from it while being created.
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        ' Dependencies are attached to each instance from the shared list that the first
        ' constructor built.
        Me.AddWrappedFileDependencies(__fileDependencies)
        ' Turns on request validation, so later reads of form, query string or cookie values,
        ' including the Request lookups in __Renderforma, raise an error if they contain markup
        ' the framework considers dangerous.
        Me.Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        ' Returns a fixed value that the framework uses to identify this page type, for example
        ' when checking view state.
        Return 2027435852
    End Function

    <DebuggerNonUserCode()>
    Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As AsyncCallback, ByVal data As Object) As IAsyncResult Implements IHttpAsyncHandler.BeginProcessRequest
        ' Sends the request through the compatibility path chosen by AspCompatMode in the
        ' constructor.
        Return Me.AspCompatBeginProcessRequest(context, cb, data)
    End Function

    <DebuggerNonUserCode()>
    Public Overridable Sub EndProcessRequest(ByVal ar As IAsyncResult) Implements IHttpAsyncHandler.EndProcessRequest
        ' Completes the request started by BeginProcessRequest through the matching compatibility
        ' call.
        Me.AspCompatEndProcessRequest(ar)
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        ' The synchronous entry point simply defers to the base page.
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
