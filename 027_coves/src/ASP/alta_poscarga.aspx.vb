Imports coves
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient

Namespace Global.ASP
    ''' <summary>
    ''' Serves the load-position entry page. The constructor prepares shared resources,
    ''' FrameworkInitialize builds the control tree into fields inherited from coves.alta_poscarga,
    ''' and rendering goes through __Render__control1 for the page and __Renderforma for the form.
    ''' The class implements IHttpAsyncHandler, so the runtime enters through BeginProcessRequest
    ''' and EndProcessRequest rather than ProcessRequest.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class gasolinera_configdispensarios_alta_poscarga_aspx
        Inherits coves.alta_poscarga
        Implements System.Web.IHttpAsyncHandler

        ''' <summary>
        ''' Shared by every instance of the page in the application domain. The constructor reads it
        ''' to decide whether the string resource and dependency list still have to be loaded.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the page's string resource. FrameworkInitialize points each instance at it, and
        ''' every WriteUTF8ResourceString offset and length is measured inside it.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Holds the wrapped form of the six dependency paths listed in the constructor; each
        ''' instance registers it in FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' Runs for each request's page instance, before FrameworkInitialize builds any control.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            ' Every instance gets the same path; the shared fields below are filled only once per
            ' application domain.
            Me.AppRelativeVirtualPath = "~/gasolinera/configdispensarios/alta_poscarga.aspx"
            If Not __initialized Then
                ' Loads the text chunks that WriteUTF8ResourceString later copies into the page at
                ' fixed offsets.
                __stringResource = Me.ReadStringResource()
                ' An upper bound of 5 gives six elements, indexes 0 to 5. Edits to any listed file
                ' invalidate the cached page.
                Dim dependencies(5) As String
                dependencies(0) = "~/gasolinera/configdispensarios/alta_poscarga.aspx"
                dependencies(1) = "~/gasolinera/configdispensarios/alta_poscarga.aspx.vb"
                dependencies(2) = "~/comunes/title.asp"
                dependencies(3) = "~/comunes/menu_arriba.aspx"
                dependencies(4) = "~/comunes/arriba.asp"
                dependencies(5) = "~/comunes/session_coves.asp"
                ' Turns the relative paths into the object that AddWrappedFileDependencies expects
                ' in FrameworkInitialize; only this wrapped object is kept.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' Set only after both shared fields are filled. If either step above throws, the
                ' flag stays False and the next constructed instance repeats the whole block.
                __initialized = True
            End If
            ' ScriptTimeout is in seconds: 30,000,000 s / 86,400 ≈ 347 days.
            Me.Server.ScriptTimeout = 30000000
            ' Needed for the AspCompatBeginProcessRequest path used by BeginProcessRequest, which
            ' runs the request on a single-threaded apartment thread.
            Me.AspCompatMode = True
        End Sub

        ''' <summary>
        ''' With False, Page_Load-style methods are not wired up by name; handlers in the base class
        ''' must be attached explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Each __BuildControl function follows the same steps: create the control, store it in the
        ''' inherited field so base-class code works on this exact instance, apply the skin, set the
        ''' ID and other settings, and hand it back to __BuildControlforma for adding to the form.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlTitulo() As Label
            Dim __ctrl As New Label()
            ' Assigned before any property is set, so the field and the form's child are the same
            ' object from the start.
            Me.Titulo = __ctrl
            ' The skin is applied before the properties below, so values set explicitly afterwards
            ' override the skin.
            __ctrl.ApplyStyleSheetSkin(Me)
            ' Validators and post data find controls by this ID, so every ID must match the
            ' ControlToValidate strings that point at it.
            __ctrl.ID = "Titulo"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' The literal becomes the label's text, leading space included, until code sets Text,
            ' which clears the child content.
            __parser.AddParsedSubObject(New LiteralControl(" Alta Posicion de Carga"))
            Return __ctrl
        End Function

        ''' <summary>
        ''' This is one of three hidden boxes, with CNumEs and CNumDispensario, rendered in the cell
        ''' under the title rule; nothing is written for them while Visible is False.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumUsuario() As TextBox
            Dim __ctrl As New TextBox()
            Me.CNumUsuario = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumUsuario"
            ' The one-character width only matters if other code makes the box visible.
            __ctrl.Columns = 1
            ' Invisible controls are not rendered to the client; a value set on the server crosses
            ' postbacks only through view state.
            __ctrl.Visible = False
            Return __ctrl
        End Function

        ''' <summary>
        ''' Built the same way as CNumUsuario and rendered right after it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumEs() As TextBox
            Dim __ctrl As New TextBox()
            Me.CNumEs = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumEs"
            __ctrl.Columns = 1
            __ctrl.Visible = False
            Return __ctrl
        End Function

        ''' <summary>
        ''' This is the last of the three hidden boxes, set up like the other two.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumDispensario() As TextBox
            Dim __ctrl As New TextBox()
            Me.CNumDispensario = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumDispensario"
            __ctrl.Columns = 1
            __ctrl.Visible = False
            Return __ctrl
        End Function

        ''' <summary>
        ''' Rendered in the header row of the blue table, next to the "Usuario:" caption written by
        ''' __Renderforma.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlLUsuario() As Label
            Dim __ctrl As New Label()
            Me.LUsuario = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LUsuario"
            ' Labels is a class name looked up in the stylesheet linked from the page head.
            __ctrl.CssClass = "Labels"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' Placeholder text shown until the user name is assigned.
            __parser.AddParsedSubObject(New LiteralControl("Undefined"))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Holds the position number. VNumPosCarga and RENumPosCarga both point at it and render in
        ''' the same cell right after it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumPosCarga() As TextBox
            Dim __ctrl As New TextBox()
            Me.CNumPosCarga = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumPosCarga"
            __ctrl.Columns = 20
            ' MaxLength only limits what the browser lets the user type. The range validator still
            ' decides acceptance, so an entry such as 250 fits here and is then rejected.
            __ctrl.MaxLength = 20
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlVNumPosCarga() As RequiredFieldValidator
            Dim __ctrl As New RequiredFieldValidator()
            Me.VNumPosCarga = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VNumPosCarga"
            ' RangeValidator treats an empty box as valid, so this required validator is what
            ' rejects a blank position number.
            __ctrl.ControlToValidate = "CNumPosCarga"
            ' With no Text set, the validator shows this asterisk where it renders, next to the
            ' box, when the check fails.
            __ctrl.ErrorMessage = "*"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRENumPosCarga() As RangeValidator
            Dim __ctrl As New RangeValidator()
            Me.RENumPosCarga = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RENumPosCarga"
            __ctrl.ControlToValidate = "CNumPosCarga"
            __ctrl.ErrorMessage = "Error"
            ' Bounds are inclusive and compared as integers: "100" passes, "101", "0" or "1.5"
            ' fail.
            __ctrl.MaximumValue = "100"
            __ctrl.MinimumValue = "1"
            ' Integer typing makes the bounds numeric. Compared as strings, "20" would sort after
            ' "100", but as integers 20 lies inside 1 to 100 and passes.
            __ctrl.Type = ValidationDataType.Integer
            Return __ctrl
        End Function

        ''' <summary>
        ''' Holds the dispenser side. No Columns is set, so it takes the browser's default width,
        ''' unlike the position and description boxes.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumLadoDisp() As TextBox
            Dim __ctrl As New TextBox()
            Me.CNumLadoDisp = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumLadoDisp"
            __ctrl.MaxLength = 20
            Return __ctrl
        End Function

        ''' <summary>
        ''' Blank side entries fail here, since the range check that follows accepts an empty box.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlVNumLadoDisp() As RequiredFieldValidator
            Dim __ctrl As New RequiredFieldValidator()
            Me.VNumLadoDisp = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VNumLadoDisp"
            __ctrl.ControlToValidate = "CNumLadoDisp"
            __ctrl.ErrorMessage = "*"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRENumLadoDisp() As RangeValidator
            Dim __ctrl As New RangeValidator()
            Me.RENumLadoDisp = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RENumLadoDisp"
            __ctrl.ControlToValidate = "CNumLadoDisp"
            ' Shows the same "Error" text as the other range validators; the asterisk from the
            ' required validator and this text can appear side by side.
            __ctrl.ErrorMessage = "Error"
            ' Only sides 1 and 2 are accepted; "3" fails.
            __ctrl.MaximumValue = "2"
            __ctrl.MinimumValue = "1"
            __ctrl.Type = ValidationDataType.Integer
            Return __ctrl
        End Function

        ''' <summary>
        ''' Holds the description. VDescripcion checks it for presence and REDescripcion for allowed
        ''' characters, and both render in its cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCDescripcion() As TextBox
            Dim __ctrl As New TextBox()
            Me.CDescripcion = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CDescripcion"
            __ctrl.Columns = 20
            ' MaxLength 20 is applied by the browser; the regular expression in REDescripcion sets
            ' no length bound of its own.
            __ctrl.MaxLength = 20
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlVDescripcion() As RequiredFieldValidator
            Dim __ctrl As New RequiredFieldValidator()
            Me.VDescripcion = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VDescripcion"
            __ctrl.ControlToValidate = "CDescripcion"
            __ctrl.ErrorMessage = "*"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlREDescripcion() As RegularExpressionValidator
            Dim __ctrl As New RegularExpressionValidator()
            Me.REDescripcion = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "REDescripcion"
            __ctrl.ControlToValidate = "CDescripcion"
            ' The "Error" text appears next to the box when a character outside the set is
            ' entered, for example a comma or an apostrophe.
            __ctrl.ErrorMessage = "Error"
            ' The match must cover the whole text. Allowed are letters including ñ and accented
            ' vowels, digits, whitespace and _ . - # @ + [ characters; an empty string matches,
            ' which is why VDescripcion is also needed.
            __ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Holds the start-up mode. Its items come only from data binding, and each bound row must
        ''' supply ModoOperPC and Descripcion columns, or DataBind throws.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCModoOperacion() As DropDownList
            Dim __ctrl As New DropDownList()
            Me.CModoOperacion = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CModoOperacion"
            __ctrl.DataValueField = "ModoOperPC"
            __ctrl.DataTextField = "Descripcion"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCProducto1() As DropDownList
            Dim __ctrl As New DropDownList()
            Me.CProducto1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CProducto1"
            ' Each product list binds the Producto column as the item value and Descripcion as the
            ' shown text; all three product lists use the same pair.
            __ctrl.DataValueField = "Producto"
            __ctrl.DataTextField = "Descripcion"
            ' Each product selection posts the form back at once; the matching hose label and box
            ' start hidden.
            __ctrl.AutoPostBack = True
            Return __ctrl
        End Function

        ''' <summary>
        ''' Caption for the first hose box. __Renderforma puts it in its own cell between the
        ''' product list and the box.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlLManguera1() As Label
            Dim __ctrl As New Label()
            Me.LManguera1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LManguera1"
            ' Hidden until code in the base class shows it.
            __ctrl.Visible = False
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl("No. Manguera 1"))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Holds the hose number for product 1 and starts hidden like its caption; its two
        ''' validators are built next and share its cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumManguera1() As TextBox
            Dim __ctrl As New TextBox()
            Me.CNumManguera1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumManguera1"
            __ctrl.MaxLength = 20
            __ctrl.Visible = False
            Return __ctrl
        End Function

        ''' <summary>
        ''' Rejects an empty hose number, since the range check after it accepts empty input.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlVNumManguera1() As RequiredFieldValidator
            Dim __ctrl As New RequiredFieldValidator()
            Me.VNumManguera1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VNumManguera1"
            __ctrl.ControlToValidate = "CNumManguera1"
            __ctrl.ErrorMessage = "*"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRENumManguera1() As RangeValidator
            Dim __ctrl As New RangeValidator()
            Me.RENumManguera1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RENumManguera1"
            __ctrl.ControlToValidate = "CNumManguera1"
            __ctrl.ErrorMessage = "Error"
            ' Hose numbers 1 to 999 inclusive, as integers.
            __ctrl.MaximumValue = "999"
            __ctrl.MinimumValue = "1"
            __ctrl.Type = ValidationDataType.Integer
            Return __ctrl
        End Function

        ''' <summary>
        ''' Second product list, built like CProducto1; it also posts back on every change of
        ''' selection.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCProducto2() As DropDownList
            Dim __ctrl As New DropDownList()
            Me.CProducto2 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CProducto2"
            __ctrl.DataValueField = "Producto"
            __ctrl.DataTextField = "Descripcion"
            __ctrl.AutoPostBack = True
            Return __ctrl
        End Function

        ''' <summary>
        ''' The caption, box and validators for products 2 and 3 repeat the product-1 pattern,
        ''' differing only in IDs and caption text.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlLManguera2() As Label
            Dim __ctrl As New Label()
            Me.LManguera2 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LManguera2"
            __ctrl.Visible = False
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl("No. Manguera 2"))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumManguera2() As TextBox
            Dim __ctrl As New TextBox()
            Me.CNumManguera2 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumManguera2"
            __ctrl.MaxLength = 20
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlVNumManguera2() As RequiredFieldValidator
            Dim __ctrl As New RequiredFieldValidator()
            Me.VNumManguera2 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VNumManguera2"
            __ctrl.ControlToValidate = "CNumManguera2"
            __ctrl.ErrorMessage = "*"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRENumManguera2() As RangeValidator
            Dim __ctrl As New RangeValidator()
            Me.RENumManguera2 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RENumManguera2"
            __ctrl.ControlToValidate = "CNumManguera2"
            __ctrl.ErrorMessage = "Error"
            __ctrl.MaximumValue = "999"
            __ctrl.MinimumValue = "1"
            __ctrl.Type = ValidationDataType.Integer
            Return __ctrl
        End Function

        ''' <summary>
        ''' Third product list, with the same binding fields and postback behaviour as the first
        ''' two.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCProducto3() As DropDownList
            Dim __ctrl As New DropDownList()
            Me.CProducto3 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CProducto3"
            __ctrl.DataValueField = "Producto"
            __ctrl.DataTextField = "Descripcion"
            __ctrl.AutoPostBack = True
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlLManguera3() As Label
            Dim __ctrl As New Label()
            Me.LManguera3 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LManguera3"
            __ctrl.Visible = False
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl("No. Manguera 3"))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumManguera3() As TextBox
            Dim __ctrl As New TextBox()
            Me.CNumManguera3 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumManguera3"
            __ctrl.MaxLength = 20
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlVNumManguera3() As RequiredFieldValidator
            Dim __ctrl As New RequiredFieldValidator()
            Me.VNumManguera3 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VNumManguera3"
            __ctrl.ControlToValidate = "CNumManguera3"
            __ctrl.ErrorMessage = "*"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Hose 3 uses the same 1 to 999 integer range as hoses 1 and 2.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlRENumManguera3() As RangeValidator
            Dim __ctrl As New RangeValidator()
            Me.RENumManguera3 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RENumManguera3"
            __ctrl.ControlToValidate = "CNumManguera3"
            __ctrl.ErrorMessage = "Error"
            __ctrl.MaximumValue = "999"
            __ctrl.MinimumValue = "1"
            __ctrl.Type = ValidationDataType.Integer
            Return __ctrl
        End Function

        ''' <summary>
        ''' Holds the printer choice. It has no AutoPostBack, so a new selection reaches the server
        ''' only with the next form post.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumImpresora() As DropDownList
            Dim __ctrl As New DropDownList()
            Me.CNumImpresora = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumImpresora"
            __ctrl.DataValueField = "NumImpresora"
            __ctrl.DataTextField = "Descripcion"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlVNumImpresora() As RequiredFieldValidator
            Dim __ctrl As New RequiredFieldValidator()
            Me.VNumImpresora = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VNumImpresora"
            __ctrl.ErrorMessage = "*"
            ' For a DropDownList this fails when the selected item's value is empty.
            __ctrl.ControlToValidate = "CNumImpresora"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Holds the pump number, drawn one character wide but accepting up to 20 characters; the
        ''' range validator limits accepted values to 0 to 99.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCPumpNumberEnabler() As TextBox
            Dim __ctrl As New TextBox()
            Me.CPumpNumberEnabler = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CPumpNumberEnabler"
            __ctrl.Columns = 1
            __ctrl.MaxLength = 20
            ' Starts at "0" so an untouched box satisfies the required validator; 0 lies within
            ' the 0-99 range below.
            __ctrl.Text = "0"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlVPumpNumberEnabler() As RequiredFieldValidator
            Dim __ctrl As New RequiredFieldValidator()
            Me.VPumpNumberEnabler = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VPumpNumberEnabler"
            __ctrl.ErrorMessage = "*"
            ' The starting "0" normally meets this check, so it fails only when the user clears
            ' the box.
            __ctrl.ControlToValidate = "CPumpNumberEnabler"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlREPumpNumberEnabler() As RangeValidator
            Dim __ctrl As New RangeValidator()
            Me.REPumpNumberEnabler = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "REPumpNumberEnabler"
            __ctrl.ErrorMessage = "Error"
            __ctrl.ControlToValidate = "CPumpNumberEnabler"
            __ctrl.Type = ValidationDataType.Integer
            ' Bounds are inclusive integers, 0 to 99; "100" fails.
            __ctrl.MinimumValue = "0"
            __ctrl.MaximumValue = "99"
            Return __ctrl
        End Function

        ''' <summary>
        ''' CausesValidation keeps its default of True, so a click runs every validator above on the
        ''' server and, where client script is enabled, in the browser before posting.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlBtnAceptar() As Button
            Dim __ctrl As New Button()
            Me.BtnAceptar = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "BtnAceptar"
            ' Both buttons get the same fixed 70-pixel width so they line up side by side in the
            ' last row.
            __ctrl.Width = New Unit(70.0R, UnitType.Pixel)
            __ctrl.Text = "Aceptar"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlBtnCancelar() As Button
            Dim __ctrl As New Button()
            Me.BtnCancelar = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "BtnCancelar"
            __ctrl.Width = New Unit(70.0R, UnitType.Pixel)
            __ctrl.Text = "Cancelar"
            ' Lets Cancelar post back even when required fields are empty or out of range.
            __ctrl.CausesValidation = False
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the page's single server form and its 37 children. FrameworkInitialize reaches it
        ''' through __BuildControlTree.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlforma() As HtmlForm
            Dim __ctrl As New HtmlForm()
            Me.forma = __ctrl
            __ctrl.ID = "forma"
            ' Name is set as well as ID, so client script can reach the form as document.forma, as
            ' the session script written in __Renderforma does.
            __ctrl.Name = "forma"
            ' Calls subm(), defined in the head script written by __Render__control1.
            CType(__ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' The order of these calls fixes each control's index in forma.Controls, which
            ' __Renderforma relies on; keep both lists in step.
            __parser.AddParsedSubObject(Me.__BuildControlTitulo())
            __parser.AddParsedSubObject(Me.__BuildControlCNumUsuario())
            __parser.AddParsedSubObject(Me.__BuildControlCNumEs())
            __parser.AddParsedSubObject(Me.__BuildControlCNumDispensario())
            __parser.AddParsedSubObject(Me.__BuildControlLUsuario())
            __parser.AddParsedSubObject(Me.__BuildControlCNumPosCarga())
            __parser.AddParsedSubObject(Me.__BuildControlVNumPosCarga())
            __parser.AddParsedSubObject(Me.__BuildControlRENumPosCarga())
            __parser.AddParsedSubObject(Me.__BuildControlCNumLadoDisp())
            __parser.AddParsedSubObject(Me.__BuildControlVNumLadoDisp())
            __parser.AddParsedSubObject(Me.__BuildControlRENumLadoDisp())
            __parser.AddParsedSubObject(Me.__BuildControlCDescripcion())
            __parser.AddParsedSubObject(Me.__BuildControlVDescripcion())
            __parser.AddParsedSubObject(Me.__BuildControlREDescripcion())
            __parser.AddParsedSubObject(Me.__BuildControlCModoOperacion())
            __parser.AddParsedSubObject(Me.__BuildControlCProducto1())
            __parser.AddParsedSubObject(Me.__BuildControlLManguera1())
            __parser.AddParsedSubObject(Me.__BuildControlCNumManguera1())
            __parser.AddParsedSubObject(Me.__BuildControlVNumManguera1())
            __parser.AddParsedSubObject(Me.__BuildControlRENumManguera1())
            __parser.AddParsedSubObject(Me.__BuildControlCProducto2())
            __parser.AddParsedSubObject(Me.__BuildControlLManguera2())
            __parser.AddParsedSubObject(Me.__BuildControlCNumManguera2())
            __parser.AddParsedSubObject(Me.__BuildControlVNumManguera2())
            __parser.AddParsedSubObject(Me.__BuildControlRENumManguera2())
            __parser.AddParsedSubObject(Me.__BuildControlCProducto3())
            __parser.AddParsedSubObject(Me.__BuildControlLManguera3())
            __parser.AddParsedSubObject(Me.__BuildControlCNumManguera3())
            __parser.AddParsedSubObject(Me.__BuildControlVNumManguera3())
            __parser.AddParsedSubObject(Me.__BuildControlRENumManguera3())
            __parser.AddParsedSubObject(Me.__BuildControlCNumImpresora())
            __parser.AddParsedSubObject(Me.__BuildControlVNumImpresora())
            __parser.AddParsedSubObject(Me.__BuildControlCPumpNumberEnabler())
            __parser.AddParsedSubObject(Me.__BuildControlVPumpNumberEnabler())
            __parser.AddParsedSubObject(Me.__BuildControlREPumpNumberEnabler())
            __parser.AddParsedSubObject(Me.__BuildControlBtnAceptar())
            __parser.AddParsedSubObject(Me.__BuildControlBtnCancelar())
            ' Replaces the form's default rendering, so child controls appear only where
            ' __Renderforma explicitly renders them.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Renderforma))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Draws the form's children by position in the Controls collection, so each index here
        ''' must match the order of AddParsedSubObject calls in __BuildControlforma: 0 Titulo, 1-3
        ''' hidden number boxes, 4 LUsuario, 5-7 position box and its two validators, 8-10 side,
        ''' 11-13 description, 14 startup mode, 15-19, 20-24 and 25-29 product, hose label, hose box
        ''' and two validators for products 1 to 3, 30-31 printer and its validator, 32-34 pump
        ''' number and its validators, 35 Aceptar, 36 Cancelar. Inserting or moving a control
        ''' without renumbering these calls puts it in the wrong cell; a control with no index here
        ''' is never drawn.
        ''' </summary>
        Private Sub __Renderforma(ByVal output As HtmlTextWriter, ByVal parameterContainer As Control)
            ' The three hidden inputs written first carry CSobreNombre, CClave and NumEs from this
            ' request into the next post of the form.
            output.Write(vbCrLf & StrDup(3, vbTab))
            output.Write("<input type=""hidden"" name=""CSobreNombre"" value=""")
            ' Each echoed request value is attribute-encoded so a quote in it cannot end the value
            ' attribute early. Request() searches query string, form, cookies and server
            ' variables, and a missing key leaves the attribute empty.
            output.Write(HttpUtility.HtmlAttributeEncode(Request("CSobreNombre")))
            output.Write(""" /> " & vbCrLf & "<input type=""hidden"" name=""CClave"" value=""")
            output.Write(HttpUtility.HtmlAttributeEncode(Request("CClave")))
            output.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""NumEs"" value=""")
            output.Write(HttpUtility.HtmlAttributeEncode(Request("NumEs")))
            output.Write(""" />" & vbCrLf)
            ' A missing session value compares as zero and takes this branch; the script block
            ' written here has Session("Action") and "&Bandera=1" appended to it.
            If Session("Usuario_COVES") <= 0 Then
                ' The resource chunk, the Action value and the literal below make up one script
                ' element, which the literal closes with </script>; edit the three together. That
                ' script submits the form by its client name forma, set in __BuildControlforma.
                Me.WriteUTF8ResourceString(output, 6621, 729, True)
                output.Write(Session("Action"))
                output.Write("&Bandera=1""" & vbTab & vbCrLf & StrDup(2, vbTab) & "document.forma.submit();" & StrDup(2, vbTab) & vbCrLf &
                             vbTab & "}" & vbCrLf & vbTab & "else" & vbCrLf & vbTab & "{" & vbCrLf &
                             StrDup(2, vbTab) & "location='/covesR/comunes/salir.aspx';" & vbCrLf &
                             vbTab & "}*/" & vbCrLf & vbTab & "</script>" & vbCrLf)
            End If
            ' The outer table starts here and is closed by the last write in this method. The tab
            ' counts in each write only indent the markup.
            output.Write(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf &
                         StrDup(4, vbTab) & "<tr>" & vbCrLf &
                         StrDup(5, vbTab) & "<td align=""middle"">")
            ' Index 0 is Titulo, centred alone in the first row.
            parameterContainer.Controls(0).RenderControl(output)
            output.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf &
                         StrDup(4, vbTab) & "<tr>" & vbCrLf &
                         StrDup(5, vbTab) & "<td>" & vbCrLf &
                         StrDup(6, vbTab) & "<hr>" & vbCrLf &
                         StrDup(6, vbTab))
            ' These three boxes are hidden, so while they stay invisible the cell holds only the
            ' horizontal rule.
            parameterContainer.Controls(1).RenderControl(output)
            parameterContainer.Controls(2).RenderControl(output)
            parameterContainer.Controls(3).RenderControl(output)
            ' Starts the next row with the blue inner table, whose header row names the section
            ' and holds the user label.
            output.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf &
                         StrDup(5, vbTab) & "<td>" & vbCrLf &
                         StrDup(6, vbTab) & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf &
                         StrDup(7, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf &
                         StrDup(8, vbTab) & "<td>Datos Generales</td>" & vbCrLf &
                         StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf &
                         StrDup(9, vbTab))
            parameterContainer.Controls(4).RenderControl(output)
            output.Write("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf &
                         StrDup(7, vbTab) & "<tr>" & vbCrLf &
                         StrDup(8, vbTab) & "<td colSpan=""2"">" & vbCrLf &
                         StrDup(9, vbTab) & "<table class=""TablaAncha"" id=""T1"" align=""center"">" & vbCrLf &
                         StrDup(10, vbTab) & "<tr>" & vbCrLf &
                         StrDup(11, vbTab) & "<td>No. Pos Carga</td>" & vbCrLf &
                         StrDup(11, vbTab) & "<td>")
            ' The box and both its validators share one cell, so a failed check shows its mark
            ' right after the box.
            parameterContainer.Controls(5).RenderControl(output)
            parameterContainer.Controls(6).RenderControl(output)
            parameterContainer.Controls(7).RenderControl(output)
            output.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>Num Lado Disp</TD>" & vbCrLf &
                         StrDup(11, vbTab) & "<TD>")
            parameterContainer.Controls(8).RenderControl(output)
            parameterContainer.Controls(9).RenderControl(output)
            parameterContainer.Controls(10).RenderControl(output)
            output.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf &
                         StrDup(10, vbTab) & "<TR>" & vbCrLf &
                         StrDup(11, vbTab) & "<td>Descripcion</td>" & vbCrLf &
                         StrDup(11, vbTab) & "<td>")
            parameterContainer.Controls(11).RenderControl(output)
            parameterContainer.Controls(12).RenderControl(output)
            parameterContainer.Controls(13).RenderControl(output)
            output.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>Modo de Operacion al arranque</TD>" & vbCrLf &
                         StrDup(11, vbTab) & "<TD>")
            ' The start-up mode list stands alone in its cell with no validator.
            parameterContainer.Controls(14).RenderControl(output)
            output.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf &
                         StrDup(10, vbTab) & "<TR>" & vbCrLf &
                         StrDup(11, vbTab) & "<td>Producto 1</td>" & vbCrLf &
                         StrDup(11, vbTab) & "<td>")
            ' In each product row, the list, the hose caption and the hose box with its validators
            ' each take one cell; the same layout repeats for products 2 and 3 below.
            parameterContainer.Controls(15).RenderControl(output)
            output.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>" & vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(16).RenderControl(output)
            output.Write("</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>")
            parameterContainer.Controls(17).RenderControl(output)
            parameterContainer.Controls(18).RenderControl(output)
            parameterContainer.Controls(19).RenderControl(output)
            output.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf &
                         StrDup(10, vbTab) & "<TR>" & vbCrLf &
                         StrDup(11, vbTab) & "<td>Producto 2</td>" & vbCrLf &
                         StrDup(11, vbTab) & "<td>")
            parameterContainer.Controls(20).RenderControl(output)
            output.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>" & vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(21).RenderControl(output)
            output.Write("</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>")
            parameterContainer.Controls(22).RenderControl(output)
            parameterContainer.Controls(23).RenderControl(output)
            parameterContainer.Controls(24).RenderControl(output)
            output.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf &
                         StrDup(10, vbTab) & "<TR>" & vbCrLf &
                         StrDup(11, vbTab) & "<td>Producto 3</td>" & vbCrLf &
                         StrDup(11, vbTab) & "<td>")
            parameterContainer.Controls(25).RenderControl(output)
            output.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>" & vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(26).RenderControl(output)
            output.Write("</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>")
            parameterContainer.Controls(27).RenderControl(output)
            parameterContainer.Controls(28).RenderControl(output)
            parameterContainer.Controls(29).RenderControl(output)
            output.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf &
                         StrDup(10, vbTab) & "<TR>" & vbCrLf &
                         StrDup(11, vbTab) & "<td>Impresora</td>" & vbCrLf &
                         StrDup(11, vbTab) & "<td>")
            ' The printer list and its required validator share one cell.
            parameterContainer.Controls(30).RenderControl(output)
            output.Write(vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(31).RenderControl(output)
            output.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>Num Bomba Enabler</TD>" & vbCrLf &
                         StrDup(11, vbTab) & "<TD>" & vbCrLf &
                         StrDup(12, vbTab))
            ' The whitespace written between these three controls only separates them in the
            ' markup; they share one cell.
            parameterContainer.Controls(32).RenderControl(output)
            output.Write(vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(33).RenderControl(output)
            output.Write(vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(34).RenderControl(output)
            output.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf &
                         StrDup(10, vbTab) & "<TR>" & vbCrLf &
                         StrDup(11, vbTab) & "<TD align=""middle"" colSpan=""4"">&nbsp;</TD>" & vbCrLf &
                         StrDup(10, vbTab) & "</TR>" & vbCrLf &
                         StrDup(10, vbTab) & "<TR>" & vbCrLf &
                         StrDup(11, vbTab) & "<td></td>" & vbCrLf &
                         StrDup(11, vbTab) & "<td></td>" & vbCrLf &
                         StrDup(11, vbTab) & "<TD align=""middle"" colSpan=""2"">")
            ' The two buttons sit together in a cell spanning the last two columns, separated by a
            ' non-breaking space.
            parameterContainer.Controls(35).RenderControl(output)
            output.Write("&nbsp;")
            parameterContainer.Controls(36).RenderControl(output)
            ' Closes, innermost first, the field table, its cell and row, the blue table, the
            ' outer cell and row, and the outer table opened at the start.
            output.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf &
                         StrDup(9, vbTab) & "</table>" & vbCrLf &
                         StrDup(8, vbTab) & "</td>" & vbCrLf &
                         StrDup(7, vbTab) & "</tr>" & vbCrLf &
                         StrDup(6, vbTab) & "</table>" & vbCrLf &
                         StrDup(5, vbTab) & "</td>" & vbCrLf &
                         StrDup(4, vbTab) & "</tr>" & vbCrLf &
                         StrDup(3, vbTab) & "</table>" & vbCrLf &
                         StrDup(2, vbTab))
        End Sub

        ''' <summary>
        ''' Attaches the form as the page's only child and switches the page to its own render
        ''' method; it is called once from FrameworkInitialize.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_configdispensarios_alta_poscarga_aspx)
            ' Called before the tree is built so culture-dependent settings are in place for the
            ' controls.
            Me.InitializeCulture()
            ' Building the form also fills every inherited control field, so those fields are all
            ' set once this call returns.
            Dim __form As HtmlForm = Me.__BuildControlforma()
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(__form)
            ' The page itself renders through __Render__control1 instead of its default rendering.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        ''' <summary>
        ''' Writes the page head, the permission-driven menu script and then the form. The
        ''' permission query runs during rendering, so the menu reflects the user's options as they
        ''' stand at each request.
        ''' </summary>
        Private Sub __Render__control1(ByVal output As HtmlTextWriter, ByVal parameterContainer As Control)
            ' The head starts with the stylesheet link and title, then mixes resource chunks with
            ' menu items chosen by the user's options.
            output.Write(vbCrLf & "<html>" & vbCrLf & vbTab & "<head>" & vbCrLf &
                         StrDup(2, vbTab) & "<LINK href=""/covesR/css/Estilo1.css"" rel=""stylesheet""></LINK>" & vbCrLf &
                         StrDup(2, vbTab))
            output.Write("<title>.:Control Volumetrico:.</title>")
            Me.WriteUTF8ResourceString(output, 7350, 337, True)

            Dim Comando As SqlCommand
            Dim Conexion As SqlConnection = Nothing
            Comando = New SqlCommand()
            ' Keeps the count from the last row read. With no rows it stays 0, which the
            ' Autoservicio check later reads as no enabled positions.
            Dim PumpNumberEnabler As Integer
            Dim Lector As SqlDataReader = Nothing
            Dim Consulta As String
            Dim CadenaConexion As String = CStr(Application("Conexion"))
            Consulta = ""

            ' There is one flag per option code the menu knows. Each starts False, and only the
            ' read loop sets one True.
            Dim Opcion11 As Boolean = False
            Dim Opcion12 As Boolean = False
            Dim Opcion13 As Boolean = False
            Dim Opcion14 As Boolean = False
            Dim Opcion41 As Boolean = False
            Dim Opcion42 As Boolean = False
            Dim Opcion43 As Boolean = False
            Dim Opcion51 As Boolean = False
            Dim Opcion53 As Boolean = False
            Dim Opcion55 As Boolean = False
            Dim Opcion57 As Boolean = False
            Dim Opcion63 As Boolean = False
            Dim Opcion67 As Boolean = False
            Dim Opcion69 As Boolean = False
            Dim Opcion71 As Boolean = False
            Dim Opcion73 As Boolean = False
            Dim Opcion91 As Boolean = False
            Dim Opcion101 As Boolean = False
            Dim Opcion103 As Boolean = False
            Dim Opcion105 As Boolean = False
            Dim Opcion107 As Boolean = False
            Dim Opcion109 As Boolean = False
            Dim Opcion110 As Boolean = False
            Dim Opcion120 As Boolean = False

            ' IsNumeric is False for a missing session value, so without a logged-in user no query
            ' runs and every option stays False, leaving out all permission-gated menu items.
            If IsNumeric(Session("Usuario_COVES")) Then
              Try
                ' The connection opens only inside this block, so requests without a numeric
                ' session user never touch the database.
                Conexion = New SqlConnection(CadenaConexion)
                Conexion.Open()
                Comando.Connection = Conexion
                ' Returns one row per option granted to the session user, each with the PumpNumberEnabler
                ' count of load positions.
                Consulta = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) From TUsuariosCoves left outer join TOpcionesCovesAut on TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves Where TOpcionesCovesAut.NumUsuarioCoves = @NumUsuarioCoves"
                Comando.CommandText = Consulta
                ' AddWithValue takes the parameter type from the session value as stored.
                Comando.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES"))
                ' Reads rows one at a time; the connection stays in use until the reader is closed
                ' in Finally.
                Lector = Comando.ExecuteReader()
                ' Unknown option codes fall through the Select Case and are ignored; a code
                ' repeated across rows just sets the same flag again. No rows leaves every flag
                ' False.
                While Lector.Read()
                    ' The subquery is not tied to the user, so every row carries the same count.
                    ' For example, with three positions whose PumpNumberEnabler exceeds zero, each
                    ' row holds 3.
                    PumpNumberEnabler = CInt(Lector("PumpNumberEnabler"))
                    ' SqlDataReader resolves "opcion" against the "Opcion" column without regard
                    ' to case. The comparison with string literals is late-bound, so numeric and
                    ' text codes both match.
                    Select Case Lector("opcion")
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
                            Opcion43 = True
                        Case "51"
                            Opcion51 = True
                        Case "53"
                            Opcion53 = True
                        Case "55"
                            Opcion55 = True
                        Case "57"
                            Opcion57 = True
                        Case "63"
                            Opcion63 = True
                        Case "67"
                            Opcion67 = True
                        Case "69"
                            Opcion69 = True
                        Case "71"
                            Opcion71 = True
                        Case "73"
                            Opcion73 = True
                        Case "91"
                            Opcion91 = True
                        Case "101"
                            Opcion101 = True
                        Case "103"
                            Opcion103 = True
                        Case "105"
                            Opcion105 = True
                        Case "107"
                            Opcion107 = True
                        Case "109"
                            Opcion109 = True
                        Case "110"
                            Opcion110 = True
                        Case "120"
                            Opcion120 = True
                    End Select
                End While
              Finally
                ' Closes the reader before its connection, and runs even when Open or the query
                ' throws; the exception still propagates and stops the rendering.
                If Lector IsNot Nothing Then Lector.Close()
                If Conexion IsNot Nothing Then Conexion.Close()
              End Try
            End If

            ' Each WriteUTF8ResourceString call copies the chunk of the page's string resource at
            ' the given offset and length. The aI(...) lines written between these chunks join
            ' whichever menu block the preceding output opened, so moving an item between calls
            ' moves it to another menu.
            Me.WriteUTF8ResourceString(output, 7687, 2180, True)
            ' VB And evaluates both sides. The item shows only for option 67 holders when the
            ' count is 0, so with three enabled positions it is left out even for such a user.
            If PumpNumberEnabler = 0 And Opcion67 Then
                output.Write(vbCrLf & "aI(""showmenu=Autoservicio;text=Autoservicio;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(output, 9867, 274, False)
            ' Option 103 adds two stock items together; option 105 then adds the receptions item.
            If Opcion103 Then
                output.Write(vbCrLf & "aI(""text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;"");" & vbCrLf &
                             "aI(""text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;"");" & vbCrLf)
            End If
            If Opcion105 Then
                output.Write(vbCrLf & "aI(""text=Recepciones;url=/covesR/tanques/recepciones/recepcion.aspx;"");" & vbCrLf)
            End If
            ' Closes the current menu with "}" and opens the "Reportes" menu; the items gated on
            ' options 57 and 63 just below land in that menu.
            output.Write(vbCrLf & "aI(""text=---------;url=;"");" & vbCrLf &
                         "aI(""text=Cerrar Session;url=/covesR/coves.aspx?abandon=1;"");" & vbCrLf &
                         "aI(""text=Salir;url=/covesR/comunes/salir.asp;"");" & vbCrLf &
                         "}" & vbCrLf & vbCrLf &
                         "with(milonic=new menuname(""Reportes"")){" & vbCrLf &
                         "margin=3;" & vbCrLf &
                         "style=vertStyle;" & vbCrLf &
                         "top=""offset=2"";" & vbCrLf)
            If Opcion57 Then
                output.Write(vbCrLf & "aI(""text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;"");" & vbCrLf)
            End If
            If Opcion63 Then
                output.Write(vbCrLf & "aI(""text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(output, 10141, 361, True)
            ' Options 110, 55, 43 and 91 each add one item, in this fixed order, after the chunk
            ' written above.
            If Opcion110 Then
                output.Write(vbCrLf & "aI(""text=Capturar Recepciones;url=/covesR/tanques/adminrecepciones/admin_recep.aspx;"");" & vbCrLf)
            End If
            If Opcion55 Then
                output.Write(vbCrLf & "aI(""text=Cambio de Precios;url=/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx;"");" & vbCrLf)
            End If
            If Opcion43 Then
                output.Write(vbCrLf & "aI(""text=Usuarios;url=/covesR/usuarios/listar_usuarios.aspx;"");" & vbCrLf)
            End If
            If Opcion91 Then
                output.Write(vbCrLf & "aI(""text=Registro Bitacora;url=/covesR/gasolinera/registrobitacora/reg_bitacora.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(output, 10502, 268, True)
            ' Option 109 adds one item after this chunk, and option 63 then adds a second
            ' custom-report item.
            If Opcion109 Then
                output.Write(vbCrLf & "aI(""text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;"");" & vbCrLf)
            End If
            ' Option 63 also gates the "Reportes Personalizados" item in the Reportes menu, with a
            ' different URL; a user holding it sees both.
            If Opcion63 Then
                output.Write(vbCrLf & "aI(""text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;"");" & vbCrLf)
            End If
            ' Option 91 gates this whole block, so the item gated on option 120 appears only for
            ' users who hold both 91 and 120.
            If Opcion91 Then
                Me.WriteUTF8ResourceString(output, 10770, 530, True)
                If Opcion120 Then
                    output.Write(vbCrLf & "aI(""text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;"");" & vbCrLf)
                End If
                ' A user without option 91 gets neither this submenu link nor the chunk written
                ' before it.
                output.Write(vbCrLf & "aI(""showmenu=estacion;text=Estacion de Servicio;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(output, 11300, 1242, True)
            ' Option 107 adds the dispenser-status item after this chunk.
            If Opcion107 Then
                output.Write(vbCrLf & "aI(""text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;"");" & vbCrLf & vbTab)
            End If
            Me.WriteUTF8ResourceString(output, 12542, 285, True)
            ' subm() written here is the handler named in the form's onsubmit attribute; renaming
            ' one means renaming the other.
            output.Write(vbCrLf & StrDup(2, vbTab) & "<SCRIPT language=""JavaScript"" src=""/covesR/js/MenuArriba/mmenu.js""></SCRIPT>" & vbCrLf &
                         StrDup(2, vbTab) & "<script>" & vbCrLf &
                         StrDup(2, vbTab) & "function subm()" & vbCrLf &
                         StrDup(2, vbTab) & "{" & vbCrLf &
                         StrDup(3, vbTab) & vbCrLf &
                         StrDup(2, vbTab) & "}" & vbCrLf &
                         StrDup(2, vbTab) & "</script>" & vbCrLf &
                         vbTab & "</head>" & vbCrLf &
                         vbTab & "<body>" & vbCrLf &
                         StrDup(2, vbTab))
            ' Three line breaks push the form down, and the logo div is placed absolutely at the
            ' top left, outside the flow of the tables.
            output.Write("<br>" & vbCrLf & "<br>" & vbCrLf & "<br>" & vbCrLf &
                         "<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 60px""><img src=""/covesR/design/coves.gif"" width=""130""></div>")
            ' The form is the only child added by __BuildControlTree, so index 0 is always forma.
            parameterContainer.Controls(0).RenderControl(output)
            ' Closes the body and html elements opened at the start of this method.
            output.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' Runs the base setup first; the resource pointer, the control tree and the
            ' dependencies then follow in this order.
            MyBase.FrameworkInitialize()
            ' Must run before rendering, because every WriteUTF8ResourceString call reads through
            ' this pointer by offset and length.
            Me.SetStringResourcePointer(__stringResource, 0)
            ' Runs for every request, since each request gets a new page instance whose inherited
            ' fields start empty.
            Me.__BuildControlTree(Me)
            ' Uses the shared object that the first constructed instance stored.
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Values read afterwards from Form, QueryString or Cookies are checked, and
            ' markup-like input raises HttpRequestValidationException.
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' View state is tied to this value; view state posted from a page whose value differs
            ' is rejected.
            Return 2009450922
        End Function

        <DebuggerNonUserCode()>
        Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As AsyncCallback, ByVal data As Object) As IAsyncResult Implements IHttpAsyncHandler.BeginProcessRequest
            ' Works together with AspCompatMode being set in the constructor.
            Return Me.AspCompatBeginProcessRequest(context, cb, data)
        End Function

        ''' <summary>
        ''' Completes a request begun by BeginProcessRequest and must receive the IAsyncResult that
        ''' call returned.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overridable Sub EndProcessRequest(ByVal ar As IAsyncResult) Implements IHttpAsyncHandler.EndProcessRequest
            Me.AspCompatEndProcessRequest(ar)
        End Sub

        ''' <summary>
        ''' Synchronous entry point that only hands the request to the base page processing.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
