' Builds and renders a data-entry page for a new printer record, with number, station,
' description, IP address, MAC and printer-type fields, their validators, and Accept and Cancel
' buttons. The page is wrapped in an HTML shell whose top menu is assembled for each user from
' permission rows read from SQL Server. The constructor loads the shared string resource and file
' dependencies once per type. FrameworkInitialize then builds the control tree and registers those
' dependencies. Rendering runs through two delegates that address child controls by position, so
' the order in which controls are added must match the indexes used when rendering. Requests are
' served in ASP compatibility mode through the async handler pair.
Imports coves
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient

Namespace Global.ASP
    ''' <summary>
    ''' Page type that fills the control fields it inherits from coves.alta_impresora (Titulo,
    ''' CNumImpresora and the rest) as it builds them. It implements IHttpAsyncHandler so each
    ''' request goes through the AspCompat begin/end calls.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class gasolinera_impresoras_alta_impresora_aspx
        Inherits coves.alta_impresora
        Implements System.Web.IHttpAsyncHandler

        ''' <summary>
        ''' Shared by every instance of the type: set once the first constructor has read the string
        ''' resource and the dependency list, so later instances reuse both.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Page string resource that WriteUTF8ResourceString reads by offset and length; it is
        ''' attached to each instance in FrameworkInitialize.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped dependency list kept from the first construction and re-added to every instance
        ''' in FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/gasolinera/impresoras/alta_impresora.aspx"
            ' Only the first instance pays for reading the resource and wrapping dependencies;
            ' later constructions skip the block entirely.
            If Not gasolinera_impresoras_alta_impresora_aspx.__initialized Then
                gasolinera_impresoras_alta_impresora_aspx.__stringResource = Me.ReadStringResource()
                ' A VB upper bound of 5 gives six slots (0 to 5), one for each path assigned
                ' below.
                Dim dependencies(5) As String
                dependencies(0) = "~/gasolinera/impresoras/alta_impresora.aspx"
                dependencies(1) = "~/gasolinera/impresoras/alta_impresora.aspx.vb"
                dependencies(2) = "~/comunes/title.asp"
                dependencies(3) = "~/comunes/menu_arriba.aspx"
                dependencies(4) = "~/comunes/arriba.asp"
                dependencies(5) = "~/comunes/session_coves.asp"
                ' Stored in wrapped form so FrameworkInitialize can hand the same object to
                ' AddWrappedFileDependencies on every request.
                gasolinera_impresoras_alta_impresora_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                gasolinera_impresoras_alta_impresora_aspx.__initialized = True
            End If
            ' ScriptTimeout is in seconds, so 30000000 is roughly 347 days (30000000 / 86400). It
            ' is set on every construction, not only the first.
            Me.Server.ScriptTimeout = 30000000
            ' Runs the request on a single-threaded apartment thread; this matches the
            ' AspCompatBeginProcessRequest path used by BeginProcessRequest.
            Me.AspCompatMode = True
        End Sub

        ''' <summary>
        ''' Returning False stops handlers such as Page_Load from being bound by name, so page
        ''' events run only if they are attached explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Each builder assigns the new control to its inherited field before configuring it,
        ''' applies the page skin, then sets its ID. The ID is what validators use in
        ''' ControlToValidate.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlTitulo() As Label
            Dim __ctrl As Label = New Label()
            Me.Titulo = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Titulo"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' The literal child becomes the label's rendered text.
            __parser.AddParsedSubObject(New LiteralControl(" Alta Impresora"))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCNumUsuario() As TextBox
            Dim __ctrl As TextBox = New TextBox()
            Me.CNumUsuario = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumUsuario"
            ' With Visible False the box writes no markup when the form renders its slot (index
            ' 1), but the field still refers to the control on the server.
            __ctrl.Visible = False
            __ctrl.Columns = 1
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLUsuario() As Label
            Dim __ctrl As Label = New Label()
            Me.LUsuario = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LUsuario"
            __ctrl.CssClass = "Labels"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCNumImpresora() As TextBox
            Dim __ctrl As TextBox = New TextBox()
            Me.CNumImpresora = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumImpresora"
            ' MaxLength only limits typing in the browser; the numeric rule comes from
            ' RENumImpresora.
            __ctrl.MaxLength = 60
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlVNumImpresora() As RequiredFieldValidator
            Dim __ctrl As RequiredFieldValidator = New RequiredFieldValidator()
            Me.VNumImpresora = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VNumImpresora"
            ' Shows "*" beside the box when it is left empty. This is needed because the range
            ' check below does not act on empty input.
            __ctrl.ErrorMessage = "*"
            __ctrl.ControlToValidate = "CNumImpresora"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlRENumImpresora() As RangeValidator
            Dim __ctrl As RangeValidator = New RangeValidator()
            Me.RENumImpresora = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RENumImpresora"
            __ctrl.ControlToValidate = "CNumImpresora"
            __ctrl.ErrorMessage = "Error"
            ' The comparison is numeric: "50" passes, "150" and "0" fail, and non-integer text
            ' such as "abc" also fails as it cannot be converted.
            __ctrl.Type = ValidationDataType.Integer
            __ctrl.MinimumValue = "1"
            __ctrl.MaximumValue = "100"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCNumEs() As DropDownList
            Dim __ctrl As DropDownList = New DropDownList()
            Me.CNumEs = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumEs"
            ' No items are added here and nothing in the shown code binds a source, so the list is
            ' empty until something binds rows with Siglas (text) and NumEs (value) columns.
            __ctrl.DataTextField = "Siglas"
            __ctrl.DataValueField = "NumEs"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCDescripcion() As TextBox
            Dim __ctrl As TextBox = New TextBox()
            Me.CDescripcion = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CDescripcion"
            ' Fifteen characters at most; VDescripcion makes the field required and REDescripcion
            ' restricts its characters.
            __ctrl.MaxLength = 15
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlVDescripcion() As RequiredFieldValidator
            Dim __ctrl As RequiredFieldValidator = New RequiredFieldValidator()
            Me.VDescripcion = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VDescripcion"
            __ctrl.ErrorMessage = "*"
            __ctrl.ControlToValidate = "CDescripcion"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlREDescripcion() As RegularExpressionValidator
            Dim __ctrl As RegularExpressionValidator = New RegularExpressionValidator()
            Me.REDescripcion = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "REDescripcion"
            __ctrl.ErrorMessage = "Error"
            __ctrl.ControlToValidate = "CDescripcion"
            ' The whole value must match. Allowed are letters including ñ and accented vowels,
            ' digits, whitespace, and _ . - # @ +. For example "Caja 1" passes and "a/b" fails on
            ' "/".
            __ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLDireccionIP() As Label
            Dim __ctrl As Label = New Label()
            Me.LDireccionIP = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            __ctrl.ID = "LDireccionIP"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl("Direccion IP"))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCDireccionIP() As TextBox
            Dim __ctrl As TextBox = New TextBox()
            Me.CDireccionIP = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CDireccionIP"
            ' Up to 40 characters; the field has no required validator, so it may be left blank.
            __ctrl.MaxLength = 40
            __ctrl.Columns = 40
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlREDireccionIP() As RegularExpressionValidator
            Dim __ctrl As RegularExpressionValidator = New RegularExpressionValidator()
            Me.REDireccionIP = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "REDireccionIP"
            __ctrl.ControlToValidate = "CDireccionIP"
            __ctrl.ErrorMessage = "Error"
            __ctrl.ValidationExpression = "[[a-zA-Z_.\\\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLMac() As Label
            Dim __ctrl As Label = New Label()
            Me.LMac = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            __ctrl.ID = "LMac"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl("MAC"))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCMAC() As TextBox
            Dim __ctrl As TextBox = New TextBox()
            Me.CMAC = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CMAC"
            ' Twelve characters holds a MAC written as bare hex digits; a colon-separated form
            ' would be cut off by the browser and would also fail REMAC.
            __ctrl.MaxLength = 12
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlVMAC() As RequiredFieldValidator
            Dim __ctrl As RequiredFieldValidator = New RequiredFieldValidator()
            Me.VMAC = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VMAC"
            __ctrl.ErrorMessage = "*"
            __ctrl.ControlToValidate = "CMAC"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlREMAC() As RegularExpressionValidator
            Dim __ctrl As RegularExpressionValidator = New RegularExpressionValidator()
            Me.REMAC = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "REMAC"
            __ctrl.ErrorMessage = "Error"
            __ctrl.ControlToValidate = "CMAC"
            ' Same character rule as the description; together with VMAC the MAC becomes required
            ' and character-restricted.
            __ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control3() As ListItem
            Dim __ctrl As ListItem = New ListItem()
            __ctrl.Value = "0"
            __ctrl.Text = "Serial"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control4() As ListItem
            Dim __ctrl As ListItem = New ListItem()
            __ctrl.Value = "1"
            ' SIMP (value "1") is the item preselected when the form first renders.
            __ctrl.Selected = True
            __ctrl.Text = "SIMP"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control5() As ListItem
            Dim __ctrl As ListItem = New ListItem()
            __ctrl.Value = "2"
            __ctrl.Text = "RED"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control2(ByVal __ctrl As ListItemCollection)
            Dim __item1 As ListItem = Me.__BuildControl__control3()
            __ctrl.Add(__item1)
            Dim __item2 As ListItem = Me.__BuildControl__control4()
            __ctrl.Add(__item2)
            Dim __item3 As ListItem = Me.__BuildControl__control5()
            __ctrl.Add(__item3)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCTipoImpresora() As DropDownList
            Dim __ctrl As DropDownList = New DropDownList()
            Me.CTipoImpresora = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            __ctrl.ID = "CTipoImpresora"
            ' Changing the printer type posts the form back at once instead of waiting for a
            ' button press.
            __ctrl.AutoPostBack = True
            Me.__BuildControl__control2(__ctrl.Items)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlBtnAceptar() As Button
            Dim __ctrl As Button = New Button()
            Me.BtnAceptar = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "BtnAceptar"
            __ctrl.Text = "Aceptar"
            ' Both buttons get the same 70-pixel width so they line up in the shared table cell.
            __ctrl.Width = New Unit(70, UnitType.Pixel)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlBtnCancelar() As Button
            Dim __ctrl As Button = New Button()
            Me.BtnCancelar = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "BtnCancelar"
            __ctrl.Text = "Cancelar"
            __ctrl.Width = New Unit(70, UnitType.Pixel)
            ' Cancel posts back without running any validator, so empty required fields do not
            ' block it. Aceptar keeps the default and validates.
            __ctrl.CausesValidation = False
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlforma() As HtmlForm
            Dim __ctrl As HtmlForm = New HtmlForm()
            Me.forma = __ctrl
            __ctrl.ID = "forma"
            __ctrl.Name = "forma"
            ' subm() is defined in the head script written by __Render__control1, where its body
            ' is empty.
            CType(__ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            ' Children are added in a fixed order: 0 Titulo, 1 CNumUsuario, 2 LUsuario, 3
            ' CNumImpresora, 4 VNumImpresora, 5 RENumImpresora, 6 CNumEs, 7 CDescripcion, 8
            ' VDescripcion, 9 REDescripcion, 10 LDireccionIP, 11 CDireccionIP, 12 REDireccionIP,
            ' 13 LMac, 14 CMAC, 15 VMAC, 16 REMAC, 17 CTipoImpresora, 18 BtnAceptar, 19
            ' BtnCancelar. Inserting a control here shifts every later index used in
            ' __Renderforma.
            Dim __ctrl1 As Label = Me.__BuildControlTitulo()
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(__ctrl1)
            Dim __ctrl2 As TextBox = Me.__BuildControlCNumUsuario()
            __parser.AddParsedSubObject(__ctrl2)
            Dim __ctrl3 As Label = Me.__BuildControlLUsuario()
            __parser.AddParsedSubObject(__ctrl3)
            Dim __ctrl4 As TextBox = Me.__BuildControlCNumImpresora()
            __parser.AddParsedSubObject(__ctrl4)
            Dim __ctrl5 As RequiredFieldValidator = Me.__BuildControlVNumImpresora()
            __parser.AddParsedSubObject(__ctrl5)
            Dim __ctrl6 As RangeValidator = Me.__BuildControlRENumImpresora()
            __parser.AddParsedSubObject(__ctrl6)
            Dim __ctrl7 As DropDownList = Me.__BuildControlCNumEs()
            __parser.AddParsedSubObject(__ctrl7)
            Dim __ctrl8 As TextBox = Me.__BuildControlCDescripcion()
            __parser.AddParsedSubObject(__ctrl8)
            Dim __ctrl9 As RequiredFieldValidator = Me.__BuildControlVDescripcion()
            __parser.AddParsedSubObject(__ctrl9)
            Dim __ctrl10 As RegularExpressionValidator = Me.__BuildControlREDescripcion()
            __parser.AddParsedSubObject(__ctrl10)
            Dim __ctrl11 As Label = Me.__BuildControlLDireccionIP()
            __parser.AddParsedSubObject(__ctrl11)
            Dim __ctrl12 As TextBox = Me.__BuildControlCDireccionIP()
            __parser.AddParsedSubObject(__ctrl12)
            Dim __ctrl13 As RegularExpressionValidator = Me.__BuildControlREDireccionIP()
            __parser.AddParsedSubObject(__ctrl13)
            Dim __ctrl14 As Label = Me.__BuildControlLMac()
            __parser.AddParsedSubObject(__ctrl14)
            Dim __ctrl15 As TextBox = Me.__BuildControlCMAC()
            __parser.AddParsedSubObject(__ctrl15)
            Dim __ctrl16 As RequiredFieldValidator = Me.__BuildControlVMAC()
            __parser.AddParsedSubObject(__ctrl16)
            Dim __ctrl17 As RegularExpressionValidator = Me.__BuildControlREMAC()
            __parser.AddParsedSubObject(__ctrl17)
            Dim __ctrl18 As DropDownList = Me.__BuildControlCTipoImpresora()
            __parser.AddParsedSubObject(__ctrl18)
            Dim __ctrl19 As Button = Me.__BuildControlBtnAceptar()
            __parser.AddParsedSubObject(__ctrl19)
            Dim __ctrl20 As Button = Me.__BuildControlBtnCancelar()
            __parser.AddParsedSubObject(__ctrl20)
            ' With a render delegate the form's children are not rendered one after another; only
            ' what __Renderforma writes appears inside the form.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Renderforma))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Lays out the form body as a table and places each child by its index in
        ''' parameterContainer.Controls. It first echoes three request values back as hidden inputs
        ''' so they are sent again on each postback.
        ''' </summary>
        Private Sub __Renderforma(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & StrDup(3, vbTab))
            __w.Write("<input type=""hidden"" name=""CSobreNombre"" value=""")
            ' Request(...) searches query string, form, cookies and server variables in turn. The
            ' value is attribute-encoded before being placed inside value="...".
            __w.Write(HttpUtility.HtmlAttributeEncode(Request("CSobreNombre")))
            __w.Write(""" /> " & vbCrLf & "<input type=""hidden"" name=""CClave"" value=""")
            __w.Write(HttpUtility.HtmlAttributeEncode(Request("CClave")))
            __w.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""NumEs"" value=""")
            __w.Write(HttpUtility.HtmlAttributeEncode(Request("NumEs")))
            __w.Write(""" />" & vbCrLf)
            ' Late-bound comparison: a session value that is absent (Nothing compares as 0), zero
            ' or negative triggers the extra script block. That block is a resource stretch, then
            ' Session("Action"), then a literal tail.
            If Session("Usuario_COVES") <= 0 Then
                Me.WriteUTF8ResourceString(__w, 12670, 729, True)
                __w.Write(Session("Action"))
                __w.Write("&Bandera=1""" & vbTab & vbCrLf & StrDup(2, vbTab) & "document.forma.submit();" & StrDup(2, vbTab) & vbCrLf & vbTab & "}" & vbCrLf & vbTab & "else" & vbCrLf & vbTab & "{" & vbCrLf & StrDup(2, vbTab) & "location='/covesR/comunes/salir.aspx';" & vbCrLf & vbTab & "}*/" & vbCrLf & vbTab & "</script>" & vbCrLf)
            End If
            __w.Write(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">")
            ' Index 0 is the title label, centred in the first row.
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<hr>" & vbCrLf & StrDup(6, vbTab))
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf & StrDup(7, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & StrDup(8, vbTab) & "<td>Datos Generales</td>" & vbCrLf & StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(9, vbTab))
            ' Index 2 is LUsuario, shown beside "Usuario:" in the blue header row.
            parameterContainer.Controls(2).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "<tr>" & vbCrLf & StrDup(8, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(9, vbTab) & "<table class=""TablaAncha"" id=""T1"" align=""center"">" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>No. Impresora</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            ' Number box (3) and its required validator (4) share a cell; the range validator (5)
            ' follows after a line break.
            parameterContainer.Controls(3).RenderControl(__w)
            parameterContainer.Controls(4).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(5).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>No. ES</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>" & vbCrLf & StrDup(12, vbTab))
            ' Index 6 is the station dropdown CNumEs.
            parameterContainer.Controls(6).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<td>Descripcion</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            ' Description box (7) is followed directly by its required (8) and character (9)
            ' validators.
            parameterContainer.Controls(7).RenderControl(__w)
            parameterContainer.Controls(8).RenderControl(__w)
            parameterContainer.Controls(9).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>" & vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(10).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>")
            ' CDireccionIP (11) and, after a line break, REDireccionIP (12) share the cell that
            ' follows the IP label (10).
            parameterContainer.Controls(11).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(12).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<td>" & vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(13).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            ' MAC box (14) with its required (15) and character (16) validators.
            parameterContainer.Controls(14).RenderControl(__w)
            parameterContainer.Controls(15).RenderControl(__w)
            parameterContainer.Controls(16).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>Tipo de Impresora</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>" & vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(17).RenderControl(__w)
            ' A fixed stretch of the page string resource (offset 13399, length 272) sits between
            ' the printer-type list and the Aceptar button.
            Me.WriteUTF8ResourceString(__w, 13399, 272, True)
            parameterContainer.Controls(18).RenderControl(__w)
            ' A non-breaking space separates Aceptar (18) from Cancelar (19).
            __w.Write("&nbsp;")
            parameterContainer.Controls(19).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf & StrDup(9, vbTab) & "</table>" & vbCrLf & StrDup(8, vbTab) & "</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(6, vbTab) & "</table>" & vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(3, vbTab) & "</table>" & vbCrLf & StrDup(2, vbTab))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_impresoras_alta_impresora_aspx)
            ' Culture is set before any control is built, so culture-dependent settings apply from
            ' the start.
            Me.InitializeCulture()
            Dim __form As HtmlForm = Me.__BuildControlforma()
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(__form)
            ' The page-level delegate writes the html, head and body shell and renders the form as
            ' Controls(0).
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        ''' <summary>
        ''' Writes the document head and menu script. It reads the current user's option codes from
        ''' the database, turns them into Boolean flags, and emits one menu entry for each granted
        ''' option. It then opens the body and renders the form.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & "<html>" & vbCrLf & vbTab & "<head>" & vbCrLf & StrDup(2, vbTab) & "<LINK href=""/covesR/css/Estilo1.css"" rel=""stylesheet""></LINK>" & vbCrLf & StrDup(2, vbTab))
            __w.Write("<title>.:Control Volumetrico:.</title>")
            Me.WriteUTF8ResourceString(__w, 13671, 337, True)
            Dim booSQLVellaro, booCatalogos, booRegCambioprecio, booRecepcionTanque, booRecepcionManual, booOpcion13 As Boolean
            Dim cmd As SqlCommand
            Dim conn As SqlConnection = Nothing
            cmd = New SqlCommand()
            Dim booBitacora, booOpcion14, booUsuarios, booOpcion53, booOpcion51, booOpcion12, booOpcion42, booOpcion11, booOpcion41, booEstadoDispensario, booExistencias, booOpcion69, booOpcion71, booOpcion73 As Boolean
            Dim PumpNumberEnabler As Integer
            Dim booRecepciones As Boolean
            Dim rs As SqlDataReader = Nothing
            Dim booOpcion101, booReportesGenerales, booReportesPerz As Boolean
            Dim strQuery As String
            ' The connection string comes from application state and is read on every render.
            Dim strConexion As String = CStr(Application("Conexion"))
            strQuery = ""
            booOpcion11 = False
            booOpcion12 = False
            booOpcion13 = False
            booOpcion14 = False
            booOpcion41 = False
            booOpcion42 = False
            booUsuarios = False
            booOpcion69 = False
            booOpcion53 = False
            booRegCambioprecio = False
            booOpcion71 = False
            booOpcion73 = False
            booOpcion51 = False
            booBitacora = False
            booSQLVellaro = False
            booOpcion101 = False
            booCatalogos = False
            booReportesGenerales = False
            booReportesPerz = False
            booExistencias = False
            booRecepciones = False
            booEstadoDispensario = False
            booRecepcionTanque = False
            booRecepcionManual = False
            ' Only a numeric session user triggers the query. Otherwise every flag stays False and
            ' PumpNumberEnabler stays 0, so only the unconditional menu entries are written.
            If IsNumeric(Session("Usuario_COVES")) Then
                conn = New SqlConnection(strConexion)
                Try
                conn.Open()
                cmd.Connection = conn
                ' Returns one row per option granted to the user. The WHERE on TOpcionesCovesAut
                ' drops users without option rows. The PumpNumberEnabler column repeats the same
                ' count, of TPosCarga rows with PumpNumberEnabler > 0, on every row.
                strQuery = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) From TUsuariosCoves left outer join TOpcionesCovesAut on TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves Where TOpcionesCovesAut.NumUsuarioCoves = @NumUsuarioCoves"
                cmd.CommandText = strQuery
                cmd.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES"))
                rs = cmd.ExecuteReader()
                While rs.Read()
                    ' Overwritten on each row with the same count; if no rows come back it keeps
                    ' its initial 0.
                    PumpNumberEnabler = CInt(rs("PumpNumberEnabler"))
                    ' Compares the option value with string codes; each match turns on one flag.
                    ' For example, a row with 55 sets booRegCambioprecio. Codes not listed are
                    ' ignored, and repeated codes just set the flag again.
                    Select Case rs("opcion")
                        Case "11"
                            booOpcion11 = True
                        Case "12"
                            booOpcion12 = True
                        Case "13"
                            booOpcion13 = True
                        Case "14"
                            booOpcion14 = True
                        Case "41"
                            booOpcion41 = True
                        Case "42"
                            booOpcion42 = True
                        Case "43"
                            booUsuarios = True
                        Case "51"
                            booOpcion51 = True
                        Case "53"
                            booOpcion53 = True
                        Case "55"
                            booRegCambioprecio = True
                        Case "57"
                            booReportesGenerales = True
                        Case "63"
                            booReportesPerz = True
                        Case "67"
                            booCatalogos = True
                        Case "69"
                            booOpcion69 = True
                        Case "71"
                            booOpcion71 = True
                        Case "73"
                            booOpcion73 = True
                        Case "91"
                            booBitacora = True
                        Case "101"
                            booOpcion101 = True
                        Case "103"
                            booExistencias = True
                        Case "105"
                            booRecepciones = True
                        Case "107"
                            booEstadoDispensario = True
                        Case "109"
                            booRecepcionManual = True
                        Case "110"
                            booRecepcionTanque = True
                        Case "120"
                            booSQLVellaro = True
                    End Select
                End While
                Finally
                ' Runs whether or not the query succeeds: the reader is closed first, then the
                ' connection, which always exists here because it was created before Try. Any
                ' exception still propagates and the render fails.
                If rs IsNot Nothing Then rs.Close()
                conn.Close()
                End Try
            End If
            ' Resource stretch at offset 14008, length 2180, written before the conditional menu
            ' entries that follow.
            Me.WriteUTF8ResourceString(__w, 14008, 2180, True)
            ' Autoservicio appears only when no loading position has PumpNumberEnabler > 0 and
            ' option 67 is granted; a count of 3, for instance, hides it.
            If PumpNumberEnabler = 0 And booCatalogos Then
                __w.Write(vbCrLf & "aI(""showmenu=Autoservicio;text=Autoservicio;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 16188, 274, False)
            If booExistencias Then
                __w.Write(vbCrLf & "aI(""text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;"");" & vbCrLf & "aI(""text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;"");" & vbCrLf)
            End If
            If booRecepciones Then
                __w.Write(vbCrLf & "aI(""text=Recepciones;url=/covesR/tanques/recepciones/recepcion.aspx;"");" & vbCrLf)
            End If
            ' Separator, close-session and exit entries are written for every user. The string
            ' then closes the current menu definition and opens the "Reportes" one, which the two
            ' report entries below fill.
            __w.Write(vbCrLf & "aI(""text=---------;url=;"");" & vbCrLf & "aI(""text=Cerrar Session;url=/covesR/coves.aspx?abandon=1;"");" & vbCrLf & "aI(""text=Salir;url=/covesR/comunes/salir.asp;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Reportes"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If booReportesGenerales Then
                __w.Write(vbCrLf & "aI(""text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;"");" & vbCrLf)
            End If
            ' Option 63 drives two entries: this one in Reportes and the formats list written
            ' further down.
            If booReportesPerz Then
                __w.Write(vbCrLf & "aI(""text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 16462, 361, True)
            If booRecepcionTanque Then
                __w.Write(vbCrLf & "aI(""text=Capturar Recepciones;url=/covesR/tanques/adminrecepciones/admin_recep.aspx;"");" & vbCrLf)
            End If
            If booRegCambioprecio Then
                __w.Write(vbCrLf & "aI(""text=Cambio de Precios;url=/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx;"");" & vbCrLf)
            End If
            If booUsuarios Then
                __w.Write(vbCrLf & "aI(""text=Usuarios;url=/covesR/usuarios/listar_usuarios.aspx;"");" & vbCrLf)
            End If
            If booBitacora Then
                __w.Write(vbCrLf & "aI(""text=Registro Bitacora;url=/covesR/gasolinera/registrobitacora/reg_bitacora.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 16823, 268, True)
            If booRecepcionManual Then
                __w.Write(vbCrLf & "aI(""text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;"");" & vbCrLf)
            End If
            If booReportesPerz Then
                __w.Write(vbCrLf & "aI(""text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;"");" & vbCrLf)
            End If
            ' The SQL entry needs both booBitacora and booSQLVellaro. The resource block and the
            ' Estacion de Servicio entry also depend on booBitacora.
            If booBitacora Then
                ' Written only when option 91 is granted, so the resource stretch at offset 17091
                ' (length 530) is tied to the same flag.
                Me.WriteUTF8ResourceString(__w, 17091, 530, True)
                If booSQLVellaro Then
                    __w.Write(vbCrLf & "aI(""text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;"");" & vbCrLf)
                End If
                __w.Write(vbCrLf & "aI(""showmenu=estacion;text=Estacion de Servicio;"");" & vbCrLf)
            End If
            ' Fixed resource stretch (offset 17621, length 1242) written for every user.
            Me.WriteUTF8ResourceString(__w, 17621, 1242, True)
            If booEstadoDispensario Then
                __w.Write(vbCrLf & "aI(""text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;"");" & vbCrLf & vbTab)
            End If
            Me.WriteUTF8ResourceString(__w, 18863, 285, True)
            ' The menu script file is loaded after all menu definitions have been written. The
            ' empty subm() defined here is what the form's onsubmit calls.
            __w.Write(vbCrLf & StrDup(2, vbTab) & "<SCRIPT language=""JavaScript"" src=""/covesR/js/MenuArriba/mmenu.js""></SCRIPT>" & vbCrLf & StrDup(2, vbTab) & "<script>" & vbCrLf & StrDup(2, vbTab) & "function subm()" & vbCrLf & StrDup(2, vbTab) & "{" & vbCrLf & StrDup(3, vbTab) & vbCrLf & StrDup(2, vbTab) & "}" & vbCrLf & StrDup(2, vbTab) & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & vbCrLf & StrDup(2, vbTab))
            __w.Write("<br>" & vbCrLf & "<br>" & vbCrLf & "<br>" & vbCrLf & "<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 60px""><img src=""/covesR/design/coves.gif"" width=""130""></div>")
            ' Controls(0) is the form added in __BuildControlTree, rendered through __Renderforma.
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Attaches the shared resource so every WriteUTF8ResourceString offset and length
            ' reads from it. It must run before any rendering.
            Me.SetStringResourcePointer(gasolinera_impresoras_alta_impresora_aspx.__stringResource, 0)
            ' Builds the whole control tree on each request, after the resource pointer is set.
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(gasolinera_impresoras_alta_impresora_aspx.__fileDependencies)
            ' Marks the request collections for validation, so input that looks like markup raises
            ' an error when it is later read, including the Request(...) lookups in __Renderforma.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1476419417
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
            ' The begin half of the async handler goes through the AspCompat path, matching
            ' AspCompatMode set in the constructor.
            Return Me.AspCompatBeginProcessRequest(context, cb, data)
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
            ' Completes the AspCompat request started in BeginProcessRequest.
            Me.AspCompatEndProcessRequest(ar)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            ' The synchronous entry point only delegates to the base page.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
