' Builds and renders a printer edit form: number, description, IP or name, MAC address, printer
' type, connection state, their validators and accept/cancel buttons. The page is wrapped in a
' full HTML document whose top menu entries depend on the options stored for the current user in
' the database. The constructor loads state shared by all instances once. FrameworkInitialize then
' builds the control tree and registers two render delegates. Those delegates write fixed markup,
' slices of the shared string resource in ascending offset order, and each child control by its
' position in the tree.
Imports coves
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class gasolinera_impresoras_impresora_aspx
        Inherits coves.impresora
        Implements System.Web.IHttpAsyncHandler

        ''' <summary>
        ''' Shared by every instance, so only the first page constructed in the application domain
        ''' loads the string resource and the dependency list; later instances reuse them.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the page's string resource; every WriteUTF8ResourceString call reads slices of it
        ''' after FrameworkInitialize registers it with SetStringResourcePointer.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped file dependencies added to each instance in FrameworkInitialize, so a change to
        ''' any listed file invalidates the compiled page.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/gasolinera/impresoras/impresora.aspx"
            ' The flag is set only after both shared values are filled, so an instance that sees
            ' it True finds them ready.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' A bound of 5 gives six slots (0 to 5); adding another dependency needs the bound
                ' raised, or the extra assignment throws IndexOutOfRangeException.
                Dim dependencias(5) As String
                dependencias(0) = "~/gasolinera/impresoras/impresora.aspx"
                dependencias(1) = "~/gasolinera/impresoras/impresora.aspx.vb"
                dependencias(2) = "~/comunes/title.asp"
                dependencias(3) = "~/comunes/menu_arriba.aspx"
                dependencias(4) = "~/comunes/arriba.asp"
                dependencias(5) = "~/comunes/session_coves.asp"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencias)
                __initialized = True
            End If
            ' ScriptTimeout is in seconds, so 30000000 allows about 347 days (30000000 / 86400)
            ' before the request is cut off.
            Me.Server.ScriptTimeout = 30000000
            ' With AspCompatMode on, BeginProcessRequest routes the request through
            ' AspCompatBeginProcessRequest instead of the normal page pipeline.
            Me.AspCompatMode = True
        End Sub

        ''' <summary>
        ''' Returning False stops ASP.NET from wiring handlers such as Page_Load by name; any page
        ''' event handler has to be attached explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlMensaje() As BunnyBear.msgBox
            ' Each builder stores the new control in the inherited field before returning, so code
            ' in the base class reaches it by name. Applying the skin before setting properties
            ' lets the explicit values below override skin values.
            Dim ctrl As New BunnyBear.msgBox()
            Me.Mensaje = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Mensaje"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlTitulo() As Label
            Dim ctrl As New Label()
            Me.Titulo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Titulo"
            Dim parser As IParserAccessor = ctrl
            ' A literal added as the only parsed child becomes the label's Text, so code that
            ' assigns Text later replaces this heading.
            parser.AddParsedSubObject(New LiteralControl("Modificación de Impresora"))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumImpresoraAnt() As TextBox
            Dim ctrl As New TextBox()
            Me.CNumImpresoraAnt = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumImpresoraAnt"
            ' Columns is irrelevant here because Visible = False keeps the control out of the HTML
            ' entirely; the browser never sees or posts it back.
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumUsuario() As TextBox
            Dim ctrl As New TextBox()
            Me.CNumUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumUsuario"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumEs() As TextBox
            Dim ctrl As New TextBox()
            Me.CNumEs = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumEs"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLUsuario() As Label
            Dim ctrl As New Label()
            Me.LUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LUsuario"
            ctrl.CssClass = "Labels"
            Dim parser As IParserAccessor = ctrl
            ' Shows "Undefined" until code elsewhere assigns the label's Text.
            parser.AddParsedSubObject(New LiteralControl("Undefined"))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumImpresora() As TextBox
            Dim ctrl As New TextBox()
            Me.CNumImpresora = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumImpresora"
            ' MaxLength only limits typing in the browser; the range validator built next is what
            ' restricts the value to 1 through 100.
            ctrl.MaxLength = 60
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVNumImpresora() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            Me.VNumImpresora = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VNumImpresora"
            ' Catches an empty printer number, which the range validator on the same field would
            ' let through, since only the required-field validator fails blank input.
            ctrl.ControlToValidate = "CNumImpresora"
            ctrl.ErrorMessage = "*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRENumImpresora() As RangeValidator
            Dim ctrl As New RangeValidator()
            Me.RENumImpresora = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RENumImpresora"
            ctrl.ControlToValidate = "CNumImpresora"
            ctrl.ErrorMessage = "Error"
            ' Integer comparison means "7" passes, while "0", "101" and "abc" fail; the type check
            ' rejects "abc" before any range test.
            ctrl.Type = ValidationDataType.Integer
            ctrl.MinimumValue = "1"
            ctrl.MaximumValue = "100"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLNumEs() As Label
            Dim ctrl As New Label()
            Me.LNumEs = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LNumEs"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCDescripcion() As TextBox
            Dim ctrl As New TextBox()
            Me.CDescripcion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CDescripcion"
            ' Fifteen characters is the longest description the browser accepts; the two
            ' validators below run on whatever is entered within that limit.
            ctrl.MaxLength = 15
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVDescripcion() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            Me.VDescripcion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VDescripcion"
            ctrl.ControlToValidate = "CDescripcion"
            ctrl.ErrorMessage = "*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlREDescripcion() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            Me.REDescripcion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "REDescripcion"
            ctrl.ControlToValidate = "CDescripcion"
            ctrl.ErrorMessage = "Error"
            ' The validator must match the whole value, so any character outside the class fails.
            ' "Caja 1" passes, while "a/b" fails because "/" is not in the class.
            ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLDireccionIP() As Label
            Dim ctrl As New Label()
            Me.LDireccionIP = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "LDireccionIP"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Direccion IP"))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNombreODireccion() As TextBox
            Dim ctrl As New TextBox()
            Me.CNombreODireccion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNombreODireccion"
            ' No required-field validator is attached to this box, so leaving it empty passes
            ' validation; only the pattern validator below checks it.
            ctrl.MaxLength = 40
            ctrl.Columns = 40
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRENombreODireccion() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            Me.RENombreODireccion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RENombreODireccion"
            ctrl.ControlToValidate = "CNombreODireccion"
            ctrl.ErrorMessage = "Error"
            ctrl.ValidationExpression = "[[a-zA-Z_.\\\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLMAC() As Label
            Dim ctrl As New Label()
            Me.LMAC = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "LMAC"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("MAC"))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCMAC() As TextBox
            Dim ctrl As New TextBox()
            Me.CMAC = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CMAC"
            ' Twelve characters fits a MAC written without separators, such as "001A2B3C4D5E"; a
            ' form with hyphens or colons would exceed the limit.
            ctrl.MaxLength = 12
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVMAC() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            Me.VMAC = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VMAC"
            ctrl.ControlToValidate = "CMAC"
            ctrl.ErrorMessage = "*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlREMAC() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            Me.REMAC = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "REMAC"
            ctrl.ControlToValidate = "CMAC"
            ctrl.ErrorMessage = "Error"
            ' Uses the same character class as the description, so the MAC text is checked only
            ' for allowed characters and not for hexadecimal digits or length.
            ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As ListItem
            Dim ctrl As New ListItem()
            ctrl.Value = "0"
            ctrl.Text = "Serial"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As ListItem
            Dim ctrl As New ListItem()
            ctrl.Value = "1"
            ' Marking this item Selected makes "SIMP" (value "1") the initial type on a first
            ' request; posted or view-state selections take over on later requests.
            ctrl.Selected = True
            ctrl.Text = "SIMP"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As ListItem
            Dim ctrl As New ListItem()
            ctrl.Value = "2"
            ctrl.Text = "RED"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As ListItemCollection)
            ' The items are added in value order 0, 1, 2, so each item's index in Items equals its
            ' Value.
            Dim item1 As ListItem = Me.__BuildControl__control3()
            __ctrl.Add(item1)
            Dim item2 As ListItem = Me.__BuildControl__control4()
            __ctrl.Add(item2)
            Dim item3 As ListItem = Me.__BuildControl__control5()
            __ctrl.Add(item3)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCTipoImpresora() As DropDownList
            Dim ctrl As New DropDownList()
            Me.CTipoImpresora = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "CTipoImpresora"
            ' Changing the printer type submits the form immediately, without waiting for the
            ' Aceptar button.
            ctrl.AutoPostBack = True
            Me.__BuildControl__control2(ctrl.Items)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As ListItem
            Dim ctrl As New ListItem()
            ctrl.Value = "0"
            ' No item in this list is marked Selected, so a DropDownList with nothing chosen shows
            ' the first one, "Desconectado" (value "0").
            ctrl.Text = "Desconectado"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As ListItem
            Dim ctrl As New ListItem()
            ctrl.Value = "1"
            ctrl.Text = "Conectado"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As ListItem
            Dim ctrl As New ListItem()
            ctrl.Value = "2"
            ctrl.Text = "Fallando"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control6(ByVal __ctrl As ListItemCollection)
            Dim item1 As ListItem = Me.__BuildControl__control7()
            __ctrl.Add(item1)
            Dim item2 As ListItem = Me.__BuildControl__control8()
            __ctrl.Add(item2)
            Dim item3 As ListItem = Me.__BuildControl__control9()
            __ctrl.Add(item3)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCEstadoConexion() As DropDownList
            Dim ctrl As New DropDownList()
            Me.CEstadoConexion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "CEstadoConexion"
            ' Unlike the printer type list, this one has no AutoPostBack, so a new state is sent
            ' only with the next full submit.
            Me.__BuildControl__control6(ctrl.Items)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnAceptar() As Button
            Dim ctrl As New Button()
            Me.BtnAceptar = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnAceptar"
            ctrl.Text = "Aceptar"
            ctrl.Width = New Unit(70.0, UnitType.Pixel)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnCancelar() As Button
            Dim ctrl As New Button()
            Me.BtnCancelar = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnCancelar"
            ctrl.Text = "Cancelar"
            ctrl.Width = New Unit(70.0, UnitType.Pixel)
            ' Turning validation off lets Cancelar post back even while required or pattern checks
            ' on the other fields are failing.
            ctrl.CausesValidation = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlforma() As HtmlForm
            Dim ctrl As New HtmlForm()
            ' The form is the page's only child; every field, validator and button below becomes a
            ' child of it rather than of the page.
            Me.forma = ctrl
            ctrl.ID = "forma"
            ctrl.Name = "forma"
            ' subm() is defined in the head script that __Render__control1 writes, so the function
            ' exists before the user can submit.
            CType(ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            ' The order of these AddParsedSubObject calls fixes each control's index in the form's
            ' Controls: Mensaje 0, Titulo 1, the three hidden boxes 2 to 4 and so on up to
            ' BtnCancelar 23. __Renderforma reads those exact indexes, so inserting or reordering
            ' a control here shifts every later index and misplaces or drops markup.
            Dim controlMensaje As BunnyBear.msgBox = Me.__BuildControlMensaje()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(controlMensaje)
            Dim controlTitulo As Label = Me.__BuildControlTitulo()
            parser.AddParsedSubObject(controlTitulo)
            Dim controlNumImpresoraAnt As TextBox = Me.__BuildControlCNumImpresoraAnt()
            parser.AddParsedSubObject(controlNumImpresoraAnt)
            Dim controlNumUsuario As TextBox = Me.__BuildControlCNumUsuario()
            parser.AddParsedSubObject(controlNumUsuario)
            Dim controlNumEs As TextBox = Me.__BuildControlCNumEs()
            parser.AddParsedSubObject(controlNumEs)
            Dim controlUsuario As Label = Me.__BuildControlLUsuario()
            parser.AddParsedSubObject(controlUsuario)
            Dim controlNumImpresora As TextBox = Me.__BuildControlCNumImpresora()
            parser.AddParsedSubObject(controlNumImpresora)
            Dim validadorNumImpresora As RequiredFieldValidator = Me.__BuildControlVNumImpresora()
            parser.AddParsedSubObject(validadorNumImpresora)
            Dim rangoNumImpresora As RangeValidator = Me.__BuildControlRENumImpresora()
            parser.AddParsedSubObject(rangoNumImpresora)
            Dim etiquetaNumEs As Label = Me.__BuildControlLNumEs()
            parser.AddParsedSubObject(etiquetaNumEs)
            Dim controlDescripcion As TextBox = Me.__BuildControlCDescripcion()
            parser.AddParsedSubObject(controlDescripcion)
            Dim validadorDescripcion As RequiredFieldValidator = Me.__BuildControlVDescripcion()
            parser.AddParsedSubObject(validadorDescripcion)
            Dim expresionDescripcion As RegularExpressionValidator = Me.__BuildControlREDescripcion()
            parser.AddParsedSubObject(expresionDescripcion)
            Dim etiquetaDireccionIP As Label = Me.__BuildControlLDireccionIP()
            parser.AddParsedSubObject(etiquetaDireccionIP)
            Dim controlNombreODireccion As TextBox = Me.__BuildControlCNombreODireccion()
            parser.AddParsedSubObject(controlNombreODireccion)
            Dim expresionNombreODireccion As RegularExpressionValidator = Me.__BuildControlRENombreODireccion()
            parser.AddParsedSubObject(expresionNombreODireccion)
            Dim etiquetaMAC As Label = Me.__BuildControlLMAC()
            parser.AddParsedSubObject(etiquetaMAC)
            Dim controlMAC As TextBox = Me.__BuildControlCMAC()
            parser.AddParsedSubObject(controlMAC)
            Dim validadorMAC As RequiredFieldValidator = Me.__BuildControlVMAC()
            parser.AddParsedSubObject(validadorMAC)
            Dim expresionMAC As RegularExpressionValidator = Me.__BuildControlREMAC()
            parser.AddParsedSubObject(expresionMAC)
            Dim controlTipoImpresora As DropDownList = Me.__BuildControlCTipoImpresora()
            parser.AddParsedSubObject(controlTipoImpresora)
            Dim controlEstadoConexion As DropDownList = Me.__BuildControlCEstadoConexion()
            parser.AddParsedSubObject(controlEstadoConexion)
            Dim botonAceptar As Button = Me.__BuildControlBtnAceptar()
            parser.AddParsedSubObject(botonAceptar)
            Dim botonCancelar As Button = Me.__BuildControlBtnCancelar()
            parser.AddParsedSubObject(botonCancelar)
            ' Once a render delegate is set, the form's children appear only where __Renderforma
            ' explicitly renders them; a control added above but never rendered by index produces
            ' no output.
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Renderforma))
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes the form body by interleaving literal markup with children selected by index, in
        ''' the order fixed in __BuildControlforma.
        ''' </summary>
        Private Sub __Renderforma(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & "            ")
            ' Index 0 is the message box, rendered before the hidden inputs and the main table.
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(3, vbTab))
            ' The three hidden inputs echo request values (looked up through Request's combined
            ' collections) back into the form, HTML-attribute-encoded so quotes and angle brackets
            ' cannot break out of the value attribute.
            __w.Write("<input type=""hidden"" name=""CSobreNombre"" value=""")
            __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(Request("CSobreNombre")))
            __w.Write(""" /> " & vbCrLf & "<input type=""hidden"" name=""CClave"" value=""")
            __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(Request("CClave")))
            __w.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""NumEs"" value=""")
            __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(Request("NumEs")))
            __w.Write(""" />" & vbCrLf)
            ' The comparison is late-bound, so a missing session value (Nothing) counts as 0 and
            ' takes this branch; a non-numeric string in the session throws an
            ' InvalidCastException here instead.
            If Session("Usuario_COVES") <= 0 Then
                ' Writes the first 729 characters of the resource, then the session's Action value
                ' followed by "&Bandera=1", which joins it as an extra query parameter.
                Me.WriteUTF8ResourceString(__w, 0, 729, True)
                __w.Write(Session("Action"))
                __w.Write("&Bandera=1""" & vbTab & vbCrLf & StrDup(2, vbTab) & "document.forma.submit();" & StrDup(2, vbTab) & vbCrLf & vbTab & "}" & vbCrLf & vbTab & "else" & vbCrLf & vbTab & "{" & vbCrLf & StrDup(2, vbTab) & "location='/covesR/comunes/salir.aspx';" & vbCrLf & vbTab & "}*/" & vbCrLf & vbTab & "</script>" & vbCrLf)
            End If
            ' Opens the main table; index 1, the title label, sits in its first centered cell.
            __w.Write(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">")
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<hr>" & vbCrLf & StrDup(6, vbTab))
            ' Indexes 2 to 4 are the hidden text boxes; with Visible = False they emit nothing, so
            ' only the rule line shows in this cell.
            parameterContainer.Controls(2).RenderControl(__w)
            parameterContainer.Controls(3).RenderControl(__w)
            parameterContainer.Controls(4).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf & StrDup(7, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & StrDup(8, vbTab) & "<td>Datos Generales</td>" & vbCrLf & StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(9, vbTab))
            ' Index 5 is the user label, placed in the header row beside "Usuario:".
            parameterContainer.Controls(5).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "<tr>" & vbCrLf & StrDup(8, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(9, vbTab) & "<table class=""TablaAncha"" id=""T1"" align=""center"">" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>No. Impresora</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            ' Each input is rendered directly before its validators: 6 is the number box and 7 and
            ' 8 its required and range validators, so error markers appear beside the field.
            parameterContainer.Controls(6).RenderControl(__w)
            parameterContainer.Controls(7).RenderControl(__w)
            parameterContainer.Controls(8).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>No. ES</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>")
            ' Index 9 is the bold station label, which is empty until code elsewhere sets it.
            parameterContainer.Controls(9).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<td>Descripcion</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            ' Index 10 is the description box, followed by its required validator at 11 and its
            ' pattern validator at 12.
            parameterContainer.Controls(10).RenderControl(__w)
            parameterContainer.Controls(11).RenderControl(__w)
            parameterContainer.Controls(12).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>" & vbCrLf & StrDup(12, vbTab))
            ' Index 13 is the "Direccion IP" label, and 14 and 15 are the name-or-address box and
            ' its pattern validator.
            parameterContainer.Controls(13).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>")
            parameterContainer.Controls(14).RenderControl(__w)
            parameterContainer.Controls(15).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<td>" & vbCrLf & StrDup(12, vbTab))
            ' Index 16 is the MAC label, and 17 to 19 are the MAC box and its two validators.
            parameterContainer.Controls(16).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            parameterContainer.Controls(17).RenderControl(__w)
            parameterContainer.Controls(18).RenderControl(__w)
            parameterContainer.Controls(19).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>Tipo de Impresora</TD>" & vbCrLf & StrDup(11, vbTab) & "<td>" & vbCrLf & StrDup(12, vbTab))
            ' Index 20 is the printer type list, the control that posts back on change.
            parameterContainer.Controls(20).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<td></td>" & vbCrLf & StrDup(11, vbTab) & "<td></td>" & vbCrLf & StrDup(11, vbTab) & "<TD>" & vbCrLf & StrDup(12, vbTab) & "Estado Conexion</TD>" & vbCrLf & StrDup(11, vbTab) & "<td>" & vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(21).RenderControl(__w)
            ' The resource slice at offset 729 starts where the 729-character slice written for
            ' the session check ended; it is written whether or not that branch ran.
            Me.WriteUTF8ResourceString(__w, 729, 258, True)
            ' Indexes 22 and 23 are Aceptar and Cancelar, separated by a non-breaking space.
            parameterContainer.Controls(22).RenderControl(__w)
            __w.Write("&nbsp;")
            parameterContainer.Controls(23).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf & StrDup(9, vbTab) & "</table>" & vbCrLf & StrDup(8, vbTab) & "</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(6, vbTab) & "</table>" & vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(3, vbTab) & "</table>" & vbCrLf & StrDup(2, vbTab))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_impresoras_impresora_aspx)
            ' Culture is set before any control is built, so anything in the build that depends on
            ' culture already sees it.
            Me.InitializeCulture()
            Dim formulario As HtmlForm = Me.__BuildControlforma()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(formulario)
            ' The page's own render delegate replaces default rendering, so the surrounding HTML,
            ' head and menu come from __Render__control1.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        ''' <summary>
        ''' Writes the full document around the form. It first reads the current user's option codes
        ''' from the database, then emits the menu script with optional entries, then renders the
        ''' form (the page's only child) inside the body.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & "<html>" & vbCrLf & vbTab & "<head>" & vbCrLf & StrDup(2, vbTab) & "<LINK href=""/covesR/css/Estilo1.css"" rel=""stylesheet""></LINK>" & vbCrLf & StrDup(2, vbTab))
            __w.Write("<title>.:Control Volumetrico:.</title>")
            ' Resource slices are consumed back to back: 987 + 337 = 1324, 1324 + 2180 = 3504, and
            ' so on up to 6179 + 285 = 6464. Changing one slice's length means shifting every
            ' later offset.
            Me.WriteUTF8ResourceString(__w, 987, 337, True)
            ' Each flag records whether one option code came back for the user; all start False so
            ' a missing row hides the matching menu entry.
            Dim opcion11, opcion12, opcion13, opcion14, opcion41, opcion42, opcion43, opcion51, opcion53, opcion55, opcion57, opcion63, opcion67, opcion69, opcion71, opcion73, opcion91, opcion101, opcion103, opcion105, opcion107, opcion109, opcion110, opcion120 As Boolean
            Dim comando As SqlCommand
            Dim conexion As SqlConnection = Nothing
            comando = New SqlCommand()
            ' Left at its default of 0 when the query is skipped or returns no rows, which makes
            ' the PumpNumberEnabler test at the Autoservicio entry succeed on the pump side.
            Dim PumpNumberEnabler As Integer
            Dim lector As SqlDataReader = Nothing
            Dim consulta As String
            Dim cadenaConexion As String = CStr(Application("Conexion"))
            consulta = ""
            opcion11 = False
            opcion12 = False
            opcion13 = False
            opcion14 = False
            opcion41 = False
            opcion42 = False
            opcion43 = False
            opcion69 = False
            opcion53 = False
            opcion55 = False
            opcion71 = False
            opcion73 = False
            opcion51 = False
            opcion91 = False
            opcion120 = False
            opcion101 = False
            opcion67 = False
            opcion57 = False
            opcion63 = False
            opcion103 = False
            opcion105 = False
            opcion107 = False
            opcion110 = False
            opcion109 = False
            ' Without a numeric user in session the database is not queried and every flag stays
            ' False, so only the menu items written unconditionally appear.
            If IsNumeric(Session("Usuario_COVES")) Then
                Try
                conexion = New SqlConnection(cadenaConexion)
                conexion.Open()
                comando.Connection = conexion
                ' Each row is one option granted to the user; the subquery counts TPosCarga rows
                ' with PumpNumberEnabler > 0 and repeats the same count on every row.
                consulta = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) From TUsuariosCoves left outer join TOpcionesCovesAut on TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves Where TOpcionesCovesAut.NumUsuarioCoves = @NumUsuarioCoves"
                comando.CommandText = consulta
                ' The user number is passed as a parameter rather than joined into the SQL text.
                comando.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES"))
                lector = comando.ExecuteReader()
                While lector.Read()
                    ' Reassigned on every row, but since the subquery returns the same count each
                    ' time, the last value equals the first.
                    PumpNumberEnabler = CInt(lector("PumpNumberEnabler"))
                    ' Option codes not listed below fall through without effect; a repeated code
                    ' just sets the same flag again.
                    Select Case lector("opcion")
                        Case "11"
                            opcion11 = True
                        Case "12"
                            opcion12 = True
                        Case "13"
                            opcion13 = True
                        Case "14"
                            opcion14 = True
                        Case "41"
                            opcion41 = True
                        Case "42"
                            opcion42 = True
                        Case "43"
                            opcion43 = True
                        Case "51"
                            opcion51 = True
                        Case "53"
                            opcion53 = True
                        Case "55"
                            opcion55 = True
                        Case "57"
                            opcion57 = True
                        Case "63"
                            opcion63 = True
                        Case "67"
                            opcion67 = True
                        Case "69"
                            opcion69 = True
                        Case "71"
                            opcion71 = True
                        Case "73"
                            opcion73 = True
                        Case "91"
                            opcion91 = True
                        Case "101"
                            opcion101 = True
                        Case "103"
                            opcion103 = True
                        Case "105"
                            opcion105 = True
                        Case "107"
                            opcion107 = True
                        Case "109"
                            opcion109 = True
                        Case "110"
                            opcion110 = True
                        Case "120"
                            opcion120 = True
                    End Select
                End While
                Finally
                    ' The reader is closed before its connection; both closes run even when Open
                    ' or ExecuteReader throws, and that exception still propagates because there
                    ' is no Catch.
                    If lector IsNot Nothing Then lector.Close()
                    If conexion IsNot Nothing Then conexion.Close()
                End Try
            End If
            Me.WriteUTF8ResourceString(__w, 1324, 2180, True)
            ' Both conditions must hold: with 3 pumps counted, PumpNumberEnabler is 3 and the
            ' Autoservicio submenu is left out even for a user with option 67.
            If PumpNumberEnabler = 0 And opcion67 Then
                __w.Write(vbCrLf & "aI(""showmenu=Autoservicio;text=Autoservicio;"");" & vbCrLf)
            End If
            ' The final argument here is False, unlike the other resource slices, which pass True.
            Me.WriteUTF8ResourceString(__w, 3504, 274, False)
            If opcion103 Then
                __w.Write(vbCrLf & "aI(""text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;"");" & vbCrLf & "aI(""text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;"");" & vbCrLf)
            End If
            If opcion105 Then
                __w.Write(vbCrLf & "aI(""text=Recepciones;url=/covesR/tanques/recepciones/recepcion.aspx;"");" & vbCrLf)
            End If
            ' Writes the fixed closing entries of the current menu, closes its block and opens the
            ' "Reportes" menu. The optional items that follow therefore land in Reportes, and
            ' moving a write across this line moves an entry to a different menu.
            __w.Write(vbCrLf & "aI(""text=---------;url=;"");" & vbCrLf & "aI(""text=Cerrar Session;url=/covesR/coves.aspx?abandon=1;"");" & vbCrLf & "aI(""text=Salir;url=/covesR/comunes/salir.asp;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Reportes"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If opcion57 Then
                __w.Write(vbCrLf & "aI(""text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;"");" & vbCrLf)
            End If
            If opcion63 Then
                __w.Write(vbCrLf & "aI(""text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 3778, 361, True)
            If opcion110 Then
                __w.Write(vbCrLf & "aI(""text=Capturar Recepciones;url=/covesR/tanques/adminrecepciones/admin_recep.aspx;"");" & vbCrLf)
            End If
            If opcion55 Then
                __w.Write(vbCrLf & "aI(""text=Cambio de Precios;url=/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx;"");" & vbCrLf)
            End If
            If opcion43 Then
                __w.Write(vbCrLf & "aI(""text=Usuarios;url=/covesR/usuarios/listar_usuarios.aspx;"");" & vbCrLf)
            End If
            If opcion91 Then
                __w.Write(vbCrLf & "aI(""text=Registro Bitacora;url=/covesR/gasolinera/registrobitacora/reg_bitacora.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 4139, 268, True)
            If opcion109 Then
                __w.Write(vbCrLf & "aI(""text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;"");" & vbCrLf)
            End If
            ' Option 63 also gates a second custom-reports entry pointing at the report formats
            ' list, distinct from the one under Reportes.
            If opcion63 Then
                __w.Write(vbCrLf & "aI(""text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;"");" & vbCrLf)
            End If
            ' Both the resource chunk at 4407 and the station entry need option 91. The SQL
            ' VELLARO entry needs options 91 and 120 together.
            If opcion91 Then
                Me.WriteUTF8ResourceString(__w, 4407, 530, True)
                If opcion120 Then
                    __w.Write(vbCrLf & "aI(""text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;"");" & vbCrLf)
                End If
                __w.Write(vbCrLf & "aI(""showmenu=estacion;text=Estacion de Servicio;"");" & vbCrLf)
            End If
            ' Written regardless of option 91, so the slice boundary at 4937 stays aligned with
            ' the conditional block above.
            Me.WriteUTF8ResourceString(__w, 4937, 1242, True)
            If opcion107 Then
                __w.Write(vbCrLf & "aI(""text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;"");" & vbCrLf & vbTab)
            End If
            Me.WriteUTF8ResourceString(__w, 6179, 285, True)
            ' Defines subm(), the empty function the form's onsubmit attribute calls; removing it
            ' would make every submit raise a script error in the browser.
            __w.Write(vbCrLf & StrDup(2, vbTab) & "<SCRIPT language=""JavaScript"" src=""/covesR/js/MenuArriba/mmenu.js""></SCRIPT>" & vbCrLf & StrDup(2, vbTab) & "<script>" & vbCrLf & StrDup(2, vbTab) & "function subm()" & vbCrLf & StrDup(2, vbTab) & "{" & vbCrLf & StrDup(3, vbTab) & vbCrLf & StrDup(2, vbTab) & "}" & vbCrLf & StrDup(2, vbTab) & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & StrDup(2, vbTab) & vbCrLf & StrDup(2, vbTab))
            __w.Write("<br>" & vbCrLf & "<br>" & vbCrLf & "<br>" & vbCrLf & "<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 60px""><img src=""/covesR/design/coves.gif"" width=""130""></div>")
            ' Index 0 is the form added in __BuildControlTree, whose own delegate writes the
            ' form's contents.
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The resource pointer must be set before building the tree and before rendering,
            ' because both render delegates read slices through WriteUTF8ResourceString.
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation for the form, query string and cookies, so reading them
            ' later, as in the Request calls in __Renderforma, throws on markup-like input.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' A fixed value the framework uses to identify this page type; it does not depend on
            ' any instance state.
            Return -968741463
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
            ' Because AspCompatMode is on, the asynchronous path goes through the AspCompat
            ' helpers, which complete the work started here in EndProcessRequest.
            Return Me.AspCompatBeginProcessRequest(context, cb, data)
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
            Me.AspCompatEndProcessRequest(ar)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' The synchronous entry point adds nothing beyond the base page's processing.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
