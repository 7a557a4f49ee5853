Imports coves
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
''' <summary>
''' Builds and renders a data-entry page made of one server form. The form holds text boxes,
''' validators and buttons for a station's general data, print and interval settings, and network
''' settings, and the head above it carries a drop-down menu whose entries depend on option codes
''' read from the database for the session user. The constructor fills the shared resource and
''' dependency state once per AppDomain. FrameworkInitialize then points the page at that resource,
''' builds the control tree and attaches the dependencies. At render time __Render__control1 writes
''' the head and menu and then renders the form, whose delegate __Renderforma places each child by
''' index between literal markup and resource slices.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()> _
Public Class gasolinera_estaciondeservicio_alta_estacion_aspx
    Inherits coves.alta_estacion
    Implements System.Web.IHttpAsyncHandler

    ''' <summary>
    ''' Only the constructor sets this, and only to True, after both shared fields below have been
    ''' filled. Every instance created later in the same AppDomain skips the one-time block.
    ''' </summary>
    Private Shared __initialized As Boolean

    ''' <summary>
    ''' Holds the object returned by ReadStringResource. FrameworkInitialize passes it to
    ''' SetStringResourcePointer with offset 0, and every WriteUTF8ResourceString call in the two
    ''' render methods then reads a slice of it by offset and length.
    ''' </summary>
    Private Shared __stringResource As Object

    ''' <summary>
    ''' Holds the wrapped form of the six virtual paths listed in the constructor.
    ''' FrameworkInitialize attaches this same object to each page instance through
    ''' AddWrappedFileDependencies, so all instances share one dependency set.
    ''' </summary>
    Private Shared __fileDependencies As Object

    ''' <summary>
    ''' Runs for every page instance. The app-relative path, the script timeout and the
    ''' compatibility mode are set on each instance because they belong to the instance or the
    ''' current request. Only the resource and dependency setup is shared and done once.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        ' The path is set before the one-time block. The dependency list below repeats it as its
        ' first entry, together with the code file.
        Me.AppRelativeVirtualPath = "~/gasolinera/estaciondeservicio/alta_estacion.aspx"
        ' The shared resource and dependency list are filled once for the AppDomain and reused by
        ' every later instance of the page.
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' A VB bound of 5 gives six slots, 0 through 5, one for each path below.
            Dim dependencies(5) As String
            ' The page's own markup and code file come first. The remaining four entries are
            ' shared include files under ~/comunes, tracked in the same way as the page itself.
            dependencies(0) = "~/gasolinera/estaciondeservicio/alta_estacion.aspx"
            dependencies(1) = "~/gasolinera/estaciondeservicio/alta_estacion.aspx.vb"
            dependencies(2) = "~/comunes/title.asp"
            dependencies(3) = "~/comunes/menu_arriba.aspx"
            dependencies(4) = "~/comunes/arriba.asp"
            dependencies(5) = "~/comunes/session_coves.asp"
            ' Any of these six files changing invalidates this page type, including the included
            ' menu and session files.
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            ' The flag is set last, after ReadStringResource and GetWrappedFileDependencies have
            ' both returned. If either one throws, the flag stays False and the next construction
            ' runs the whole block again.
            __initialized = True
        End If
        ' ScriptTimeout is measured in seconds: 30000000 / 86400 is about 347 days. The runtime
        ' applies it only when debug compilation is off.
        Me.Server.ScriptTimeout = 30000000
        ' AspCompatMode must stay True while BeginProcessRequest and EndProcessRequest route
        ' through the AspComp methods. The two go together.
        Me.AspCompatMode = True
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            ' With automatic events off, handlers named like Page_Load are not wired by name. They
            ' must be attached explicitly, for example with Handles.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Every web-control builder below follows the same order: create the control, store it in the
    ''' matching field, apply the skin, set the ID and markup properties, and return it to
    ''' __BuildControlforma, which appends it to the form. The field is filled first, so it refers
    ''' to the control even before its properties are set.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlTitulo() As Label
        Dim __ctrl As New Label
        ' Titulo is not declared in this class, so this assignment fills a member inherited from
        ' coves.alta_estacion. That is how the base page's code reaches the control after the tree
        ' is built.
        Me.Titulo = __ctrl
        ' The theme skin is applied before the properties below are set, so any value set
        ' explicitly here overrides the skin.
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Titulo"
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        ' A Label with no child controls turns a parsed literal into its Text. Titulo.Text
        ' therefore starts as " Alta Estacion de Servicio", leading space included, and it renders
        ' in the first cell of the outer table at index 0.
        __parser.AddParsedSubObject(New LiteralControl(" Alta Estacion de Servicio"))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the user-number box that __Renderforma renders at index 1. It takes part in view
    ''' state but never in the posted form.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCNumUsuario() As TextBox
        Dim __ctrl As New TextBox
        Me.CNumUsuario = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumUsuario"
        ' Columns only sets the size attribute of the rendered input. Because the box is
        ' invisible, no input tag is written at all.
        __ctrl.Columns = 1
        ' An invisible server control is not rendered to HTML at all. Its Text survives postbacks
        ' only through view state, never through the posted form.
        __ctrl.Visible = False
        Return __ctrl
    End Function

    ''' <summary>
    ''' LUsuario is built with no text. Unless its Text is assigned before rendering, the "Usuario:"
    ''' header cell at index 2 shows an empty span.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlLUsuario() As Label
        Dim __ctrl As New Label
        Me.LUsuario = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LUsuario"
        ' CssClass is set after the skin is applied, so class="Labels" on the rendered span
        ' overrides any CssClass the skin supplies.
        __ctrl.CssClass = "Labels"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the Razon Social box. It renders at index 3, with its required validator at index 4
    ''' and its pattern validator at index 5, all in one table cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCRazonSocial() As TextBox
        Dim __ctrl As New TextBox
        Me.CRazonSocial = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CRazonSocial"
        __ctrl.Columns = 40
        ' MaxLength is rendered as the input's maxlength attribute, so the 60-character limit
        ' applies while the user types in the browser. The two validators for this field test
        ' presence and allowed characters, not length.
        __ctrl.MaxLength = 60
        Return __ctrl
    End Function

    ''' <summary>
    ''' A required validator trims the value before comparing it with its empty InitialValue. A
    ''' field holding only spaces therefore fails exactly as an empty one does, and shows the "*"
    ''' beside the box.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlVRazonSocial() As RequiredFieldValidator
        Dim __ctrl As New RequiredFieldValidator
        Me.VRazonSocial = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VRazonSocial"
        ' A regular expression validator passes empty input. This required validator is what
        ' rejects an empty field.
        __ctrl.ErrorMessage = "*"
        __ctrl.ControlToValidate = "CRazonSocial"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlRERazonSocial() As RegularExpressionValidator
        Dim __ctrl As New RegularExpressionValidator
        Me.RERazonSocial = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "RERazonSocial"
        ' No Text is set, so the validator shows its ErrorMessage in place. A value with a
        ' disallowed character puts the word Error beside the box, while an empty value shows the
        ' "*" from VRazonSocial.
        __ctrl.ErrorMessage = "Error"
        ' ControlToValidate is resolved by ID within the same naming container, which is the form
        ' for every control here. For example, "Servicio Sur #3" passes, while "Güemes" fails
        ' because ü is not in the character class.
        __ctrl.ControlToValidate = "CRazonSocial"
        ' The validator must match the whole input. Letters (including accented ones and ñ),
        ' digits, spaces, underscore, period, hyphen, # and a literal [ pass. A comma, slash or
        ' apostrophe fails.
        __ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9\d\s]*"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the Siglas box, rendered at index 6 beside the caption "Nombre Corto", with its two
    ''' validators at indices 7 and 8.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCSiglas() As TextBox
        Dim __ctrl As New TextBox
        Me.CSiglas = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CSiglas"
        ' No Columns value is set, so the box renders at the browser's default width, while typing
        ' stops at 15 characters.
        __ctrl.MaxLength = 15
        Return __ctrl
    End Function

    ''' <summary>
    ''' This validator and RESiglas follow the same split as the Razon Social pair: this one rejects
    ''' empty or all-space input, and the pattern validator rejects bad characters in non-empty
    ''' input.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlVSiglas() As RequiredFieldValidator
        Dim __ctrl As New RequiredFieldValidator
        Me.VSiglas = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VSiglas"
        __ctrl.ErrorMessage = "*"
        __ctrl.ControlToValidate = "CSiglas"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlRESiglas() As RegularExpressionValidator
        Dim __ctrl As New RegularExpressionValidator
        Me.RESiglas = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "RESiglas"
        __ctrl.ErrorMessage = "Error"
        __ctrl.ControlToValidate = "CSiglas"
        ' This uses the same pattern as Razon Social, so the two fields accept the same
        ' characters.
        __ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9\d\s]*"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the Direccion box at index 9, with its validators at indices 10 and 11 in the same
    ''' cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCDireccion() As TextBox
        Dim __ctrl As New TextBox
        Me.CDireccion = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CDireccion"
        __ctrl.Columns = 40
        ' The address allows 50 characters, 10 fewer than Razon Social, although both boxes render
        ' 40 columns wide.
        __ctrl.MaxLength = 50
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlVDireccion() As RequiredFieldValidator
        Dim __ctrl As New RequiredFieldValidator
        Me.VDireccion = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VDireccion"
        __ctrl.ErrorMessage = "*"
        __ctrl.ControlToValidate = "CDireccion"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlREDireccion() As RegularExpressionValidator
        Dim __ctrl As New RegularExpressionValidator
        Me.REDireccion = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "REDireccion"
        __ctrl.ErrorMessage = "Error"
        __ctrl.ControlToValidate = "CDireccion"
        ' This is the same pattern again. A comma in an address such as "Calle 5, Int 2" fails.
        __ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9\d\s]*"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the Ciudad box at index 12, with its validators at 13 and 14.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCCiudad() As TextBox
        Dim __ctrl As New TextBox
        Me.CCiudad = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CCiudad"
        __ctrl.MaxLength = 20
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlVCiudad() As RequiredFieldValidator
        Dim __ctrl As New RequiredFieldValidator
        Me.VCiudad = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VCiudad"
        __ctrl.ErrorMessage = "*"
        __ctrl.ControlToValidate = "CCiudad"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlRECiudad() As RegularExpressionValidator
        Dim __ctrl As New RegularExpressionValidator
        Me.RECiudad = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "RECiudad"
        __ctrl.ErrorMessage = "Error"
        __ctrl.ControlToValidate = "CCiudad"
        ' With the shared pattern, "San Luis Potosí" passes because í and the space are in the
        ' class, while "Cd. Juárez, Chih." fails on the comma.
        __ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9\d\s]*"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the Colonia box at index 15, with its validators at 16 and 17.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCColonia() As TextBox
        Dim __ctrl As New TextBox
        Me.CColonia = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CColonia"
        __ctrl.Columns = 40
        __ctrl.MaxLength = 40
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlVColonia() As RequiredFieldValidator
        Dim __ctrl As New RequiredFieldValidator
        Me.VColonia = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VColonia"
        __ctrl.ErrorMessage = "*"
        __ctrl.ControlToValidate = "CColonia"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlREColonia() As RegularExpressionValidator
        Dim __ctrl As New RegularExpressionValidator
        Me.REColonia = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "REColonia"
        __ctrl.ErrorMessage = "Error"
        __ctrl.ControlToValidate = "CColonia"
        ' For example, "Col. Centro" passes because the period is in the class, and "Centro/Norte"
        ' fails on the slash.
        __ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9\d\s]*"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the Estado drop-down at index 18. This builder adds no items to it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCEstado() As DropDownList
        Dim __ctrl As New DropDownList
        Me.CEstado = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CEstado"
        ' With no InitialValue set, only a selected item whose value is empty counts as not
        ' chosen.
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlVEstado() As RequiredFieldValidator
        Dim __ctrl As New RequiredFieldValidator
        Me.VEstado = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VEstado"
        __ctrl.ErrorMessage = "*"
        ' The validated value of a list is taken from its selected item's Value rather than its
        ' display text. An item whose text is a state name but whose value is empty still counts
        ' as not chosen.
        __ctrl.ControlToValidate = "CEstado"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the postal-code box at index 20, with its required validator at 21 and its pattern
    ''' validator at 22.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCCodigoPostal() As TextBox
        Dim __ctrl As New TextBox
        Me.CCodigoPostal = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CCodigoPostal"
        __ctrl.Columns = 30
        ' MaxLength 5 together with the \d{5} pattern means exactly five digits. "1234" fails the
        ' pattern, and a sixth digit cannot be typed.
        __ctrl.MaxLength = 5
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlVCodigoPostal() As RequiredFieldValidator
        Dim __ctrl As New RequiredFieldValidator
        Me.VCodigoPostal = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VCodigoPostal"
        __ctrl.ErrorMessage = "*"
        __ctrl.ControlToValidate = "CCodigoPostal"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlRECodigoPostal() As RegularExpressionValidator
        Dim __ctrl As New RegularExpressionValidator
        Me.RECodigoPostal = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "RECodigoPostal"
        ' "5 Numeros" is shown for non-empty values that are not exactly five digits, such as
        ' "1234" or "12a45". An empty box shows the "*" from VCodigoPostal instead.
        __ctrl.ErrorMessage = "5 Numeros"
        __ctrl.ControlToValidate = "CCodigoPostal"
        ' The validator matches the whole input, so this pattern allows nothing but five digits.
        __ctrl.ValidationExpression = "\d{5}"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the RFC box at index 23, with its validators at 24 and 25.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCRFC() As TextBox
        Dim __ctrl As New TextBox
        Me.CRFC = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CRFC"
        ' With the \w* pattern, up to 18 word characters are accepted, for example "ABC123456XYZ".
        __ctrl.MaxLength = 18
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlVRFC() As RequiredFieldValidator
        Dim __ctrl As New RequiredFieldValidator
        Me.VRFC = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VRFC"
        __ctrl.ErrorMessage = "*"
        __ctrl.ControlToValidate = "CRFC"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlRERFC() As RegularExpressionValidator
        Dim __ctrl As New RegularExpressionValidator
        Me.RERFC = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "RERFC"
        ' \w is wider on the server than in the browser. .NET counts accented letters and ñ as
        ' word characters, while the client-side script allows only ASCII letters, digits and
        ' underscore. A value with Ñ therefore fails in the browser but would pass the server
        ' check on its own.
        __ctrl.ErrorMessage = "Error"
        __ctrl.ControlToValidate = "CRFC"
        ' \w allows letters, digits and underscore only. A hyphen or space fails.
        __ctrl.ValidationExpression = "\w*"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the Telefono box at index 26, with its validators at 27 and 28.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCTelefono() As TextBox
        Dim __ctrl As New TextBox
        Me.CTelefono = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CTelefono"
        __ctrl.Columns = 30
        ' Fifteen characters leave room for digits and hyphens together. "55-1234-5678" uses 12 of
        ' them.
        __ctrl.MaxLength = 15
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlVTelefono() As RequiredFieldValidator
        Dim __ctrl As New RequiredFieldValidator
        Me.VTelefono = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VTelefono"
        __ctrl.ErrorMessage = "*"
        __ctrl.ControlToValidate = "CTelefono"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlRETelefono() As RegularExpressionValidator
        Dim __ctrl As New RegularExpressionValidator
        Me.RETelefono = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "RETelefono"
        __ctrl.ErrorMessage = "Error"
        __ctrl.ControlToValidate = "CTelefono"
        ' Only digits and hyphens pass, for example "55-1234-5678". Spaces, parentheses and "+"
        ' fail.
        __ctrl.ValidationExpression = "[-\d]*"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the Fax box at index 29, with its validators at 30 and 31.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCFax() As TextBox
        Dim __ctrl As New TextBox
        Me.CFax = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CFax"
        __ctrl.MaxLength = 15
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlVFax() As RequiredFieldValidator
        Dim __ctrl As New RequiredFieldValidator
        Me.VFax = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VFax"
        __ctrl.ErrorMessage = "*"
        __ctrl.ControlToValidate = "CFax"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlREFax() As RegularExpressionValidator
        Dim __ctrl As New RegularExpressionValidator
        Me.REFax = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "REFax"
        __ctrl.ErrorMessage = "Error"
        __ctrl.ControlToValidate = "CFax"
        ' Fax uses the same digits-and-hyphens rule as Telefono. Because VFax also applies, the
        ' fax number cannot be left blank, and an entry of "-" alone passes the pattern.
        __ctrl.ValidationExpression = "[-\d]*"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the IVA box at index 32, with its required validator at 33 and its range validator at
    ''' 34.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCIVA() As TextBox
        Dim __ctrl As New TextBox
        Me.CIVA = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CIVA"
        __ctrl.Columns = 30
        ' The field takes up to 35 characters, but the range validator below only lets through
        ' whole numbers from 0 to 100.
        __ctrl.MaxLength = 35
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlVIVA() As RequiredFieldValidator
        Dim __ctrl As New RequiredFieldValidator
        Me.VIVA = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VIVA"
        __ctrl.ErrorMessage = "*"
        __ctrl.ControlToValidate = "CIVA"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlREIVA() As RangeValidator
        Dim __ctrl As New RangeValidator
        Me.REIVA = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "REIVA"
        __ctrl.ErrorMessage = "0-100%"
        __ctrl.ControlToValidate = "CIVA"
        ' The bounds are strings, parsed as integers because Type is Integer. Both ends are
        ' included, so "0" and "100" pass, while "101" and "-1" fail. Like the pattern validators,
        ' the range check passes empty input, so VIVA is what rejects a blank box.
        __ctrl.MinimumValue = "0"
        __ctrl.MaximumValue = "100"
        ' With an Integer type, a decimal rate such as "16.5" fails even though it lies within
        ' 0–100.
        __ctrl.Type = ValidationDataType.Integer
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the client-key box at index 35. Its required validator is at index 36 and its pattern
    ''' validator at index 37.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCClavePemex() As TextBox
        Dim __ctrl As New TextBox
        Me.CClavePemex = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CClavePemex"
        ' Together with the \d* pattern, MaxLength 10 allows one to ten digits. A value such as
        ' "0012345678" keeps its leading zeros because the box holds text and the validator never
        ' converts it to a number.
        __ctrl.MaxLength = 10
        Return __ctrl
    End Function

    ''' <summary>
    ''' Unlike the other validators, this one and the next keep numbered IDs. __BuildControlforma
    ''' and __Renderforma refer to them only by position, at indices 36 and 37.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlRequiredfieldvalidator1() As RequiredFieldValidator
        Dim __ctrl As New RequiredFieldValidator
        Me.Requiredfieldvalidator1 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Requiredfieldvalidator1"
        __ctrl.ErrorMessage = "*"
        __ctrl.ControlToValidate = "CClavePemex"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlRegularexpressionvalidator1() As RegularExpressionValidator
        Dim __ctrl As New RegularExpressionValidator
        Me.Regularexpressionvalidator1 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Regularexpressionvalidator1"
        __ctrl.ErrorMessage = "Error"
        __ctrl.ControlToValidate = "CClavePemex"
        ' Digits only, up to the 10 allowed by MaxLength. Empty input is caught by
        ' Requiredfieldvalidator1.
        __ctrl.ValidationExpression = "\d*"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the caption label that __Renderforma places at index 38, in the cell where the other
    ''' rows write a literal caption.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlLabelNumEs() As Label
        Dim __ctrl As New Label
        Me.LabelNumEs = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LabelNumEs"
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        ' As with Titulo, the parsed literal becomes the label's Text, so the caption reads "No.
        ' ES".
        __parser.AddParsedSubObject(New LiteralControl("No. ES"))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the box at index 39, with its required validator at 40 and its digits-only validator
    ''' at 41.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCNumEs() As TextBox
        Dim __ctrl As New TextBox
        Me.CNumEs = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumEs"
        __ctrl.Columns = 30
        ' CNumEs has no MaxLength, so any number of digits passes RENumEs.
        CType(__ctrl, IAttributeAccessor).SetAttribute("DESIGNTIMEDRAGDROP", "857")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlVNumEs() As RequiredFieldValidator
        Dim __ctrl As New RequiredFieldValidator
        Me.VNumEs = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VNumEs"
        __ctrl.ErrorMessage = "*"
        __ctrl.ControlToValidate = "CNumEs"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlRENumEs() As RegularExpressionValidator
        Dim __ctrl As New RegularExpressionValidator
        Me.RENumEs = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "RENumEs"
        __ctrl.ErrorMessage = "Error"
        __ctrl.ControlToValidate = "CNumEs"
        ' An entry such as "0000123" passes as typed, since the pattern only checks that every
        ' character is a digit.
        __ctrl.ValidationExpression = "\d*"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the retry-period box at index 42. Its unit box is at 43 and its two validators are at
    ''' 44 and 45.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCPeriodoDeReintentos() As TextBox
        Dim __ctrl As New TextBox
        Me.CPeriodoDeReintentos = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CPeriodoDeReintentos"
        ' The style string is written into the tag exactly as given, right-aligning the number.
        ' The unit boxes beside these fields carry the same style, so the number and its unit line
        ' up.
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        __ctrl.Columns = 5
        __ctrl.MaxLength = 4
        ' The default is 1 minute. MaxLength 4 caps entries at 9999 minutes.
        __ctrl.Text = "1"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the unit box at index 43 that labels the retry period.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlTextbox2() As TextBox
        Dim __ctrl As New TextBox
        Me.Textbox2 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Textbox2"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        __ctrl.Columns = 5
        __ctrl.MaxLength = 4
        ' This read-only box only shows the unit for the field beside it and has no validator.
        __ctrl.ReadOnly = True
        ' A read-only TextBox does not load a posted value back into Text, so this box still reads
        ' Minutos after every postback, whatever the browser sends.
        __ctrl.Text = "Minutos"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlVPeriodoDeReintentos() As RequiredFieldValidator
        Dim __ctrl As New RequiredFieldValidator
        Me.VPeriodoDeReintentos = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VPeriodoDeReintentos"
        __ctrl.ErrorMessage = "*"
        __ctrl.ControlToValidate = "CPeriodoDeReintentos"
        Return __ctrl
    End Function

    ''' <summary>
    ''' The pattern and required validators together mean one or more digits.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlREPeriodoDeReintentos() As RegularExpressionValidator
        Dim __ctrl As New RegularExpressionValidator
        Me.REPeriodoDeReintentos = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "REPeriodoDeReintentos"
        ' "Solo Digitos" appears for values such as "1.5" or "10 min". "0" passes, because no
        ' validator here sets a lower bound.
        __ctrl.ErrorMessage = "Solo Digitos"
        __ctrl.ControlToValidate = "CPeriodoDeReintentos"
        __ctrl.ValidationExpression = "\d*"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the amount box at index 46, followed directly by its unit box at index 47.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCMontoImpAutomatica() As TextBox
        Dim __ctrl As New TextBox
        Me.CMontoImpAutomatica = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CMontoImpAutomatica"
        __ctrl.MaxLength = 15
        ' Columns 1 renders size="1", a very narrow box, even though up to 15 characters can be
        ' typed into it.
        __ctrl.Columns = 1
        ' The default is 500 pesos. No validator checks this field, so any text up to 15
        ' characters is accepted.
        __ctrl.Text = "500"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the read-only unit box at index 47 that shows Pesos beside the amount.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlTextbox3() As TextBox
        Dim __ctrl As New TextBox
        Me.Textbox3 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Textbox3"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        __ctrl.Columns = 5
        __ctrl.MaxLength = 4
        __ctrl.ReadOnly = True
        ' Like Textbox2, this read-only box keeps its Text across postbacks, because posted values
        ' are not loaded into it.
        __ctrl.Text = "Pesos"
        Return __ctrl
    End Function

    ''' <summary>
    ''' The control tree is rebuilt on every request before posted data is loaded. A posted value
    ''' therefore replaces the "30" set below, and the default only shows on a first request. The
    ''' same holds for the "1", "500" and "240" defaults.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCTimeOutImpresion() As TextBox
        Dim __ctrl As New TextBox
        Me.CTimeOutImpresion = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CTimeOutImpresion"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        __ctrl.Columns = 5
        __ctrl.MaxLength = 4
        ' The default is 30 seconds, up to 9999 with MaxLength 4.
        __ctrl.Text = "30"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the unit box at index 49, rendered between the timeout box and its validators.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlTextbox1() As TextBox
        Dim __ctrl As New TextBox
        Me.Textbox1 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Textbox1"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        __ctrl.Columns = 5
        __ctrl.MaxLength = 4
        __ctrl.ReadOnly = True
        ' Segundos labels the print timeout, so the value typed beside it is read as seconds,
        ' while the other two interval fields use Minutos.
        __ctrl.Text = "Segundos"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlVTimeOutImpresion() As RequiredFieldValidator
        Dim __ctrl As New RequiredFieldValidator
        Me.VTimeOutImpresion = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VTimeOutImpresion"
        __ctrl.ErrorMessage = "*"
        __ctrl.ControlToValidate = "CTimeOutImpresion"
        Return __ctrl
    End Function

    ''' <summary>
    ''' With VTimeOutImpresion, this requires one or more digits, at most four because of MaxLength.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlRETimeOutImpresion() As RegularExpressionValidator
        Dim __ctrl As New RegularExpressionValidator
        Me.RETimeOutImpresion = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "RETimeOutImpresion"
        __ctrl.ErrorMessage = "Solo Digitos"
        __ctrl.ControlToValidate = "CTimeOutImpresion"
        __ctrl.ValidationExpression = "\d*"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the interval box at index 52. Its unit box is at 53 and its validators are at 54 and
    ''' 55.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCIntervaloMinutosCoves() As TextBox
        Dim __ctrl As New TextBox
        Me.CIntervaloMinutosCoves = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CIntervaloMinutosCoves"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        ' Columns 1 makes this box narrower than the Columns 5 unit box beside it, although it
        ' holds four digits.
        __ctrl.Columns = 1
        __ctrl.MaxLength = 4
        ' The default is 240 minutes, which is 4 hours. MaxLength 4 caps entries at 9999 minutes.
        __ctrl.Text = "240"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the read-only Minutos unit box at index 53.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlTextbox4() As TextBox
        Dim __ctrl As New TextBox
        Me.Textbox4 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Textbox4"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        __ctrl.Columns = 5
        __ctrl.MaxLength = 4
        __ctrl.ReadOnly = True
        __ctrl.Text = "Minutos"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlVIntervaloMinutosCoves() As RequiredFieldValidator
        Dim __ctrl As New RequiredFieldValidator
        Me.VIntervaloMinutosCoves = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VIntervaloMinutosCoves"
        __ctrl.ControlToValidate = "CIntervaloMinutosCoves"
        __ctrl.ErrorMessage = "*"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlREIntervaloMinutosCoves() As RegularExpressionValidator
        Dim __ctrl As New RegularExpressionValidator
        Me.REIntervaloMinutosCoves = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "REIntervaloMinutosCoves"
        __ctrl.ControlToValidate = "CIntervaloMinutosCoves"
        __ctrl.ErrorMessage = "Solo Digitos"
        __ctrl.ValidationExpression = "\d*"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCDirIPCodiServer() As TextBox
        Dim __ctrl As New TextBox
        Me.CDirIPCodiServer = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CDirIPCodiServer"
        ' The IP, port, DHCP, mask and gateway fields have no validators. They may be empty or
        ' hold any text up to their MaxLength.
        __ctrl.MaxLength = 20
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the port box at index 57, which has a cell of its own beside the caption "Puerto Codi
    ''' Server".
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCPuertoCodiServer() As TextBox
        Dim __ctrl As New TextBox
        Me.CPuertoCodiServer = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CPuertoCodiServer"
        ' MaxLength 4 means a port above 9999 cannot be typed.
        __ctrl.MaxLength = 4
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the box at index 58, rendered under the caption "DHCP Server".
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCDHCPServer() As TextBox
        Dim __ctrl As New TextBox
        Me.CDHCPServer = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CDHCPServer"
        __ctrl.MaxLength = 20
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the box at index 59, rendered under the caption "Mascara Subred".
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCMascaraSubred() As TextBox
        Dim __ctrl As New TextBox
        Me.CMascaraSubred = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CMascaraSubred"
        __ctrl.MaxLength = 20
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the box at index 60, the last input before the buttons.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCPuertaEnlace() As TextBox
        Dim __ctrl As New TextBox
        Me.CPuertaEnlace = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CPuertaEnlace"
        __ctrl.MaxLength = 20
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the Guardar button at index 61. A Button renders as a submit input and causes
    ''' validation by default, so clicking it runs every validator on the form in the browser before
    ''' posting, and again on the server before its click event is raised.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlBtnGuardar() As Button
        Dim __ctrl As New Button
        Me.BtnGuardar = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "BtnGuardar"
        __ctrl.Text = "Guardar"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the Salir input at index 62. It is an HTML control, so no skin is applied to it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlBtnAtras() As HtmlInputButton
        Dim __ctrl As New HtmlInputButton
        Me.BtnAtras = __ctrl
        __ctrl.ID = "BtnAtras"
        ' type="button" keeps this input from submitting the form, so the validators do not run
        ' when it is clicked.
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
        __ctrl.Value = "Salir"
        ' HtmlInputControl ignores an assigned Name. The rendered name comes from UniqueID, here
        ' "BtnAtras", so "BtnSalir" never appears in the output.
        __ctrl.Name = "BtnSalir"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the single server form and its 63 children, then hands rendering of the form's
    ''' contents to __Renderforma. The form itself is not skinned. Only the web controls inside it
    ''' call ApplyStyleSheetSkin.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlforma() As HtmlForm
        Dim __ctrl As New HtmlForm
        Me.forma = __ctrl
        __ctrl.ID = "forma"
        ' HtmlForm also renders its name from UniqueID and ignores this assignment. Because the
        ' form sits directly under the page, UniqueID equals the ID "forma", which is what the
        ' page script's document.forma relies on.
        __ctrl.Name = "forma"
        ' subm() is defined in the head script written by __Render__control1. Renaming either one
        ' breaks the submit handler.
        CType(__ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
        ' Controls are added in the order the render method expects. Each one's position here
        ' becomes its index in parameterContainer.Controls.
        Dim __ctrl1 As Label = Me.__BuildControlTitulo()
        ' The same parser interface is reused for every child, so each AddParsedSubObject call
        ' appends to the end of the form's Controls collection, and call order equals index.
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(__ctrl1)
        Dim __ctrl2 As TextBox = Me.__BuildControlCNumUsuario()
        __parser.AddParsedSubObject(__ctrl2)
        Dim __ctrl3 As Label = Me.__BuildControlLUsuario()
        __parser.AddParsedSubObject(__ctrl3)
        Dim __ctrl4 As TextBox = Me.__BuildControlCRazonSocial()
        __parser.AddParsedSubObject(__ctrl4)
        Dim __ctrl5 As RequiredFieldValidator = Me.__BuildControlVRazonSocial()
        __parser.AddParsedSubObject(__ctrl5)
        Dim __ctrl6 As RegularExpressionValidator = Me.__BuildControlRERazonSocial()
        __parser.AddParsedSubObject(__ctrl6)
        Dim __ctrl7 As TextBox = Me.__BuildControlCSiglas()
        __parser.AddParsedSubObject(__ctrl7)
        Dim __ctrl8 As RequiredFieldValidator = Me.__BuildControlVSiglas()
        __parser.AddParsedSubObject(__ctrl8)
        Dim __ctrl9 As RegularExpressionValidator = Me.__BuildControlRESiglas()
        __parser.AddParsedSubObject(__ctrl9)
        Dim __ctrl10 As TextBox = Me.__BuildControlCDireccion()
        __parser.AddParsedSubObject(__ctrl10)
        Dim __ctrl11 As RequiredFieldValidator = Me.__BuildControlVDireccion()
        __parser.AddParsedSubObject(__ctrl11)
        Dim __ctrl12 As RegularExpressionValidator = Me.__BuildControlREDireccion()
        __parser.AddParsedSubObject(__ctrl12)
        Dim __ctrl13 As TextBox = Me.__BuildControlCCiudad()
        __parser.AddParsedSubObject(__ctrl13)
        Dim __ctrl14 As RequiredFieldValidator = Me.__BuildControlVCiudad()
        __parser.AddParsedSubObject(__ctrl14)
        Dim __ctrl15 As RegularExpressionValidator = Me.__BuildControlRECiudad()
        __parser.AddParsedSubObject(__ctrl15)
        Dim __ctrl16 As TextBox = Me.__BuildControlCColonia()
        __parser.AddParsedSubObject(__ctrl16)
        Dim __ctrl17 As RequiredFieldValidator = Me.__BuildControlVColonia()
        __parser.AddParsedSubObject(__ctrl17)
        Dim __ctrl18 As RegularExpressionValidator = Me.__BuildControlREColonia()
        __parser.AddParsedSubObject(__ctrl18)
        Dim __ctrl19 As DropDownList = Me.__BuildControlCEstado()
        __parser.AddParsedSubObject(__ctrl19)
        Dim __ctrl20 As RequiredFieldValidator = Me.__BuildControlVEstado()
        __parser.AddParsedSubObject(__ctrl20)
        Dim __ctrl21 As TextBox = Me.__BuildControlCCodigoPostal()
        __parser.AddParsedSubObject(__ctrl21)
        Dim __ctrl22 As RequiredFieldValidator = Me.__BuildControlVCodigoPostal()
        __parser.AddParsedSubObject(__ctrl22)
        Dim __ctrl23 As RegularExpressionValidator = Me.__BuildControlRECodigoPostal()
        __parser.AddParsedSubObject(__ctrl23)
        Dim __ctrl24 As TextBox = Me.__BuildControlCRFC()
        __parser.AddParsedSubObject(__ctrl24)
        Dim __ctrl25 As RequiredFieldValidator = Me.__BuildControlVRFC()
        __parser.AddParsedSubObject(__ctrl25)
        Dim __ctrl26 As RegularExpressionValidator = Me.__BuildControlRERFC()
        __parser.AddParsedSubObject(__ctrl26)
        Dim __ctrl27 As TextBox = Me.__BuildControlCTelefono()
        __parser.AddParsedSubObject(__ctrl27)
        Dim __ctrl28 As RequiredFieldValidator = Me.__BuildControlVTelefono()
        __parser.AddParsedSubObject(__ctrl28)
        Dim __ctrl29 As RegularExpressionValidator = Me.__BuildControlRETelefono()
        __parser.AddParsedSubObject(__ctrl29)
        Dim __ctrl30 As TextBox = Me.__BuildControlCFax()
        __parser.AddParsedSubObject(__ctrl30)
        Dim __ctrl31 As RequiredFieldValidator = Me.__BuildControlVFax()
        __parser.AddParsedSubObject(__ctrl31)
        Dim __ctrl32 As RegularExpressionValidator = Me.__BuildControlREFax()
        __parser.AddParsedSubObject(__ctrl32)
        Dim __ctrl33 As TextBox = Me.__BuildControlCIVA()
        __parser.AddParsedSubObject(__ctrl33)
        Dim __ctrl34 As RequiredFieldValidator = Me.__BuildControlVIVA()
        __parser.AddParsedSubObject(__ctrl34)
        Dim __ctrl35 As RangeValidator = Me.__BuildControlREIVA()
        __parser.AddParsedSubObject(__ctrl35)
        Dim __ctrl36 As TextBox = Me.__BuildControlCClavePemex()
        __parser.AddParsedSubObject(__ctrl36)
        Dim __ctrl37 As RequiredFieldValidator = Me.__BuildControlRequiredfieldvalidator1()
        __parser.AddParsedSubObject(__ctrl37)
        Dim __ctrl38 As RegularExpressionValidator = Me.__BuildControlRegularexpressionvalidator1()
        __parser.AddParsedSubObject(__ctrl38)
        Dim __ctrl39 As Label = Me.__BuildControlLabelNumEs()
        __parser.AddParsedSubObject(__ctrl39)
        Dim __ctrl40 As TextBox = Me.__BuildControlCNumEs()
        __parser.AddParsedSubObject(__ctrl40)
        Dim __ctrl41 As RequiredFieldValidator = Me.__BuildControlVNumEs()
        __parser.AddParsedSubObject(__ctrl41)
        Dim __ctrl42 As RegularExpressionValidator = Me.__BuildControlRENumEs()
        __parser.AddParsedSubObject(__ctrl42)
        Dim __ctrl43 As TextBox = Me.__BuildControlCPeriodoDeReintentos()
        __parser.AddParsedSubObject(__ctrl43)
        Dim __ctrl44 As TextBox = Me.__BuildControlTextbox2()
        __parser.AddParsedSubObject(__ctrl44)
        Dim __ctrl45 As RequiredFieldValidator = Me.__BuildControlVPeriodoDeReintentos()
        __parser.AddParsedSubObject(__ctrl45)
        Dim __ctrl46 As RegularExpressionValidator = Me.__BuildControlREPeriodoDeReintentos()
        __parser.AddParsedSubObject(__ctrl46)
        Dim __ctrl47 As TextBox = Me.__BuildControlCMontoImpAutomatica()
        __parser.AddParsedSubObject(__ctrl47)
        Dim __ctrl48 As TextBox = Me.__BuildControlTextbox3()
        __parser.AddParsedSubObject(__ctrl48)
        Dim __ctrl49 As TextBox = Me.__BuildControlCTimeOutImpresion()
        __parser.AddParsedSubObject(__ctrl49)
        Dim __ctrl50 As TextBox = Me.__BuildControlTextbox1()
        __parser.AddParsedSubObject(__ctrl50)
        Dim __ctrl51 As RequiredFieldValidator = Me.__BuildControlVTimeOutImpresion()
        __parser.AddParsedSubObject(__ctrl51)
        Dim __ctrl52 As RegularExpressionValidator = Me.__BuildControlRETimeOutImpresion()
        __parser.AddParsedSubObject(__ctrl52)
        Dim __ctrl53 As TextBox = Me.__BuildControlCIntervaloMinutosCoves()
        __parser.AddParsedSubObject(__ctrl53)
        Dim __ctrl54 As TextBox = Me.__BuildControlTextbox4()
        __parser.AddParsedSubObject(__ctrl54)
        Dim __ctrl55 As RequiredFieldValidator = Me.__BuildControlVIntervaloMinutosCoves()
        __parser.AddParsedSubObject(__ctrl55)
        Dim __ctrl56 As RegularExpressionValidator = Me.__BuildControlREIntervaloMinutosCoves()
        __parser.AddParsedSubObject(__ctrl56)
        Dim __ctrl57 As TextBox = Me.__BuildControlCDirIPCodiServer()
        __parser.AddParsedSubObject(__ctrl57)
        Dim __ctrl58 As TextBox = Me.__BuildControlCPuertoCodiServer()
        __parser.AddParsedSubObject(__ctrl58)
        Dim __ctrl59 As TextBox = Me.__BuildControlCDHCPServer()
        __parser.AddParsedSubObject(__ctrl59)
        Dim __ctrl60 As TextBox = Me.__BuildControlCMascaraSubred()
        __parser.AddParsedSubObject(__ctrl60)
        Dim __ctrl61 As TextBox = Me.__BuildControlCPuertaEnlace()
        __parser.AddParsedSubObject(__ctrl61)
        Dim __ctrl62 As Button = Me.__BuildControlBtnGuardar()
        __parser.AddParsedSubObject(__ctrl62)
        Dim __ctrl63 As HtmlInputButton = Me.__BuildControlBtnAtras()
        ' BtnAtras goes in last, at index 62, the highest index __Renderforma reads.
        __parser.AddParsedSubObject(__ctrl63)
        ' From here on, the form's HTML comes from __Renderforma rather than from the default
        ' child rendering.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Renderforma))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Receives the form as parameterContainer and writes the form's inner markup: three echoed
    ''' hidden inputs, an optional script block, and then nested tables that mix literal cells,
    ''' resource slices and the 63 children by index. The form writes its own tag and hidden state
    ''' fields around this call.
    ''' </summary>
    Private Sub __Renderforma(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        ' These three values are echoed from the request into plain hidden inputs so they are
        ' posted again with the next submit. They are not server controls, so they have no view
        ' state.
        __w.Write(vbCrLf & vbTab & vbTab & vbTab)
        ' Request(name) looks in the query string first, then in posted form fields, cookies and
        ' server variables. On a postback, a value still present in the URL wins over the value in
        ' this hidden field.
        __w.Write("<input type=""hidden"" name=""CSobreNombre"" value=""")
        ' Encoding keeps a quote or angle bracket in the value from ending the attribute. A
        ' missing value leaves the attribute empty.
        __w.Write(Server.HtmlEncode(Request("CSobreNombre")))
        __w.Write(""" /> " & vbCrLf & "<input type=""hidden"" name=""CClave"" value=""")
        __w.Write(Server.HtmlEncode(Request("CClave")))
        __w.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""NumEs"" value=""")
        ' NumEs is echoed under that exact name. The text box with ID CNumEs posts under its own
        ' UniqueID, so the two values travel separately.
        __w.Write(Server.HtmlEncode(Request("NumEs")))
        __w.Write(""" />" & vbCrLf)
        ' This branch runs when the session user is zero or below. Under late binding a missing
        ' session entry compares as zero, so it takes this branch too.
        If Session("Usuario_COVES") <= 0 Then
            ' The literal written just after Session("Action") ends with a closing script tag, so
            ' it must stay paired with this chunk.
            Me.WriteUTF8ResourceString(__w, 0, 729, True)
            ' Whatever is stored under Action is written at this point. A missing entry writes
            ' nothing, which leaves the literal's &Bandera=1 directly after the resource slice.
            __w.Write(Session("Action"))
            ' The literal begins with &Bandera=1, so an Action of "pagina.aspx?x=1" becomes
            ' "pagina.aspx?x=1&Bandera=1". Its two branches then either submit the form named
            ' forma or send the browser to the exit page.
            __w.Write("&Bandera=1""" & vbTab & vbCrLf & vbTab & vbTab & "document.forma.submit();" & vbTab & vbTab & vbCrLf & vbTab & "}" & vbCrLf & vbTab & "else" & vbCrLf & vbTab & "{" & vbCrLf & vbTab & vbTab & "location='/covesR/comunes/salir.aspx';" & vbCrLf & vbTab & "}*/" & vbCrLf & vbTab & "</script>" & vbCrLf)
        End If
        ' The outer table opens here and is closed by the final Write in this method. Any cell or
        ' row added in between has to be closed inside that span.
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & "<table class=""TablaPrincipal"" id=""Table1"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
        ' Each index below refers to the position in which __BuildControlforma added the control,
        ' from Controls(0) = Titulo to Controls(62) = BtnAtras. Adding, removing or reordering a
        ' control there without renumbering every call here puts that control in the wrong table
        ' cell.
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
        ' Index 1 is CNumUsuario, which is invisible, so this call writes nothing.
        parameterContainer.Controls(1).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table class=""TablaSecAzul"" id=""Table2"" cellSpacing=""0"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr bgColor=""#000099"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Datos Generales</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""20%"">Usuario:" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        ' Index 2 is LUsuario, shown in the header cell beside "Usuario:".
        parameterContainer.Controls(2).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""2"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TABLE class=""TablaAncha"" id=""T1"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TR>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD>Razon Social</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        ' Indices 3, 4 and 5 are CRazonSocial and its two validators, written one after another
        ' inside the same cell, so the error markers appear right after the box.
        parameterContainer.Controls(3).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(4).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(5).RenderControl(__w)
        __w.Write("</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD>Nombre Corto</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        ' Indices 6 to 8 are the Siglas box and its validators, in the cell after the "Nombre
        ' Corto" caption on the same row as Razon Social.
        parameterContainer.Controls(6).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(7).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(8).RenderControl(__w)
        __w.Write("</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</TR>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TR>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD height=""26"">Direccion</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD height=""26"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        ' Indices 9 to 11 are the Direccion box and its validators, in the first pair of cells of
        ' the second row.
        parameterContainer.Controls(9).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(10).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(11).RenderControl(__w)
        __w.Write("</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD height=""26"">Ciudad</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD height=""26"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(12).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(13).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(14).RenderControl(__w)
        __w.Write("</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</TR>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TR>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD height=""26"">Colonia</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD height=""26"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        ' Indices 15 to 17 are the Colonia box and its validators, sharing a row with Estado.
        parameterContainer.Controls(15).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(16).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(17).RenderControl(__w)
        __w.Write("</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD height=""26"">Estado</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD height=""26"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        ' Estado has only a required validator, so it occupies two indices (18 and 19) instead of
        ' three.
        parameterContainer.Controls(18).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(19).RenderControl(__w)
        __w.Write("</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</TR>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TR>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD height=""26"">Codigo Postal</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD height=""26"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        ' Indices 20 to 22 are the postal-code box and its validators. After Estado's two indices,
        ' the three-per-field pattern resumes here.
        parameterContainer.Controls(20).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(21).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(22).RenderControl(__w)
        __w.Write("</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD height=""26"">RFC</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD height=""26"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        ' Indices 23 to 25 are the RFC box and its validators, on the same row as the postal code.
        parameterContainer.Controls(23).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(24).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(25).RenderControl(__w)
        __w.Write("</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</TR>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TR>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD height=""26"">Telefono</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD height=""26"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(26).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(27).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(28).RenderControl(__w)
        __w.Write("</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD height=""26"">Fax</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD height=""26"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        ' Indices 29 to 31 are the Fax box and its validators, on the same row as Telefono.
        parameterContainer.Controls(29).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(30).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(31).RenderControl(__w)
        __w.Write("</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</TR>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TR>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD height=""26"">IVA</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD height=""26"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        ' Indices 32 to 34 are the IVA box, its required validator and its range validator.
        parameterContainer.Controls(32).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(33).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(34).RenderControl(__w)
        __w.Write("</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD height=""26"">Clave Cliente PEMEX</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD height=""26"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        ' Indices 35 to 37 are the client-key box and its two numbered validators.
        parameterContainer.Controls(35).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(36).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(37).RenderControl(__w)
        __w.Write("</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</TR>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TR>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD height=""26"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        ' Index 38 is LabelNumEs. It fills the caption cell, where the other rows use literal
        ' text.
        parameterContainer.Controls(38).RenderControl(__w)
        __w.Write("</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD height=""26"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(39).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(40).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(41).RenderControl(__w)
        ' This chunk sits between RENumEs (index 41) and CPeriodoDeReintentos (index 42). It
        ' starts at 729, where the first chunk (offset 0, length 729) ended.
        Me.WriteUTF8ResourceString(__w, 729, 388, True)
        ' Indices 42 to 45 are CPeriodoDeReintentos, its Minutos unit box and its two validators.
        ' The unit box comes before the validators, so error text appears after the unit.
        parameterContainer.Controls(42).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(43).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(44).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(45).RenderControl(__w)
        __w.Write("</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD>Monto Imp Automatica</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        ' Index 46 is CMontoImpAutomatica. It has no validators, so the unit box at index 47
        ' follows it directly.
        parameterContainer.Controls(46).RenderControl(__w)
        __w.Write("&nbsp;" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        ' Index 47 is the Pesos unit box, separated from the amount by the &nbsp; written just
        ' before it.
        parameterContainer.Controls(47).RenderControl(__w)
        __w.Write("</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</TR>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TR>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD>Tiempo maximo para una impresion</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        ' Indices 48 to 51 are CTimeOutImpresion, its unit box, and its required and pattern
        ' validators.
        parameterContainer.Controls(48).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(49).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(50).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(51).RenderControl(__w)
        __w.Write("</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD>Intervalo para Generacion de Archivos COVES</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        ' Indices 52 to 55 are the interval box, an &nbsp;, its Minutos unit box and its two
        ' validators, in that order.
        parameterContainer.Controls(52).RenderControl(__w)
        __w.Write("&nbsp;" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(53).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(54).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(55).RenderControl(__w)
        ' This chunk sits between REIntervaloMinutosCoves (index 55) and CDirIPCodiServer (index
        ' 56). 729 + 388 = 1117.
        Me.WriteUTF8ResourceString(__w, 1117, 388, True)
        ' Index 56 is CDirIPCodiServer, written straight after the resource slice, with no literal
        ' between them.
        parameterContainer.Controls(56).RenderControl(__w)
        __w.Write("</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD>Puerto Codi Server</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        ' Index 57 is CPuertoCodiServer. The network fields from 56 to 60 have no validators, so
        ' each takes a single index.
        parameterContainer.Controls(57).RenderControl(__w)
        __w.Write("</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</TR>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TR>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD height=""26"">DHCP Server</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD height=""26"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        ' Index 58 is CDHCPServer, in the first cell of a new row.
        parameterContainer.Controls(58).RenderControl(__w)
        __w.Write("</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD>Mascara Subred</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        ' Index 59 is CMascaraSubred, on the same row as the DHCP field.
        parameterContainer.Controls(59).RenderControl(__w)
        __w.Write("</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</TR>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TR>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD height=""26"">Puerta Enlace</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD height=""26"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        ' Index 60 is CPuertaEnlace. The resource slice that follows comes before the buttons.
        parameterContainer.Controls(60).RenderControl(__w)
        ' This chunk sits between CPuertaEnlace (index 60) and BtnGuardar (index 61). 1117 + 388 =
        ' 1505.
        Me.WriteUTF8ResourceString(__w, 1505, 338, True)
        ' Index 61 is BtnGuardar. The &nbsp; after it puts a space between it and the Salir
        ' button.
        parameterContainer.Controls(61).RenderControl(__w)
        __w.Write("&nbsp; ")
        ' Index 62 is BtnAtras, the last control added to the form.
        parameterContainer.Controls(62).RenderControl(__w)
        ' This single Write closes the inner table, its cell and row, the blue section table, and
        ' the outer table opened at the start of this method, in that order.
        __w.Write("</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</TR>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</TABLE>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab)
    End Sub

    ''' <summary>
    ''' Called once per instance from FrameworkInitialize with the page itself as __ctrl. The form
    ''' therefore becomes a child of the page, and the page's own output goes through
    ''' __Render__control1.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_estaciondeservicio_alta_estacion_aspx)
        ' Culture is set before any control is built, so culture-dependent values are created
        ' under it.
        Me.InitializeCulture()
        ' The whole form subtree, all 63 children included, is built before the form is attached
        ' to the page.
        Dim __ctrl1 As HtmlForm = Me.__BuildControlforma()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        ' The form is the page's only child, which is why __Render__control1 renders it as
        ' Controls(0).
        __parser.AddParsedSubObject(__ctrl1)
        ' With this delegate set, the page's children are not rendered in the default way.
        ' __Render__control1 decides where the form goes inside the surrounding HTML.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
    End Sub

    ''' <summary>
    ''' Writes the HTML shell, including the head with its permission-dependent menu script, and
    ''' then the form. Its resource slices start at 1843, after the ones __Renderforma uses, yet
    ''' they reach the output first, because the form is rendered from inside this method near its
    ''' end.
    ''' </summary>
    Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        __w.Write(vbCrLf & "<html>" & vbCrLf & vbTab & "<head>" & vbCrLf & vbTab & vbTab & "<LINK href=""/covesR/css/Estilo1.css"" rel=""stylesheet""></LINK>" & vbCrLf & vbTab & vbTab)
        ' The title is a fixed literal and does not depend on the session or the query.
        __w.Write("<title>.:Control Volumetrico:.</title>")
        ' 1505 + 338 = 1843, so this chunk continues directly after the last one used inside the
        ' form.
        Me.WriteUTF8ResourceString(__w, 1843, 337, True)
        ' Every permission flag starts False and is set True only by a matching option code. Any
        ' code the query does not return leaves its menu item out.
        Dim Activacion, Bandera1, Bandera2, Autoservicio, CambioPrecios, CapturarRecepciones, RecepcionManual, Bandera3, Opcion13 As Boolean
        Dim Comando As SqlCommand
        ' Conexion and Lector start as Nothing so the Finally block can tell which of them was
        ' actually created before a failure.
        Dim Conexion As SqlConnection = Nothing
        Comando = New SqlCommand
        Dim RegistroBitacora, Opcion14, Bandera4, Bandera5, Usuarios, Opcion53, Opcion51, Opcion12, Bandera6, Bandera7, Opcion42, Bandera8, Bandera9, Opcion11, Opcion41, EstadoDispensarios, Existencias, Bandera10, Bandera11, Opcion69, Opcion71, Opcion73, Bandera12 As Boolean
        ' Stays 0 when the query returns no rows or is not run at all. That is the case that lets
        ' the Autoservicio item appear for a user holding code 67.
        Dim PumpNumberEnabler As Integer
        Dim Recepciones As Boolean
        Dim Lector As SqlDataReader = Nothing
        Dim Opcion101, ReportesGenerales, ReportesPersonalizados, Bandera13 As Boolean
        Dim Sql As String
        ' The connection string is read from application state on every render.
        Dim StrConexion As String = CStr(Application("Conexion"))
        Sql = ""
        Opcion11 = False
        Opcion12 = False
        Opcion13 = False
        Dim Bandera14, Bandera15 As Boolean
        Dim Bandera16 As Boolean = False
        Opcion14 = False
        Bandera8 = False
        Bandera6 = False
        Bandera12 = False
        Bandera14 = False
        Bandera4 = False
        Bandera9 = False
        Bandera7 = False
        Bandera3 = False
        Bandera15 = False
        Bandera5 = False
        Opcion41 = False
        Opcion42 = False
        Dim Bandera17 As Boolean = False
        Usuarios = False
        Opcion69 = False
        Dim Bandera18 As Boolean = False
        Opcion53 = False
        CambioPrecios = False
        Opcion71 = False
        Opcion73 = False
        Opcion51 = False
        Bandera2 = False
        RegistroBitacora = False
        Activacion = False
        Opcion101 = False
        Bandera10 = False
        Autoservicio = False
        ReportesGenerales = False
        ReportesPersonalizados = False
        Bandera11 = False
        Bandera13 = False
        Bandera1 = False
        Existencias = False
        Recepciones = False
        EstadoDispensarios = False
        CapturarRecepciones = False
        RecepcionManual = False
        ' When no numeric user is in session, no query runs and every flag stays False. The menu
        ' then shows only its unconditional entries, such as the separator, Cerrar Session and
        ' Salir.
        If IsNumeric(Session("Usuario_COVES")) Then
          ' Only the connection and reader work sit inside the Try. An exception from Open,
          ' ExecuteReader or a conversion in the loop propagates after Finally closes what was
          ' opened, and the rest of the page is not written.
          Try
            Conexion = New SqlConnection(StrConexion)
            ' The connection is opened only after the session check passes, so a request with no
            ' numeric user never touches the database here.
            Conexion.Open()
            Comando.Connection = Conexion
            ' The WHERE clause filters on a column of the outer-joined table, so a user with no
            ' rows in TOpcionesCovesAut gets no rows back and every flag stays False.
            Sql = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) From TUsuariosCoves left outer join TOpcionesCovesAut on TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves Where TOpcionesCovesAut.NumUsuarioCoves = @NumUsuarioCoves"
            Comando.CommandText = Sql
            ' The session value is bound as a parameter rather than spliced into the SQL text. Its
            ' parameter type is inferred from whatever type is stored in the session.
            Comando.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES"))
            ' The reader yields one row per option code held by the user. The join to the user
            ' table adds no columns to the result.
            Lector = Comando.ExecuteReader()
            While Lector.Read()
                ' The subquery returns the same count on every row, so this assignment repeats one
                ' value. For example, three positions with PumpNumberEnabler above zero give 3 on
                ' every row, which later hides the Autoservicio item.
                PumpNumberEnabler = CInt(Lector("PumpNumberEnabler"))
                ' Each returned row grants one menu option by its code. Codes not listed here are
                ' ignored, and a code that appears twice only sets its flag again.
                Select Case Lector("opcion")
                    ' The column is read as "opcion" while the query names it Opcion. The reader's
                    ' name lookup falls back to a case-insensitive match, so both refer to the
                    ' same column. Under late binding each Case compares the value with a string,
                    ' so a numeric 11 and the text "11" both match.
                    Case "11"
                        Opcion11 = True
                    Case "12"
                        Opcion12 = True
                    Case "13"
                        Opcion13 = True
                    Case "14"
                        Opcion14 = True
                    Case "41"
                        Opcion41 = True
                    Case "42"
                        Opcion42 = True
                    Case "43"
                        Usuarios = True
                    Case "51"
                        Opcion51 = True
                    Case "53"
                        Opcion53 = True
                    Case "55"
                        CambioPrecios = True
                    Case "57"
                        ReportesGenerales = True
                    Case "63"
                        ReportesPersonalizados = True
                    Case "67"
                        Autoservicio = True
                    Case "69"
                        Opcion69 = True
                    Case "71"
                        Opcion71 = True
                    Case "73"
                        Opcion73 = True
                    Case "91"
                        RegistroBitacora = True
                    Case "101"
                        Opcion101 = True
                    Case "103"
                        Existencias = True
                    Case "105"
                        Recepciones = True
                    Case "107"
                        EstadoDispensarios = True
                    Case "109"
                        RecepcionManual = True
                    Case "110"
                        CapturarRecepciones = True
                    ' Code 120 shows nothing by itself. Activacion is read only inside the
                    ' RegistroBitacora block further down.
                    Case "120"
                        Activacion = True
                End Select
            End While
            ' The reader is closed before its connection. Both are opened only inside this branch,
            ' so they are closed only here.
          Finally
            If Lector IsNot Nothing Then Lector.Close()
            If Conexion IsNot Nothing Then Conexion.Close()
          End Try
        End If
        ' The resource chunks are read as consecutive slices of one string, each starting where
        ' the previous one ended. For example, 2180 + 2180 = 4360 is where the next chunk begins,
        ' and 4360 + 274 = 4634. Changing any length shifts every later offset.
        Me.WriteUTF8ResourceString(__w, 2180, 2180, True)
        ' And evaluates both sides. The item appears only for a user with code 67 when no position
        ' has PumpNumberEnabler above zero. With code 67 and a count of 2, it stays hidden.
        If PumpNumberEnabler = 0 And Autoservicio Then
            __w.Write(vbCrLf & "aI(""showmenu=Autoservicio;text=Autoservicio;"");" & vbCrLf)
        End If
        ' This is the only chunk written with the last argument False; every other call passes
        ' True.
        Me.WriteUTF8ResourceString(__w, 4360, 274, False)
        ' Code 103 adds two entries at once, Existencias and Existencia a una Fecha.
        If Existencias Then
            __w.Write(vbCrLf & "aI(""text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;"");" & vbCrLf & "aI(""text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;"");" & vbCrLf)
        End If
        ' Code 105 adds the single Recepciones entry.
        If Recepciones Then
            __w.Write(vbCrLf & "aI(""text=Recepciones;url=/covesR/tanques/recepciones/recepcion.aspx;"");" & vbCrLf)
        End If
        ' The separator, Cerrar Session and Salir entries are written for every user, whatever
        ' their permissions. The same literal then opens the Reportes menu.
        __w.Write(vbCrLf & "aI(""text=---------;url=;"");" & vbCrLf & "aI(""text=Cerrar Session;url=/covesR/coves.aspx?abandon=1;"");" & vbCrLf & "aI(""text=Salir;url=/covesR/comunes/salir.asp;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Reportes"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        ' Code 57 adds Reportes Generales as the first possible item of the Reportes menu opened
        ' just above.
        If ReportesGenerales Then
            __w.Write(vbCrLf & "aI(""text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;"");" & vbCrLf)
        End If
        If ReportesPersonalizados Then
            __w.Write(vbCrLf & "aI(""text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf)
        End If
        ' 4360 + 274 = 4634. This slice is written whether or not any Reportes item was added
        ' before it.
        Me.WriteUTF8ResourceString(__w, 4634, 361, True)
        ' Code 110 controls this item. Code 109 separately controls Recepcion Manual further down.
        If CapturarRecepciones Then
            __w.Write(vbCrLf & "aI(""text=Capturar Recepciones;url=/covesR/tanques/adminrecepciones/admin_recep.aspx;"");" & vbCrLf)
        End If
        ' Code 55 adds Cambio de Precios.
        If CambioPrecios Then
            __w.Write(vbCrLf & "aI(""text=Cambio de Precios;url=/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx;"");" & vbCrLf)
        End If
        ' Code 43 adds Usuarios.
        If Usuarios Then
            __w.Write(vbCrLf & "aI(""text=Usuarios;url=/covesR/usuarios/listar_usuarios.aspx;"");" & vbCrLf)
        End If
        If RegistroBitacora Then
            __w.Write(vbCrLf & "aI(""text=Registro Bitacora;url=/covesR/gasolinera/registrobitacora/reg_bitacora.aspx;"");" & vbCrLf)
        End If
        ' 4634 + 361 = 4995, and this slice ends at 5263, where the conditional slice below
        ' begins.
        Me.WriteUTF8ResourceString(__w, 4995, 268, True)
        ' Code 109 adds Recepcion Manual, independent of code 110.
        If RecepcionManual Then
            __w.Write(vbCrLf & "aI(""text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;"");" & vbCrLf)
        End If
        ' Code 63 controls two entries: this one and the Reportes Personalizados item written
        ' earlier in the Reportes menu.
        If ReportesPersonalizados Then
            __w.Write(vbCrLf & "aI(""text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;"");" & vbCrLf)
        End If
        ' Code 91 controls both the Registro Bitacora item and this whole block. The activation
        ' item therefore shows only when the user has both 91 and 120.
        If RegistroBitacora Then
            ' This slice, 5263 to 5793, is skipped entirely when RegistroBitacora is False. The
            ' next slice still starts at 5793, because offsets are fixed positions in the resource
            ' and not a running cursor.
            Me.WriteUTF8ResourceString(__w, 5263, 530, True)
            If Activacion Then
                __w.Write(vbCrLf & "aI(""text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;"");" & vbCrLf)
            End If
            ' The Estacion de Servicio submenu entry is also written only inside this block, so
            ' users without code 91 never see it.
            __w.Write(vbCrLf & "aI(""showmenu=estacion;text=Estacion de Servicio;"");" & vbCrLf)
        End If
        ' 5793 + 1242 = 7035, where the final slice starts.
        Me.WriteUTF8ResourceString(__w, 5793, 1242, True)
        If EstadoDispensarios Then
            ' Code 107 controls this item. The tab after the line break matches the indentation of
            ' the chunk that follows.
            __w.Write(vbCrLf & "aI(""text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;"");" & vbCrLf & vbTab)
        End If
        ' This last slice ends at 7035 + 285 = 7320, the end of the range the two render methods
        ' read.
        Me.WriteUTF8ResourceString(__w, 7035, 285, True)
        ' The form's onsubmit calls this empty subm(). It has to exist, or the browser reports a
        ' script error on submit.
        __w.Write(vbCrLf & vbTab & vbTab & "<SCRIPT language=""JavaScript"" src=""/covesR/js/MenuArriba/mmenu.js""></SCRIPT>" & vbCrLf & vbTab & vbTab & "<script>" & vbCrLf & vbTab & vbTab & "function subm()" & vbCrLf & vbTab & vbTab & "{" & vbCrLf & vbCrLf & vbTab & vbTab & "}" & vbCrLf & vbTab & vbTab & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & vbCrLf & vbTab & vbTab)
        ' The logo div is absolutely positioned 60px from the top, so the three <br> lines before
        ' it move only the form, not the logo.
        __w.Write("<br>" & vbCrLf & "<br>" & vbCrLf & "<br>" & vbCrLf & "<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 60px""><img src=""/covesR/design/coves.gif"" width=""130""></div>")
        ' Index 0 is the server form added in __BuildControlTree. It is rendered after the logo
        ' div and before the body closes.
        parameterContainer.Controls(0).RenderControl(__w)
        ' The closing tags are written after the form, so the form's own output, including
        ' __Renderforma's tables, sits entirely inside the body.
        __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' The resource pointer must be set before any render method calls WriteUTF8ResourceString,
        ' because every chunk offset is relative to it.
        Me.SetStringResourcePointer(__stringResource, 0)
        ' Building the tree here, before Init, means every control field is filled by the time the
        ' base page's events run.
        Me.__BuildControlTree(Me)
        ' The dependencies gathered once in the constructor are attached to every instance of the
        ' page.
        Me.AddWrappedFileDependencies(__fileDependencies)
        ' Request validation is switched on here. Reading a posted value that contains markup-like
        ' text later, such as Request("CClave") during rendering, raises an exception instead of
        ' returning the text.
        Me.Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Function GetTypeHashCode() As Integer
        Return 667236185
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
        ' Requests are handed to the AspCompat path so the page runs in the mode set by
        ' AspCompatMode in the constructor.
        Return Me.AspCompatBeginProcessRequest(context, cb, data)
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
        ' This completes a request begun through AspCompatBeginProcessRequest and must stay paired
        ' with it.
        Me.AspCompatEndProcessRequest(ar)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
