' Builds and renders the form for entering a new tank: a number, service station, description,
' product, a second tank number, state, bottom volume, capacity, minimum volume and console, with
' Accept and Exit buttons. FrameworkInitialize loads the shared string resource, then builds the
' control tree. The tree is one form whose 26 children are created by the __BuildControl*
' functions in a fixed order, and both render delegates read those children by index. The page
' render also queries the current user's option codes to decide which menu entries to write before
' the form. The page runs in ASP compatibility mode, so requests go through the asynchronous
' Begin/End handlers.
Imports coves
Namespace Global.ASP

''' <summary>
''' Page class that fills the control fields declared on coves.tanque_nuevo, so the base class's
''' event code works on the instances built here.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()> _
Public Class tanques_admintanques_tanque_nuevo_aspx
    Inherits coves.tanque_nuevo
    Implements System.Web.IHttpAsyncHandler

    ''' <summary>
    ''' Shared by every instance of the page. It stays False until the first constructor has loaded
    ''' the string resource and the dependency list.
    ''' </summary>
    Private Shared __initialized As Boolean

    ''' <summary>
    ''' Page string resource read once per type. WriteUTF8ResourceString copies blocks of it by
    ''' offset and length during rendering.
    ''' </summary>
    Private Shared __stringResource As Object

    ''' <summary>
    ''' Wrapped list of the markup, code and include files this page depends on. FrameworkInitialize
    ''' registers it on each request.
    ''' </summary>
    Private Shared __fileDependencies As Object

    ''' <summary>
    ''' Sets the page's virtual path. The first instance also fills the shared resource and
    ''' dependency fields. Every instance then sets the script timeout and ASP compatibility mode.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub New()
        MyBase.New()
        ' The path must be set before ReadStringResource and GetWrappedFileDependencies, which
        ' resolve relative to this page.
        Me.AppRelativeVirtualPath = "~/tanques/admintanques/tanque_nuevo.aspx"
        ' There is no lock here, so two first requests arriving together can both run this block.
        ' Each run assigns the same kind of values.
        If (__initialized = False) Then
            __stringResource = Me.ReadStringResource()
            ' Dim with upper bound 5 gives six slots, indices 0 to 5. Adding a dependency means
            ' raising this bound.
            Dim dependencies(5) As String
            dependencies(0) = "~/tanques/admintanques/tanque_nuevo.aspx"
            dependencies(1) = "~/tanques/admintanques/tanque_nuevo.aspx.vb"
            dependencies(2) = "~/comunes/title.asp"
            dependencies(3) = "~/comunes/menu_arriba.aspx"
            dependencies(4) = "~/comunes/arriba.asp"
            dependencies(5) = "~/comunes/session_coves.asp"
            ' If any listed file changes, the page is invalidated.
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' Server.ScriptTimeout is measured in seconds and applies to the whole request.
        Server.ScriptTimeout = 30000000
        ' Compatibility mode is what makes BeginProcessRequest route through
        ' AspCompatBeginProcessRequest.
        Me.AspCompatMode = True
    End Sub

    ''' <summary>
    ''' Returning False stops handlers such as Page_Load from being bound by method name. Any
    ''' handler has to be attached explicitly, for example with Handles in the base class.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Dim autoEventWireup As Boolean = False
            Return autoEventWireup
        End Get
    End Property

    ''' <summary>
    ''' Builds the heading label. Its only content is a literal child, so the heading text comes
    ''' from that child and not from the Text property.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlTitulo() As System.Web.UI.WebControls.Label

        Dim __ctrl As System.Web.UI.WebControls.Label

        Dim __parser As System.Web.UI.IParserAccessor

        __ctrl = New System.Web.UI.WebControls.Label

        ' The field is assigned before any properties are set, so the base class sees the same
        ' instance that ends up in the tree.
        Me.Titulo = __ctrl

        ' Applies the theme skin before the ID and other properties, so values set afterwards in
        ' this method override the skin.
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Titulo"

        __parser = CType(__ctrl, System.Web.UI.IParserAccessor)

        ' AddParsedSubObject adds the literal as a child control, and the label renders its
        ' children when Text is empty.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(" Tanque Nuevo"))

        Return __ctrl

    End Function

    ''' <summary>
    ''' Label for the user name. It renders as Controls(1) of the form, next to the "Usuario:"
    ''' caption. It gets no text here.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlLUsuario() As System.Web.UI.WebControls.Label

        Dim __ctrl As System.Web.UI.WebControls.Label

        __ctrl = New System.Web.UI.WebControls.Label

        Me.LUsuario = __ctrl

        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LUsuario"
        __ctrl.CssClass = "Labels"

        Return __ctrl

    End Function

    ''' <summary>
    ''' Tank number input. VNumTanque and RENumTanque find it through the ID "CNumTanque", so
    ''' renaming the ID breaks both validators.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlCNumTanque() As System.Web.UI.WebControls.TextBox

        Dim __ctrl As System.Web.UI.WebControls.TextBox

        __ctrl = New System.Web.UI.WebControls.TextBox

        Me.CNumTanque = __ctrl

        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumTanque"

        Return __ctrl

    End Function

    ''' <summary>
    ''' Rejects an empty or all-whitespace tank number and shows "*" next to the field. The range
    ''' validator below lets empty input pass, so this check is what makes the field mandatory.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlVNumTanque() As System.Web.UI.WebControls.RequiredFieldValidator

        Dim __ctrl As System.Web.UI.WebControls.RequiredFieldValidator

        __ctrl = New System.Web.UI.WebControls.RequiredFieldValidator

        Me.VNumTanque = __ctrl

        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VNumTanque"
        __ctrl.ErrorMessage = "*"
        __ctrl.ControlToValidate = "CNumTanque"

        Return __ctrl

    End Function

    ''' <summary>
    ''' Whole numbers from 1 to 99 only. For example "7" passes, while "0", "100" and "7.5" fail
    ''' with "Error". An empty value is passed on to VNumTanque.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlRENumTanque() As System.Web.UI.WebControls.RangeValidator

        Dim __ctrl As System.Web.UI.WebControls.RangeValidator

        __ctrl = New System.Web.UI.WebControls.RangeValidator

        Me.RENumTanque = __ctrl

        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "RENumTanque"
        __ctrl.ErrorMessage = "Error"
        __ctrl.ControlToValidate = "CNumTanque"
        ' With Type Integer, the minimum and maximum strings are compared as numbers, not as text,
        ' so "9" is below "99".
        __ctrl.Type = System.Web.UI.WebControls.ValidationDataType.Integer
        __ctrl.MaximumValue = "99"
        __ctrl.MinimumValue = "1"

        Return __ctrl

    End Function

    ''' <summary>
    ''' Station selector. This builder adds no items. They come from binding a data source whose
    ''' rows have NumEs (the posted value) and Siglas (the shown text) columns.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlCNumEs() As System.Web.UI.WebControls.DropDownList

        Dim __ctrl As System.Web.UI.WebControls.DropDownList

        __ctrl = New System.Web.UI.WebControls.DropDownList

        Me.CNumEs = __ctrl

        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumEs"
        __ctrl.DataValueField = "NumEs"
        __ctrl.DataTextField = "Siglas"

        Return __ctrl

    End Function

    ''' <summary>
    ''' MaxLength 20 only limits what the browser lets the user type. The server still receives
    ''' whatever is posted.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlCDescripcion() As System.Web.UI.WebControls.TextBox

        Dim __ctrl As System.Web.UI.WebControls.TextBox

        __ctrl = New System.Web.UI.WebControls.TextBox

        Me.CDescripcion = __ctrl

        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CDescripcion"
        __ctrl.MaxLength = 20

        Return __ctrl

    End Function

    ''' <summary>
    ''' Makes the description mandatory. REDescripcion accepts an empty string, so without this
    ''' validator a blank description would pass.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlVDescripcion() As System.Web.UI.WebControls.RequiredFieldValidator

        Dim __ctrl As System.Web.UI.WebControls.RequiredFieldValidator

        __ctrl = New System.Web.UI.WebControls.RequiredFieldValidator

        Me.VDescripcion = __ctrl

        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VDescripcion"
        __ctrl.ErrorMessage = "*"
        __ctrl.ControlToValidate = "CDescripcion"

        Return __ctrl

    End Function

    ''' <summary>
    ''' Limits the description to one character set. The pattern has to match the whole entry, so a
    ''' single character outside it fails the field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlREDescripcion() As System.Web.UI.WebControls.RegularExpressionValidator

        Dim __ctrl As System.Web.UI.WebControls.RegularExpressionValidator

        __ctrl = New System.Web.UI.WebControls.RegularExpressionValidator

        Me.REDescripcion = __ctrl

        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "REDescripcion"
        __ctrl.ErrorMessage = "Error"
        __ctrl.ControlToValidate = "CDescripcion"
        ' Allowed characters are ASCII letters, ñ/Ñ, accented vowels, digits, whitespace and _ . -
        ' # @ +. For example "Tanque #3 Magna" passes, but "Tanque/3" fails because of the slash.
        __ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"

        Return __ctrl

    End Function

    ''' <summary>
    ''' Product selector, bound by the data source's Descripcion (text) and Producto (value)
    ''' columns.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlCProducto() As System.Web.UI.WebControls.DropDownList

        Dim __ctrl As System.Web.UI.WebControls.DropDownList

        __ctrl = New System.Web.UI.WebControls.DropDownList

        Me.CProducto = __ctrl

        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CProducto"
        __ctrl.DataTextField = "Descripcion"
        __ctrl.DataValueField = "Producto"

        Return __ctrl

    End Function

    ''' <summary>
    ''' Second numeric tank identifier. It follows the same three-control pattern as CNumTanque:
    ''' input, required check, range check.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlCNumTanqueVeederRoot() As System.Web.UI.WebControls.TextBox

        Dim __ctrl As System.Web.UI.WebControls.TextBox

        __ctrl = New System.Web.UI.WebControls.TextBox

        Me.CNumTanqueVeederRoot = __ctrl

        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumTanqueVeederRoot"

        Return __ctrl

    End Function

    ''' <summary>
    ''' Shows "*" when the CNumTanqueVeederRoot input is left blank.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlVNumTanqueVeederRoot() As System.Web.UI.WebControls.RequiredFieldValidator

        Dim __ctrl As System.Web.UI.WebControls.RequiredFieldValidator

        __ctrl = New System.Web.UI.WebControls.RequiredFieldValidator

        Me.VNumTanqueVeederRoot = __ctrl

        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VNumTanqueVeederRoot"
        __ctrl.ErrorMessage = "*"
        __ctrl.ControlToValidate = "CNumTanqueVeederRoot"

        Return __ctrl

    End Function

    ''' <summary>
    ''' Same 1 to 99 integer range as RENumTanque. For example "12" passes and "120" fails.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlRENumTanqueVeederRoot() As System.Web.UI.WebControls.RangeValidator

        Dim __ctrl As System.Web.UI.WebControls.RangeValidator

        __ctrl = New System.Web.UI.WebControls.RangeValidator

        Me.RENumTanqueVeederRoot = __ctrl

        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "RENumTanqueVeederRoot"
        __ctrl.ErrorMessage = "Error"
        __ctrl.ControlToValidate = "CNumTanqueVeederRoot"
        __ctrl.Type = System.Web.UI.WebControls.ValidationDataType.Integer
        __ctrl.MaximumValue = "99"
        __ctrl.MinimumValue = "1"

        Return __ctrl

    End Function

    ''' <summary>
    ''' Tank state selector. It shows Descripcion and posts the EstadoPemex column value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlCEstadoTanque() As System.Web.UI.WebControls.DropDownList

        Dim __ctrl As System.Web.UI.WebControls.DropDownList

        __ctrl = New System.Web.UI.WebControls.DropDownList

        Me.CEstadoTanque = __ctrl

        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CEstadoTanque"
        __ctrl.DataTextField = "Descripcion"
        __ctrl.DataValueField = "EstadoPemex"

        Return __ctrl

    End Function

    ''' <summary>
    ''' Bottom-volume input, checked by VVolumenFondaje and REVolumenFondaje.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlCVolumenFondaje() As System.Web.UI.WebControls.TextBox

        Dim __ctrl As System.Web.UI.WebControls.TextBox

        __ctrl = New System.Web.UI.WebControls.TextBox

        Me.CVolumenFondaje = __ctrl

        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CVolumenFondaje"

        Return __ctrl

    End Function

    ''' <summary>
    ''' Requires a bottom volume before the form can be accepted.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlVVolumenFondaje() As System.Web.UI.WebControls.RequiredFieldValidator

        Dim __ctrl As System.Web.UI.WebControls.RequiredFieldValidator

        __ctrl = New System.Web.UI.WebControls.RequiredFieldValidator

        Me.VVolumenFondaje = __ctrl

        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VVolumenFondaje"
        __ctrl.ErrorMessage = "*"
        __ctrl.ControlToValidate = "CVolumenFondaje"

        Return __ctrl

    End Function

    ''' <summary>
    ''' Range check on the bottom volume, with decimals allowed.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlREVolumenFondaje() As System.Web.UI.WebControls.RangeValidator

        Dim __ctrl As System.Web.UI.WebControls.RangeValidator

        __ctrl = New System.Web.UI.WebControls.RangeValidator

        Me.REVolumenFondaje = __ctrl

        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "REVolumenFondaje"
        __ctrl.ErrorMessage = "Error"
        __ctrl.ControlToValidate = "CVolumenFondaje"
        ' Type Double compares as decimal numbers using the page culture. For example "1500.5"
        ' passes, "0.5" fails for being below 1, and "10000000" fails for being above 9999999.
        __ctrl.Type = System.Web.UI.WebControls.ValidationDataType.Double
        __ctrl.MaximumValue = "9999999"
        __ctrl.MinimumValue = "1"

        Return __ctrl

    End Function

    ''' <summary>
    ''' Capacity input, checked by VCapacidad and RECapacidad.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlCCapacidad() As System.Web.UI.WebControls.TextBox

        Dim __ctrl As System.Web.UI.WebControls.TextBox

        __ctrl = New System.Web.UI.WebControls.TextBox

        Me.CCapacidad = __ctrl

        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CCapacidad"

        Return __ctrl

    End Function

    ''' <summary>
    ''' Requires a capacity value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlVCapacidad() As System.Web.UI.WebControls.RequiredFieldValidator

        Dim __ctrl As System.Web.UI.WebControls.RequiredFieldValidator

        __ctrl = New System.Web.UI.WebControls.RequiredFieldValidator

        Me.VCapacidad = __ctrl

        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VCapacidad"
        __ctrl.ErrorMessage = "*"
        __ctrl.ControlToValidate = "CCapacidad"

        Return __ctrl

    End Function

    ''' <summary>
    ''' Capacity must be a number from 1 to 9999999. For example "40000" passes and "-5" fails.
    ''' Nothing here compares capacity with the other volumes.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlRECapacidad() As System.Web.UI.WebControls.RangeValidator

        Dim __ctrl As System.Web.UI.WebControls.RangeValidator

        __ctrl = New System.Web.UI.WebControls.RangeValidator

        Me.RECapacidad = __ctrl

        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "RECapacidad"
        __ctrl.ErrorMessage = "Error"
        __ctrl.ControlToValidate = "CCapacidad"
        __ctrl.Type = System.Web.UI.WebControls.ValidationDataType.Double
        __ctrl.MaximumValue = "9999999"
        __ctrl.MinimumValue = "1"

        Return __ctrl

    End Function

    ''' <summary>
    ''' Minimum-volume input, checked by VVolumenMinimo and REVolumenMinimo.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlCVolumenMinimo() As System.Web.UI.WebControls.TextBox

        Dim __ctrl As System.Web.UI.WebControls.TextBox

        __ctrl = New System.Web.UI.WebControls.TextBox

        Me.CVolumenMinimo = __ctrl

        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CVolumenMinimo"

        Return __ctrl

    End Function

    ''' <summary>
    ''' Requires a minimum volume. The properties are set in a different order from the other
    ''' validators, but the result is the same.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlVVolumenMinimo() As System.Web.UI.WebControls.RequiredFieldValidator

        Dim __ctrl As System.Web.UI.WebControls.RequiredFieldValidator

        __ctrl = New System.Web.UI.WebControls.RequiredFieldValidator

        Me.VVolumenMinimo = __ctrl

        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VVolumenMinimo"
        __ctrl.ControlToValidate = "CVolumenMinimo"
        __ctrl.ErrorMessage = "*"

        Return __ctrl

    End Function

    ''' <summary>
    ''' Minimum volume uses the same 1 to 9999999 decimal range as capacity and bottom volume.
    ''' Property order does not matter because no check runs until validation.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlREVolumenMinimo() As System.Web.UI.WebControls.RangeValidator

        Dim __ctrl As System.Web.UI.WebControls.RangeValidator

        __ctrl = New System.Web.UI.WebControls.RangeValidator

        Me.REVolumenMinimo = __ctrl

        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "REVolumenMinimo"
        __ctrl.ControlToValidate = "CVolumenMinimo"
        __ctrl.ErrorMessage = "Error"
        __ctrl.MinimumValue = "1"
        __ctrl.MaximumValue = "9999999"
        __ctrl.Type = System.Web.UI.WebControls.ValidationDataType.Double

        Return __ctrl

    End Function

    ''' <summary>
    ''' Console selector, bound by the Descripcion (text) and NumControladorTanques (value) columns.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlCNumControladorTanques() As System.Web.UI.WebControls.DropDownList

        Dim __ctrl As System.Web.UI.WebControls.DropDownList

        __ctrl = New System.Web.UI.WebControls.DropDownList

        Me.CNumControladorTanques = __ctrl

        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumControladorTanques"
        __ctrl.DataTextField = "Descripcion"
        __ctrl.DataValueField = "NumControladorTanques"

        Return __ctrl

    End Function

    ''' <summary>
    ''' Accept button. CausesValidation keeps its default, so all ten validators on the form run
    ''' before its click handler can act.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlBtnAceptar() As System.Web.UI.WebControls.Button

        Dim __ctrl As System.Web.UI.WebControls.Button

        __ctrl = New System.Web.UI.WebControls.Button

        Me.BtnAceptar = __ctrl

        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "BtnAceptar"
        __ctrl.Width = New System.Web.UI.WebControls.Unit(80, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Text = "Aceptar"

        Return __ctrl

    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlBtnSalir2() As System.Web.UI.WebControls.Button

        Dim __ctrl As System.Web.UI.WebControls.Button

        __ctrl = New System.Web.UI.WebControls.Button

        Me.BtnSalir2 = __ctrl

        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "BtnSalir2"
        __ctrl.Width = New System.Web.UI.WebControls.Unit(80, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Text = "Salir"
        ' Turning validation off lets the Exit postback go through even when required fields are
        ' empty or out of range.
        __ctrl.CausesValidation = False

        Return __ctrl

    End Function

    ''' <summary>
    ''' Builds the post-back form and adds its 26 children. Both this method and __Renderforma
    ''' depend on the order in which they are added.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlforma() As System.Web.UI.HtmlControls.HtmlForm

        Dim __ctrl As System.Web.UI.HtmlControls.HtmlForm

        __ctrl = New System.Web.UI.HtmlControls.HtmlForm

        Me.forma = __ctrl

        __ctrl.ID = "forma"
        ' Name "forma" is the name page script can use to reach this form as document.forma.
        __ctrl.Name = "forma"
        __ctrl.Method = "post"

        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

        ' Each AddParsedSubObject appends to the form's Controls, so the call order sets the
        ' indices 0 to 25 that __Renderforma uses. Inserting a control here shifts every later
        ' index.
        Dim __ctrl1 As System.Web.UI.WebControls.Label = Me.__BuildControlTitulo
        __parser.AddParsedSubObject(__ctrl1)

        Dim __ctrl2 As System.Web.UI.WebControls.Label = Me.__BuildControlLUsuario
        __parser.AddParsedSubObject(__ctrl2)

        Dim __ctrl3 As System.Web.UI.WebControls.TextBox = Me.__BuildControlCNumTanque
        __parser.AddParsedSubObject(__ctrl3)

        Dim __ctrl4 As System.Web.UI.WebControls.RequiredFieldValidator = Me.__BuildControlVNumTanque
        __parser.AddParsedSubObject(__ctrl4)

        Dim __ctrl5 As System.Web.UI.WebControls.RangeValidator = Me.__BuildControlRENumTanque
        __parser.AddParsedSubObject(__ctrl5)

        Dim __ctrl6 As System.Web.UI.WebControls.DropDownList = Me.__BuildControlCNumEs
        __parser.AddParsedSubObject(__ctrl6)

        Dim __ctrl7 As System.Web.UI.WebControls.TextBox = Me.__BuildControlCDescripcion
        __parser.AddParsedSubObject(__ctrl7)

        Dim __ctrl8 As System.Web.UI.WebControls.RequiredFieldValidator = Me.__BuildControlVDescripcion
        __parser.AddParsedSubObject(__ctrl8)

        Dim __ctrl9 As System.Web.UI.WebControls.RegularExpressionValidator = Me.__BuildControlREDescripcion
        __parser.AddParsedSubObject(__ctrl9)

        Dim __ctrl10 As System.Web.UI.WebControls.DropDownList = Me.__BuildControlCProducto
        __parser.AddParsedSubObject(__ctrl10)

        Dim __ctrl11 As System.Web.UI.WebControls.TextBox = Me.__BuildControlCNumTanqueVeederRoot
        __parser.AddParsedSubObject(__ctrl11)

        Dim __ctrl12 As System.Web.UI.WebControls.RequiredFieldValidator = Me.__BuildControlVNumTanqueVeederRoot
        __parser.AddParsedSubObject(__ctrl12)

        Dim __ctrl13 As System.Web.UI.WebControls.RangeValidator = Me.__BuildControlRENumTanqueVeederRoot
        __parser.AddParsedSubObject(__ctrl13)

        Dim __ctrl14 As System.Web.UI.WebControls.DropDownList = Me.__BuildControlCEstadoTanque
        __parser.AddParsedSubObject(__ctrl14)

        Dim __ctrl15 As System.Web.UI.WebControls.TextBox = Me.__BuildControlCVolumenFondaje
        __parser.AddParsedSubObject(__ctrl15)

        Dim __ctrl16 As System.Web.UI.WebControls.RequiredFieldValidator = Me.__BuildControlVVolumenFondaje
        __parser.AddParsedSubObject(__ctrl16)

        Dim __ctrl17 As System.Web.UI.WebControls.RangeValidator = Me.__BuildControlREVolumenFondaje
        __parser.AddParsedSubObject(__ctrl17)

        Dim __ctrl18 As System.Web.UI.WebControls.TextBox = Me.__BuildControlCCapacidad
        __parser.AddParsedSubObject(__ctrl18)

        Dim __ctrl19 As System.Web.UI.WebControls.RequiredFieldValidator = Me.__BuildControlVCapacidad
        __parser.AddParsedSubObject(__ctrl19)

        Dim __ctrl20 As System.Web.UI.WebControls.RangeValidator = Me.__BuildControlRECapacidad
        __parser.AddParsedSubObject(__ctrl20)

        Dim __ctrl21 As System.Web.UI.WebControls.TextBox = Me.__BuildControlCVolumenMinimo
        __parser.AddParsedSubObject(__ctrl21)

        Dim __ctrl22 As System.Web.UI.WebControls.RequiredFieldValidator = Me.__BuildControlVVolumenMinimo
        __parser.AddParsedSubObject(__ctrl22)

        Dim __ctrl23 As System.Web.UI.WebControls.RangeValidator = Me.__BuildControlREVolumenMinimo
        __parser.AddParsedSubObject(__ctrl23)

        Dim __ctrl24 As System.Web.UI.WebControls.DropDownList = Me.__BuildControlCNumControladorTanques
        __parser.AddParsedSubObject(__ctrl24)

        Dim __ctrl25 As System.Web.UI.WebControls.Button = Me.__BuildControlBtnAceptar
        __parser.AddParsedSubObject(__ctrl25)

        Dim __ctrl26 As System.Web.UI.WebControls.Button = Me.__BuildControlBtnSalir2
        __parser.AddParsedSubObject(__ctrl26)

        ' After this call, the form renders through __Renderforma and not through its default
        ' child loop. The static HTML around the children comes from there.
        __ctrl.SetRenderMethodDelegate(AddressOf Me.__Renderforma)

        Return __ctrl

    End Function

    ''' <summary>
    ''' Writes the form body: hidden fields, an optional script block, then a nested table that
    ''' places each child by index between fixed HTML fragments.
    ''' </summary>
    Private Sub __Renderforma(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)

        __w.Write(vbCrLf & "			")

        ' Three hidden inputs echo the request values CSobreNombre, CClave and NumEs, so they are
        ' posted back with the form.
        __w.Write("<input type=""hidden"" name=""CSobreNombre"" value=""")

        ' Attribute encoding means a quote inside the request value cannot end the value attribute
        ' early.
        __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(Request("CSobreNombre")))

        __w.Write(""" /> " & vbCrLf & "<input type=""hidden"" name=""CClave"" value=""")

        __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(Request("CClave")))

        __w.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""NumEs"" value=""")

        __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(Request("NumEs")))

        __w.Write(""" />" & vbCrLf)

        ' Runs only when the session user value compares as zero or less. It writes a resource
        ' block, the session's Action value, and the text that finishes that script.
        If Session("Usuario_COVES") <= 0 Then

            Me.WriteUTF8ResourceString(__w, 13502, 729, True)

            __w.Write(Session("Action"))

            __w.Write("&Bandera=1""	" & vbCrLf & "		document.forma.submit();		" & vbCrLf & "	}" & vbCrLf & "	else" & vbCrLf & "	{" & vbCrLf & "		location='/covesR/comunes/salir.aspx';" & vbCrLf & "	}*/" & vbCrLf & "	</script>" & vbCrLf)

        End If

        __w.Write(vbCrLf & "			<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & "				<tr>" & vbCrLf & "					<td align=""middle"">")

        ' Index 0 is the Titulo label, the first child added in __BuildControlforma.
        parameterContainer.Controls(0).RenderControl(__w)

        __w.Write("</td>" & vbCrLf & "				</tr>" & vbCrLf & "				<tr>" & vbCrLf & "					<td></td>" & vbCrLf & "				<tr>" & vbCrLf & "					<td>" & vbCrLf & "						<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf & "							<tr bgColor=""#000099"">" & vbCrLf & "								<td>Datos Estacion de Servicio</td>" & vbCrLf & "								<td width=""20%"">Usuario:" & vbCrLf & "									")

        parameterContainer.Controls(1).RenderControl(__w)

        __w.Write("</td>" & vbCrLf & "							</tr>" & vbCrLf & "							<tr>" & vbCrLf & "								<td colSpan=""2"">" & vbCrLf & "									<TABLE class=""TablaAncha"">" & vbCrLf & "										<TR>" & vbCrLf & "											<TD>No. Tanque</TD>" & vbCrLf & "											<TD>" & vbCrLf & "												")

        ' Indices 2 to 4 are the tank-number input and its two validators, so the validator
        ' messages appear in the same table cell as the input.
        parameterContainer.Controls(2).RenderControl(__w)

        __w.Write(vbCrLf & "												")

        parameterContainer.Controls(3).RenderControl(__w)

        __w.Write(vbCrLf & "												")

        parameterContainer.Controls(4).RenderControl(__w)

        __w.Write("</TD>" & vbCrLf & "											<TD>No. ES</TD>" & vbCrLf & "											<TD>" & vbCrLf & "												")

        ' Index 5 is CNumEs. Every selector takes one index, while every text field takes three.
        parameterContainer.Controls(5).RenderControl(__w)

        __w.Write("</TD>" & vbCrLf & "										</TR>" & vbCrLf & "										<TR>" & vbCrLf & "											<TD>Descripcion</TD>" & vbCrLf & "											<TD>" & vbCrLf & "												")

        parameterContainer.Controls(6).RenderControl(__w)

        __w.Write(vbCrLf & "												")

        parameterContainer.Controls(7).RenderControl(__w)

        __w.Write(vbCrLf & "												")

        parameterContainer.Controls(8).RenderControl(__w)

        __w.Write("</TD>" & vbCrLf & "											<TD>" & vbCrLf & "												Producto</TD>" & vbCrLf & "											<TD>" & vbCrLf & "												")

        parameterContainer.Controls(9).RenderControl(__w)

        __w.Write("</TD>" & vbCrLf & "										</TR>" & vbCrLf & "										<TR>" & vbCrLf & "											<TD>ID Veeder Root</TD>" & vbCrLf & "											<TD>" & vbCrLf & "												")

        parameterContainer.Controls(10).RenderControl(__w)

        __w.Write(vbCrLf & "												")

        parameterContainer.Controls(11).RenderControl(__w)

        __w.Write(vbCrLf & "												")

        parameterContainer.Controls(12).RenderControl(__w)

        __w.Write("</TD>" & vbCrLf & "											<TD>Estado Tanque</TD>" & vbCrLf & "											<TD>" & vbCrLf & "												")

        parameterContainer.Controls(13).RenderControl(__w)

        __w.Write("</TD>" & vbCrLf & "										</TR>" & vbCrLf & "										<TR>" & vbCrLf & "											<TD>" & vbCrLf & "												Volumen Fondaje</TD>" & vbCrLf & "											<TD>" & vbCrLf & "												")

        parameterContainer.Controls(14).RenderControl(__w)

        __w.Write(vbCrLf & "												")

        parameterContainer.Controls(15).RenderControl(__w)

        __w.Write(vbCrLf & "												")

        parameterContainer.Controls(16).RenderControl(__w)

        __w.Write("</TD>" & vbCrLf & "											<TD>" & vbCrLf & "												Capacidad</TD>" & vbCrLf & "											<TD>" & vbCrLf & "												")

        parameterContainer.Controls(17).RenderControl(__w)

        __w.Write(vbCrLf & "												")

        parameterContainer.Controls(18).RenderControl(__w)

        __w.Write(vbCrLf & "												")

        parameterContainer.Controls(19).RenderControl(__w)

        __w.Write("</TD>" & vbCrLf & "										</TR>" & vbCrLf & "										<TR>" & vbCrLf & "											<TD>Volumen Min Operacion</TD>" & vbCrLf & "											<TD>" & vbCrLf & "												")

        parameterContainer.Controls(20).RenderControl(__w)

        __w.Write(vbCrLf & "												")

        parameterContainer.Controls(21).RenderControl(__w)

        __w.Write(vbCrLf & "												")

        parameterContainer.Controls(22).RenderControl(__w)

        __w.Write("</TD>" & vbCrLf & "											<TD>Consola</TD>" & vbCrLf & "											<TD>" & vbCrLf & "												")

        parameterContainer.Controls(23).RenderControl(__w)

        __w.Write("</TD>" & vbCrLf & "										</TR>" & vbCrLf & "										<TR>" & vbCrLf & "											<TD colSpan=""4"">" & vbCrLf & "												<HR>" & vbCrLf & "											</TD>" & vbCrLf & "										</TR>" & vbCrLf & "										<TR>" & vbCrLf & "											<TD colSpan=""2""></TD>" & vbCrLf & "											<TD colSpan=""2"">" & vbCrLf & "												")

        ' Indices 24 and 25 are the Accept and Exit buttons, separated by a non-breaking space.
        parameterContainer.Controls(24).RenderControl(__w)

        __w.Write("&nbsp;" & vbCrLf & "												")

        parameterContainer.Controls(25).RenderControl(__w)

        ' Closes the nested tables opened by the earlier fragments. The open and close tags are
        ' split across many writes, so the whole sequence has to be edited together.
        __w.Write("</TD>" & vbCrLf & "										</TR>" & vbCrLf & "									</TABLE>" & vbCrLf & "								</td>" & vbCrLf & "							</tr>" & vbCrLf & "						</table>" & vbCrLf & "					</td>" & vbCrLf & "				</tr>" & vbCrLf & "			</table>" & vbCrLf & "		")

    End Sub

    ''' <summary>
    ''' Builds the page's single child, the form, and sets the page-level render delegate. It is
    ''' called from FrameworkInitialize.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControlTree(ByVal __ctrl As tanques_admintanques_tanque_nuevo_aspx)

        ' Culture is set before any control is created, so culture-dependent handling on the page
        ' follows that culture.
        Me.InitializeCulture

        Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlForm = Me.__BuildControlforma

        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(__ctrl1)

        ' The page renders through __Render__control1, which writes the HTML shell and the menu
        ' and then renders the form.
        __ctrl.SetRenderMethodDelegate(AddressOf Me.__Render__control1)

    End Sub

    ''' <summary>
    ''' Writes the HTML head, with a menu script whose entries depend on the current user's
    ''' permission codes, then the body with the form. It opens a database connection on every
    ''' render where the session user is numeric.
    ''' </summary>
    Private Sub __Render__control1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)

        __w.Write(vbCrLf & "<html>" & vbCrLf & "	<head>" & vbCrLf & "		<LINK href=""/covesR/css/Estilo1.css"" rel=""stylesheet""></LINK>" & vbCrLf & "		")

        __w.Write("<title>.:Control Volumetrico:.</title>")

        ' Copies 337 bytes starting at offset 14231 of the page string resource. Every
        ' WriteUTF8ResourceString call in this method needs SetStringResourcePointer to have run
        ' first.
        Me.WriteUTF8ResourceString(__w, 14231, 337, True)

        Dim PumpNumberEnabler As Integer
        Dim ShowReporteExistencias As Boolean
        Dim ShowReporteExistenciasAfecha As Boolean
        Dim ShowActivacionTanques As Boolean
        Dim ShowInicializacionTanques As Boolean
        Dim ShowCapturaRecepciones As Boolean

        ' The command is created even when no query runs. The connection stays Nothing unless the
        ' session user is numeric.
        Dim cA As System.Data.SqlClient.SqlCommand
        Dim cB As System.Data.SqlClient.SqlConnection = Nothing
        cA = New System.Data.SqlClient.SqlCommand

        Dim showadm_reportes_generales As Boolean
        Dim showadm_cambios_precio As Boolean
        Dim showadm_usuarios As Boolean
        Dim showadm_sql As Boolean
        Dim showadm_reg_bitacora As Boolean
        Dim showadm_seguro_es As Boolean
        Dim showadm_departamentos As Boolean
        Dim showadm_recepciones As Boolean
        Dim showadm_estaciones As Boolean
        Dim showadm_sqlcadisa As Boolean
        Dim showadm_extracciones As Boolean
        Dim showadm_abonos As Boolean
        Dim showadm_cuenta_por_pagar As Boolean
        Dim showadm_existencia_promedio As Boolean

        Dim showadm_productos As Boolean
        Dim showadm_ventas_tanque As Boolean
        Dim showadm_ventas_producto As Boolean
        Dim showadm_existencias As Boolean
        Dim showadm_compra_cuenta_por_pagar As Boolean
        Dim showadm_stockgas As Boolean
        Dim showadm_alertasfinmes As Boolean
        Dim showadm_recepciones_new As Boolean

        Dim showadm_respaldo As Boolean
        Dim showadm_mtto_dispensarios As Boolean
        Dim showadm_periodos_new As Boolean
        Dim showadm_manten_col_tanques As Boolean
        Dim showmantencion_bd As Boolean
        Dim showadm_tabla_equivalencia As Boolean
        Dim showadm_articulo As Boolean
        Dim showadm_bomberos As Boolean
        Dim showadm_recepciones_new1 As Boolean
        Dim showadm_precios_net As Boolean
        Dim showadm_schemas As Boolean
        Dim showadm_cuenta_por_cobrar As Boolean
        Dim showadm_reportes_gasoholic As Boolean
        Dim showadm_reportes_personalizados As Boolean

        Dim showadm_rep_vtasproducto As Boolean
        Dim Strsql2 As String

        Dim dr As System.Data.SqlClient.SqlDataReader = Nothing
        ' The connection string comes from application state under the key "Conexion".
        Dim StrSql As String = CType(Application.Item("Conexion"), String)
        Strsql2 = ""

        ' Every flag starts False, so a user with no matching option rows, or a non-numeric
        ' session value, gets only the unconditional menu entries.
        showadm_seguro_es = False
        showadm_recepciones = False
        showadm_estaciones = False
        ShowReporteExistencias = False
        showadm_manten_col_tanques = False
        ShowReporteExistenciasAfecha = False
        ShowActivacionTanques = False
        ShowInicializacionTanques = False
        ShowCapturaRecepciones = False
        showadm_usuarios = False
        showadm_cuenta_por_cobrar = False
        showadm_recepciones_new = False
        showadm_productos = False
        showadm_ventas_producto = False
        showadm_respaldo = False
        showadm_periodos_new = False
        showadm_rep_vtasproducto = False
        showmantencion_bd = False
        showadm_mtto_dispensarios = False
        showadm_alertasfinmes = False
        showadm_tabla_equivalencia = False
        showadm_reportes_generales = False
        showadm_cambios_precio = False
        showadm_stockgas = False
        showadm_schemas = False
        showadm_ventas_tanque = False
        showadm_articulo = False
        showadm_reg_bitacora = False
        showadm_sqlcadisa = False
        showadm_sql = False
        showadm_bomberos = False
        showadm_reportes_gasoholic = False
        showadm_extracciones = False
        showadm_reportes_personalizados = False
        showadm_precios_net = False
        showadm_existencia_promedio = False
        showadm_departamentos = False
        showadm_abonos = False
        showadm_cuenta_por_pagar = False
        showadm_existencias = False
        showadm_recepciones_new1 = False
        showadm_compra_cuenta_por_pagar = False

        ' IsNumeric also fails for a missing session value, which skips the query and leaves
        ' PumpNumberEnabler at 0.
        If IsNumeric(Session("Usuario_COVES")) Then
            cB = New System.Data.SqlClient.SqlConnection(StrSql)
            Try
            cB.Open()
            cA.Connection = cB
            ' The inner subquery counts TPosCarga rows with PumpNumberEnabler above zero and
            ' repeats that count on every row. The WHERE clause on TOpcionesCovesAut keeps only
            ' the rows for this user's options.
            Strsql2 = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) From TUsuariosCoves left outer join TOpcionesCovesAut on TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves Where TOpcionesCovesAut.NumUsuarioCoves = @NumUsuarioCoves"

            cA.CommandText = Strsql2
            ' The session value is passed as a parameter, not joined into the SQL text.
            cA.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES"))
            dr = cA.ExecuteReader()
            Do While dr.Read()
                ' The count is the same on every row, so the last row read sets it. With no rows
                ' it stays at 0.
                PumpNumberEnabler = CInt(dr("PumpNumberEnabler"))
                ' Each row carries one option code. Codes not listed here leave all flags
                ' unchanged, and a repeated code just sets the same flag again.
                Select Case dr.Item("opcion")
                    Case "11"
                        showadm_seguro_es = True
                    Case "12"
                        showadm_recepciones = True
                    Case "13"
                        showadm_estaciones = True
                    Case "14"
                        showadm_manten_col_tanques = True
                    Case "41"
                        showadm_periodos_new = True
                    Case "42"
                        showadm_rep_vtasproducto = True
                    Case "43"
                        showadm_mtto_dispensarios = True
                    Case "51"
                        showadm_ventas_tanque = True
                    Case "53"
                        showadm_reportes_generales = True
                    Case "55"
                        showadm_cambios_precio = True
                    Case "57"
                        showadm_extracciones = True
                    Case "63"
                        showadm_reportes_personalizados = True
                    Case "67"
                        showadm_reportes_gasoholic = True
                    Case "69"
                        showadm_alertasfinmes = True
                    Case "71"
                        showadm_stockgas = True
                    Case "73"
                        showadm_schemas = True
                    Case "91"
                        showadm_reg_bitacora = True
                    Case "101"
                        showadm_sql = True
                    Case "103"
                        showadm_abonos = True
                    Case "105"
                        showadm_cuenta_por_pagar = True
                    Case "107"
                        showadm_existencias = True
                    Case "109"
                        showadm_compra_cuenta_por_pagar = True
                    Case "110"
                        showadm_recepciones_new1 = True
                    Case "120"
                        showadm_sqlcadisa = True
                End Select
            Loop
            ' The reader must be closed before the connection. Both closes run even when the query
            ' or the loop throws.
            Finally
            If dr IsNot Nothing Then dr.Close()
            cB.Close()
            End Try
        End If

        ' The menu script starts with a resource block, followed by the optional entries written
        ' below.
        Me.WriteUTF8ResourceString(__w, 14568, 2180, True)

        ' "And" evaluates both sides. For example, with a count of 0 and option 67, the
        ' Autoservicio entry is written. With a count of 3, it is left out regardless of option
        ' 67.
        If PumpNumberEnabler = 0 And showadm_reportes_gasoholic Then

            __w.Write(vbCrLf & "aI(""showmenu=Autoservicio;text=Autoservicio;"");" & vbCrLf)

        End If

        ' The final argument False tells WriteUTF8ResourceString that this block is not limited to
        ' ASCII.
        Me.WriteUTF8ResourceString(__w, 16748, 274, False)

        ' The two stock entries depend on the showadm_abonos flag, which is set by option code
        ' 103.
        If showadm_abonos Then

            __w.Write(vbCrLf & "aI(""text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;"");" & vbCrLf & "aI(""text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;"");" & vbCrLf)

        End If

        ' The Recepciones entry depends on showadm_cuenta_por_pagar, set by option code 105.
        If showadm_cuenta_por_pagar Then

            __w.Write(vbCrLf & "aI(""text=Recepciones;url=/covesR/tanques/recepciones/recepcion.aspx;"");" & vbCrLf)

        End If

        ' Ends one menu with a separator, session close and exit entries, then opens the
        ' "Reportes" menu that the next entries join.
        __w.Write(vbCrLf & "aI(""text=---------;url=;"");" & vbCrLf & "aI(""text=Cerrar Session;url=/covesR/coves.aspx?abandon=1;"");" & vbCrLf & "aI(""text=Salir;url=/covesR/comunes/salir.asp;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Reportes"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)

        If showadm_extracciones Then

            __w.Write(vbCrLf & "aI(""text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;"");" & vbCrLf)

        End If

        If showadm_reportes_personalizados Then

            __w.Write(vbCrLf & "aI(""text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf)

        End If

        ' The conditional entries between here and the next resource block go into whichever menu
        ' this block opens.
        Me.WriteUTF8ResourceString(__w, 17022, 361, True)

        If showadm_recepciones_new1 Then

            __w.Write(vbCrLf & "aI(""text=Capturar Recepciones;url=/covesR/tanques/adminrecepciones/admin_recep.aspx;"");" & vbCrLf)

        End If

        If showadm_cambios_precio Then

            __w.Write(vbCrLf & "aI(""text=Cambio de Precios;url=/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx;"");" & vbCrLf)

        End If

        ' The Usuarios entry depends on showadm_mtto_dispensarios, set by option code 43.
        If showadm_mtto_dispensarios Then

            __w.Write(vbCrLf & "aI(""text=Usuarios;url=/covesR/usuarios/listar_usuarios.aspx;"");" & vbCrLf)

        End If

        If showadm_reg_bitacora Then

            __w.Write(vbCrLf & "aI(""text=Registro Bitacora;url=/covesR/gasolinera/registrobitacora/reg_bitacora.aspx;"");" & vbCrLf)

        End If

        Me.WriteUTF8ResourceString(__w, 17383, 268, True)

        If showadm_compra_cuenta_por_pagar Then

            __w.Write(vbCrLf & "aI(""text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;"");" & vbCrLf)

        End If

        ' showadm_reportes_personalizados (code 63) adds two entries with different URLs, one in
        ' the Reportes menu and one here.
        If showadm_reportes_personalizados Then

            __w.Write(vbCrLf & "aI(""text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;"");" & vbCrLf)

        End If

        ' The resource block, the optional entry and the "Estacion de Servicio" submenu link all
        ' require option 91. The inner entry also needs option 120, so a user with 120 but not 91
        ' sees none of them.
        If showadm_reg_bitacora Then

            Me.WriteUTF8ResourceString(__w, 17651, 530, True)

            If showadm_sqlcadisa Then

                __w.Write(vbCrLf & "aI(""text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;"");" & vbCrLf)

            End If

            __w.Write(vbCrLf & "aI(""showmenu=estacion;text=Estacion de Servicio;"");" & vbCrLf)

        End If

        ' This resource block follows the conditional group above whether or not that group was
        ' written.
        Me.WriteUTF8ResourceString(__w, 18181, 1242, True)

        If showadm_existencias Then

            ' This entry depends on showadm_existencias (code 107). The trailing tab keeps the
            ' script indentation.
            __w.Write(vbCrLf & "aI(""text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;"");" & vbCrLf & "	")

        End If

        ' Last resource block before the menu script file is included and the head is closed.
        Me.WriteUTF8ResourceString(__w, 19423, 285, True)

        ' mmenu.js is loaded after the inline script that defines the menu entries.
        __w.Write(vbCrLf & "		<SCRIPT language=""JavaScript"" src=""/covesR/js/MenuArriba/mmenu.js""></SCRIPT>" & vbCrLf & "	</head>" & vbCrLf & "	<body>" & vbCrLf & "		")

        __w.Write("<br>" & vbCrLf & "<br>" & vbCrLf & "<br>" & vbCrLf & "<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 60px""><img src=""/covesR/design/coves.gif"" width=""130""></div>")

        ' Controls(0) is the form, the only child added in __BuildControlTree.
        parameterContainer.Controls(0).RenderControl(__w)

        __w.Write(vbCrLf & "	</body>" & vbCrLf & "</html>" & vbCrLf)

    End Sub

    ''' <summary>
    ''' Per-request setup. The resource pointer has to be set before __BuildControlTree, because the
    ''' render delegates it attaches read from that resource.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub FrameworkInitialize()

        MyBase.FrameworkInitialize

        ' Offset 0 means later WriteUTF8ResourceString offsets are measured from the start of the
        ' shared resource.
        Me.SetStringResourcePointer(__stringResource, 0)

        Me.__BuildControlTree(Me)

        ' Registers the shared dependency list built in the constructor for this request.
        Me.AddWrappedFileDependencies(__fileDependencies)

        ' Turns on request validation, so potentially dangerous form, query or cookie values raise
        ' an exception when they are read, including the Request reads in __Renderforma.
        Me.Request.ValidateInput

    End Sub

    ''' <summary>
    ''' Returns a fixed value that the framework uses when validating view state for this page type.
    ''' Changing it makes view state from pages rendered earlier fail validation.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Overrides Function GetTypeHashCode() As Integer

        Return 1141180562

    End Function

    ''' <summary>
    ''' With ASP compatibility mode on, the request runs through AspCompatBeginProcessRequest, which
    ''' executes the page on a single-threaded apartment thread.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest

        Return MyBase.AspCompatBeginProcessRequest(context, cb, data)

    End Function

    ''' <summary>
    ''' Finishes the compatibility-mode request started by BeginProcessRequest. It must receive that
    ''' call's IAsyncResult.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest

        MyBase.AspCompatEndProcessRequest(ar)

    End Sub

    ''' <summary>
    ''' Synchronous entry point. It passes the request straight to the base page.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)

        MyBase.ProcessRequest(context)

    End Sub

End Class
End Namespace
