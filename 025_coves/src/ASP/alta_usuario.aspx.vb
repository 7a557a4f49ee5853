' Builds and renders a user-registration page with four text boxes (name, password, nickname,
' password confirmation), their validators, two buttons and two multi-select lists. The
' constructor loads a string resource and a file-dependency list once per type into shared fields.
' FrameworkInitialize points the page at that resource and builds the control tree, which is a
' single form holding nineteen children in a fixed order. The page-level render delegate writes
' the head, reads the session user's authorised options from SQL Server to choose which menu
' entries to emit, then renders the form. The form's own delegate lays out the children by index
' inside tables.
Imports coves
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace Global.ASP

    <System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()> _
    Public Class usuarios_alta_usuario_aspx
        Inherits coves.alta_usuario
        Implements System.Web.IHttpAsyncHandler

        ''' <summary>
        ''' Shared across all instances and set only on the first construction, so the resource read
        ''' and dependency wrapping happen once per type rather than per request.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/usuarios/alta_usuario.aspx"
            ' Every constructor sets the virtual path and timeout, but only the first one fills
            ' the shared resource and dependency fields that FrameworkInitialize later reads.
            If Not usuarios_alta_usuario_aspx.__initialized Then
                usuarios_alta_usuario_aspx.__stringResource = Me.ReadStringResource()
                ' Dim (5) declares six slots, indexes 0 to 5, one for each path assigned below.
                Dim dependencies(5) As String
                dependencies(0) = "~/usuarios/alta_usuario.aspx"
                dependencies(1) = "~/usuarios/alta_usuario.aspx.vb"
                dependencies(2) = "~/comunes/title.asp"
                dependencies(3) = "~/comunes/menu_arriba.aspx"
                dependencies(4) = "~/comunes/arriba.asp"
                dependencies(5) = "~/comunes/session_coves.asp"
                ' The wrapped list is stored once and attached to each page instance in
                ' FrameworkInitialize through AddWrappedFileDependencies.
                usuarios_alta_usuario_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                usuarios_alta_usuario_aspx.__initialized = True
            End If
            ' ScriptTimeout is measured in seconds, so this allows each request a very long run
            ' before the server aborts it.
            Me.Server.ScriptTimeout = 30000000
            ' Must stay True: BeginProcessRequest and EndProcessRequest go through the AspCompat
            ' pair, which runs the request on a single-threaded apartment thread.
            Me.AspCompatMode = True
        End Sub

        ''' <summary>
        ''' Returning False stops handlers such as Page_Load from being wired up by name. Any
        ''' handlers in the base class must be attached explicitly, for example with Handles.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Each builder stores the new control in the base-class field before configuring it, so
        ''' code in the base class reaches the same instance that is later rendered.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlTitulo() As Label
            Dim __ctrl As New Label
            Me.Titulo = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Titulo"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' The literal becomes the label's child, and that child supplies the text shown as the
            ' page heading.
            __parser.AddParsedSubObject(New LiteralControl("Alta de Usuarios"))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlLUsuario() As Label
            Dim __ctrl As New Label
            Me.LUsuario = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LUsuario"
            __ctrl.CssClass = "Labels"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlCNombre() As TextBox
            Dim __ctrl As New TextBox
            Me.CNombre = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNombre"
            __ctrl.Columns = 30
            ' Columns sets the visible width and MaxLength caps browser input at 30 characters.
            ' Neither is enforced on the server.
            __ctrl.MaxLength = 30
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlVNombre() As RequiredFieldValidator
            Dim __ctrl As New RequiredFieldValidator
            Me.VNombre = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VNombre"
            ' A bare "*" is shown beside the field when it is posted empty.
            __ctrl.ErrorMessage = "*"
            __ctrl.ControlToValidate = "CNombre"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlRENombre() As RegularExpressionValidator
            Dim __ctrl As New RegularExpressionValidator
            Me.RENombre = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RENombre"
            __ctrl.ErrorMessage = "Error"
            __ctrl.ControlToValidate = "CNombre"
            ' The same pattern is used for all four text boxes. The validator accepts a value only
            ' if the whole value matches, and it skips empty input, which is why each box also has
            ' a RequiredFieldValidator.
            __ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlCClave2() As TextBox
            Dim __ctrl As New TextBox
            Me.CClave2 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CClave2"
            ' Password mode means the box renders empty after a postback, so the user must retype
            ' it on every round trip.
            __ctrl.MaxLength = 15
            __ctrl.TextMode = TextBoxMode.Password
            ' Attributes set through IAttributeAccessor are written verbatim into the rendered tag
            ' instead of going through the Style collection.
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlVClave2() As RequiredFieldValidator
            Dim __ctrl As New RequiredFieldValidator
            Me.VClave2 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VClave2"
            __ctrl.ErrorMessage = "*"
            __ctrl.ControlToValidate = "CClave2"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlREClave2() As RegularExpressionValidator
            Dim __ctrl As New RegularExpressionValidator
            Me.REClave2 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "REClave2"
            __ctrl.ErrorMessage = "Error"
            __ctrl.ControlToValidate = "CClave2"
            __ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlCSobreNombre2() As TextBox
            Dim __ctrl As New TextBox
            ' This box appears under the "Usuario" caption in the layout written by __Renderforma,
            ' not under "Nombre".
            Me.CSobreNombre2 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CSobreNombre2"
            __ctrl.Columns = 30
            __ctrl.MaxLength = 15
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlVSobreNombre2() As RequiredFieldValidator
            Dim __ctrl As New RequiredFieldValidator
            Me.VSobreNombre2 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VSobreNombre2"
            __ctrl.ErrorMessage = "*"
            __ctrl.ControlToValidate = "CSobreNombre2"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlRESobreNombre() As RegularExpressionValidator
            Dim __ctrl As New RegularExpressionValidator
            Me.RESobreNombre = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RESobreNombre"
            __ctrl.ErrorMessage = "Error"
            __ctrl.ControlToValidate = "CSobreNombre2"
            __ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlCClave3() As TextBox
            Dim __ctrl As New TextBox
            Me.CClave3 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CClave3"
            ' This is the confirmation box. CompareValidator1 checks it against CClave2.
            __ctrl.TextMode = TextBoxMode.Password
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlVClave3() As RequiredFieldValidator
            Dim __ctrl As New RequiredFieldValidator
            Me.VClave3 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VClave3"
            __ctrl.ErrorMessage = "*"
            __ctrl.ControlToValidate = "CClave3"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlREClave3() As RegularExpressionValidator
            Dim __ctrl As New RegularExpressionValidator
            Me.REClave3 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "REClave3"
            __ctrl.ErrorMessage = "Error"
            __ctrl.ControlToValidate = "CClave3"
            __ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            Return __ctrl
        End Function

        ''' <summary>
        ''' With the default Equal operator and String type, validation fails whenever CClave3
        ''' differs from CClave2. For example, "abc" against "abd" fails. An empty CClave3 is
        ''' skipped here and is caught by VClave3 instead.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlCompareValidator1() As CompareValidator
            Dim __ctrl As New CompareValidator
            Me.CompareValidator1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CompareValidator1"
            __ctrl.ErrorMessage = "ERROR"
            __ctrl.ControlToValidate = "CClave3"
            __ctrl.ControlToCompare = "CClave2"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            Return __ctrl
        End Function

        ''' <summary>
        ''' HTML controls have no theme skin, so no ApplyStyleSheetSkin call is made. The button's
        ''' type is "button", so clicking it only runs the client-side ver('T1',3) call and never
        ''' submits the form.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlBtnOpcionesAutorizadas() As HtmlInputButton
            Dim __ctrl As New HtmlInputButton
            Me.BtnOpcionesAutorizadas = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            __ctrl.ID = "BtnOpcionesAutorizadas"
            CType(__ctrl, IAttributeAccessor).SetAttribute("onclick", "ver('T1',3);")
            __ctrl.Value = "Opciones Autorizadas"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
            __ctrl.Name = "BtnOpcionesAutorizadas"
            CType(__ctrl, IAttributeAccessor).SetAttribute("CssClass", "BtnTransparente")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlBtnAceptar() As Button
            Dim __ctrl As New Button
            Me.BtnAceptar = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "BtnAceptar"
            __ctrl.Text = "Aceptar"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Size 15 with Multiple set renders a list box with fifteen visible rows that can post
        ''' several selected values under the name "OpcionesDisp".
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlOpcionesDisp() As HtmlSelect
            Dim __ctrl As New HtmlSelect
            Me.OpcionesDisp = __ctrl
            __ctrl.Size = 15
            __ctrl.ID = "OpcionesDisp"
            __ctrl.Name = "OpcionesDisp"
            __ctrl.Multiple = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlOpcionesAut() As HtmlSelect
            Dim __ctrl As New HtmlSelect
            Me.OpcionesAut = __ctrl
            __ctrl.Size = 15
            __ctrl.ID = "OpcionesAut"
            __ctrl.Name = "OpcionesAut"
            __ctrl.Multiple = True
            Return __ctrl
        End Function

        ''' <summary>
        ''' The order in which children are added below fixes their indexes in the form's Controls
        ''' collection, and __Renderforma renders them by those indexes, 0 for Titulo up to 18 for
        ''' OpcionesAut.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlforma() As HtmlForm
            Dim __ctrl As New HtmlForm
            Me.forma = __ctrl
            __ctrl.Name = "forma"
            __ctrl.ID = "forma"
            ' The client-side subm() runs on every submit, before the post is sent.
            CType(__ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            __ctrl.Method = "post"
            Dim __ctrl1 As Label = Me.__BuildControlTitulo()
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(__ctrl1)
            Dim __ctrl2 As Label = Me.__BuildControlLUsuario()
            __parser.AddParsedSubObject(__ctrl2)
            Dim __ctrl3 As TextBox = Me.__BuildControlCNombre()
            __parser.AddParsedSubObject(__ctrl3)
            Dim __ctrl4 As RequiredFieldValidator = Me.__BuildControlVNombre()
            __parser.AddParsedSubObject(__ctrl4)
            Dim __ctrl5 As RegularExpressionValidator = Me.__BuildControlRENombre()
            __parser.AddParsedSubObject(__ctrl5)
            Dim __ctrl6 As TextBox = Me.__BuildControlCClave2()
            __parser.AddParsedSubObject(__ctrl6)
            Dim __ctrl7 As RequiredFieldValidator = Me.__BuildControlVClave2()
            __parser.AddParsedSubObject(__ctrl7)
            Dim __ctrl8 As RegularExpressionValidator = Me.__BuildControlREClave2()
            __parser.AddParsedSubObject(__ctrl8)
            Dim __ctrl9 As TextBox = Me.__BuildControlCSobreNombre2()
            __parser.AddParsedSubObject(__ctrl9)
            Dim __ctrl10 As RequiredFieldValidator = Me.__BuildControlVSobreNombre2()
            __parser.AddParsedSubObject(__ctrl10)
            Dim __ctrl11 As RegularExpressionValidator = Me.__BuildControlRESobreNombre()
            __parser.AddParsedSubObject(__ctrl11)
            Dim __ctrl12 As TextBox = Me.__BuildControlCClave3()
            __parser.AddParsedSubObject(__ctrl12)
            Dim __ctrl13 As RequiredFieldValidator = Me.__BuildControlVClave3()
            __parser.AddParsedSubObject(__ctrl13)
            Dim __ctrl14 As RegularExpressionValidator = Me.__BuildControlREClave3()
            __parser.AddParsedSubObject(__ctrl14)
            Dim __ctrl15 As CompareValidator = Me.__BuildControlCompareValidator1()
            __parser.AddParsedSubObject(__ctrl15)
            Dim __ctrl16 As HtmlInputButton = Me.__BuildControlBtnOpcionesAutorizadas()
            __parser.AddParsedSubObject(__ctrl16)
            Dim __ctrl17 As Button = Me.__BuildControlBtnAceptar()
            __parser.AddParsedSubObject(__ctrl17)
            Dim __ctrl18 As HtmlSelect = Me.__BuildControlOpcionesDisp()
            __parser.AddParsedSubObject(__ctrl18)
            Dim __ctrl19 As HtmlSelect = Me.__BuildControlOpcionesAut()
            __parser.AddParsedSubObject(__ctrl19)
            ' The delegate replaces the form's default child rendering. A child is only written
            ' where __Renderforma asks for it by index.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Renderforma))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Writes the form's body. It echoes three posted values as hidden inputs, may write a
        ''' script block, then interleaves literal table markup with RenderControl calls. Inserting
        ''' or reordering a child in __BuildControlforma shifts every index used here.
        ''' </summary>
        Private Sub __Renderforma(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & StrDup(3, vbTab))
            __w.Write("<input type=""hidden"" name=""CSobreNombre"" value=""")
            ' Each echoed value is attribute-encoded, so a quote in the posted text cannot end the
            ' value attribute. A missing request key writes an empty value.
            __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(Request("CSobreNombre")))
            __w.Write(""" /> " & vbCrLf & "<input type=""hidden"" name=""CClave"" value=""")
            __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(Request("CClave")))
            __w.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""NumEs"" value=""")
            __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(Request("NumEs")))
            __w.Write(""" />" & vbCrLf)
            ' The comparison is late-bound, and an empty session entry compares as 0. A missing
            ' Usuario_COVES value therefore takes this branch too, as does a value of 0 or less.
            If Session("Usuario_COVES") <= 0 Then
                ' This writes a slice of the page's string resource, given by offset and length.
                ' The session's Action value and the literal "&Bandera=1" follow it directly.
                Me.WriteUTF8ResourceString(__w, 18190, 729, True)
                __w.Write(Session("Action"))
                __w.Write("&Bandera=1""" & vbTab & vbCrLf & StrDup(2, vbTab) & "document.forma.submit();" & StrDup(2, vbTab) & vbCrLf & vbTab & "}" & vbCrLf & vbTab & "else" & vbCrLf & vbTab & "{" & vbCrLf & StrDup(2, vbTab) & "location='/covesR/comunes/salir.aspx';" & vbCrLf & vbTab & "}*/" & vbCrLf & vbTab & "</script>" & vbCrLf)
            End If
            __w.Write(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" id=""T1"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">")
            ' Index 0 is the Titulo label, written into the top cell of table T1.
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td></td>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf & StrDup(7, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & StrDup(8, vbTab) & "<td>Datos Generales</td>" & vbCrLf & StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(9, vbTab))
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "<tr>" & vbCrLf & StrDup(8, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(9, vbTab) & "<table class=""TablaAncha"" align=""center"">" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Nombre</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            ' Indexes 2 to 4 are the name box with its required and pattern validators, in that
            ' order.
            parameterContainer.Controls(2).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(3).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(4).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>Clave</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>" & vbCrLf & StrDup(12, vbTab))
            ' Indexes 5 to 7 are the password box and its two validators.
            parameterContainer.Controls(5).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(6).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(7).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<td>Usuario</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            ' Indexes 8 to 10 are the nickname box and its validators, shown beside the "Usuario"
            ' caption.
            parameterContainer.Controls(8).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(9).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(10).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>" & vbCrLf & StrDup(12, vbTab) & "Confirmar Clave</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>" & vbCrLf & StrDup(12, vbTab))
            ' Indexes 11 to 14 are the confirmation box, its two validators and the compare
            ' validator.
            parameterContainer.Controls(11).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(12).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(13).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(14).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td colspan=""4""><hr>" & vbCrLf & StrDup(11, vbTab) & "</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td align=""middle"" colSpan=""2"">" & vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(15).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<td></td>" & vbCrLf & StrDup(11, vbTab) & "<td>" & vbCrLf & StrDup(12, vbTab))
            ' Index 16 is the Aceptar button. The resource slices around indexes 17 and 18 supply
            ' the markup placed between and after the two option lists.
            parameterContainer.Controls(16).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 18919, 2409, True)
            parameterContainer.Controls(17).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 21328, 305, True)
            parameterContainer.Controls(18).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 21633, 365, True)
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Sub __BuildControlTree(ByVal __ctrl As usuarios_alta_usuario_aspx)
            ' Culture is set before any control is created, so children built below see the
            ' request's culture from the start.
            Me.InitializeCulture()
            Dim __ctrl1 As HtmlForm = Me.__BuildControlforma()
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(__ctrl1)
            ' The page itself renders through __Render__control1. The form added above is its only
            ' child, index 0.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        ''' <summary>
        ''' Writes the full HTML document. Menu entries depend on options granted to the session
        ''' user, so the SQL query must finish before the menu script is written.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & "<html>" & vbCrLf & vbTab & "<head>" & vbCrLf & StrDup(2, vbTab) & "<LINK href=""/covesR/css/Estilo1.css"" rel=""stylesheet""></LINK>" & vbCrLf & StrDup(2, vbTab))
            __w.Write("<title>.:Control Volumetrico:.</title>")
            Me.WriteUTF8ResourceString(__w, 21998, 337, True)

            Dim con_m As System.Data.SqlClient.SqlConnection
            Dim cmdOpcond As System.Data.SqlClient.SqlCommand
            Dim rsOpc As System.Data.SqlClient.SqlDataReader
            cmdOpcond = New SqlClient.SqlCommand()

            ' Stays 0 if the session value is not numeric or the query returns no rows. In either
            ' case the Autoservicio test below depends only on AutServicio_Menu, which is then
            ' also False.
            Dim PumpNumberEnabler As Integer

            Dim AutServicio_Menu, ExistenciasMenu, ListadoDispMenu, RecepcionesMenu, VerParteMenu, activacion_sql, RecepcionManual, Capturar_Recepciones, Cambio_Precios, Usuarios_COVES, Registro_Bitacora As Boolean
            Dim Turnos_Menu, Config_Dispensario, Estado_Dispensario, CambiosdePrecio, Conf_Puertos, Conf_Tanques, Estado_Isla As Boolean
            Dim Reportes_Perzonalizados, Estado_Island, MenuReportes, Islas_Menu, ExistenciasTanques, ReportesVentas As Boolean
            Dim Recepcion_Nueva, Activacion_Menu, Dispensarios_Menu, Catalogos_Menu, Manuales_Menu, Cierres_Menu As Boolean
            Dim Importacion_Menu, Exportacion_Menu, Parametros_Menu, Cargas_Menu, Config_Carga, Liquidos_Menu As Boolean
            Dim Bitacora_Menu, Tanques_Config, Dispensarios_Config As Boolean

            Dim SqlText, Conexion As String
            ' The connection string is read from Application state under the key "Conexion".
            Conexion = Application("Conexion")

            SqlText = ""
            Islas_Menu = False
            Turnos_Menu = False
            ExistenciasTanques = False
            Dim ReportesMenu As Boolean = False
            ListadoDispMenu = False
            Conf_Tanques = False
            Estado_Isla = False
            Estado_Island = False
            Catalogos_Menu = False
            Manuales_Menu = False
            Cierres_Menu = False
            Importacion_Menu = False
            Exportacion_Menu = False
            Parametros_Menu = False
            Cargas_Menu = False
            ReportesVentas = False
            VerParteMenu = False
            Dim Ventas_Menu As Boolean = False
            Usuarios_COVES = False
            CambiosdePrecio = False
            Dim Precios_Proceso As Boolean = False
            Conf_Puertos = False
            Cambio_Precios = False
            Recepcion_Nueva = False
            Activacion_Menu = False
            Config_Dispensario = False
            Config_Carga = False
            Registro_Bitacora = False
            activacion_sql = False
            Dispensarios_Menu = False
            Liquidos_Menu = False
            AutServicio_Menu = False
            MenuReportes = False
            Reportes_Perzonalizados = False
            Bitacora_Menu = False
            Tanques_Config = False
            Dispensarios_Config = False
            ExistenciasMenu = False
            RecepcionesMenu = False
            Estado_Dispensario = False
            Capturar_Recepciones = False
            RecepcionManual = False

            ' Without a numeric user number no query runs, every flag stays False, and only the
            ' unconditional menu entries and resource slices are written.
            If IsNumeric(Session("Usuario_COVES")) Then
                con_m = New SqlClient.SqlConnection(Conexion)
                Try
                con_m.Open()
                cmdOpcond.Connection = con_m

                ' Each row is one option code granted to the user. The WHERE on TOpcionesCovesAut
                ' keeps only users that have option rows. The subquery repeats on every row the
                ' count of TPosCarga rows whose PumpNumberEnabler is above 0.
                SqlText = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) From TUsuariosCoves left outer join TOpcionesCovesAut on TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves Where TOpcionesCovesAut.NumUsuarioCoves = @NumUsuarioCoves"
                cmdOpcond.CommandText = SqlText
                ' The user number travels as a parameter converted to Decimal, so a value such as
                ' "7" is sent as 7 rather than being concatenated into the SQL text.
                cmdOpcond.Parameters.AddWithValue("@NumUsuarioCoves", CDec(Session("Usuario_COVES")))
                rsOpc = cmdOpcond.ExecuteReader()
                While rsOpc.Read()
                    ' Every row carries the same count, so overwriting it on each row leaves the
                    ' same value as reading it once.
                    PumpNumberEnabler = CInt(rsOpc("PumpNumberEnabler"))
                    ' Codes not listed leave every flag unchanged, and duplicates just set the
                    ' same flag again. For example, rows "43" and "91" turn on Usuarios_COVES and
                    ' Registro_Bitacora only.
                    Select Case rsOpc("opcion")
                        Case "11"
                            Islas_Menu = True
                        Case "12"
                            Turnos_Menu = True
                        Case "13"
                            ExistenciasTanques = True
                        Case "14"
                            ListadoDispMenu = True
                        Case "41"
                            ReportesVentas = True
                        Case "42"
                            VerParteMenu = True
                        Case "43"
                            Usuarios_COVES = True
                        Case "51"
                            Config_Dispensario = True
                        Case "53"
                            Conf_Puertos = True
                        Case "55"
                            Cambio_Precios = True
                        Case "57"
                            MenuReportes = True
                        Case "63"
                            Reportes_Perzonalizados = True
                        Case "67"
                            AutServicio_Menu = True
                        Case "69"
                            CambiosdePrecio = True
                        Case "71"
                            Recepcion_Nueva = True
                        Case "73"
                            Activacion_Menu = True
                        Case "91"
                            Registro_Bitacora = True
                        Case "101"
                            Dispensarios_Menu = True
                        Case "103"
                            ExistenciasMenu = True
                        Case "105"
                            RecepcionesMenu = True
                        Case "107"
                            Estado_Dispensario = True
                        Case "109"
                            RecepcionManual = True
                        Case "110"
                            Capturar_Recepciones = True
                        Case "120"
                            activacion_sql = True
                    End Select
                End While
                Finally
                If rsOpc IsNot Nothing Then rsOpc.Close()
                con_m.Close()
                End Try
            End If

            ' Each resource slice holds fixed page text. The conditional writes in between add
            ' menu items one at a time, so the order of these writes defines the menu structure.
            Me.WriteUTF8ResourceString(__w, 22335, 2180, True)
            ' Both conditions are needed. With option 67 and a count of 0 the Autoservicio entry
            ' is written, while with option 67 and a count of 2 it is left out.
            If PumpNumberEnabler = 0 And AutServicio_Menu Then
                __w.Write(vbCrLf & "aI(""showmenu=Autoservicio;text=Autoservicio;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 24515, 274, False)
            If ExistenciasMenu Then
                __w.Write(vbCrLf & "aI(""text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;"");" & vbCrLf & "aI(""text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;"");" & vbCrLf)
            End If
            If RecepcionesMenu Then
                __w.Write(vbCrLf & "aI(""text=Recepciones;url=/covesR/tanques/recepciones/recepcion.aspx;"");" & vbCrLf)
            End If
            ' These entries close the current menu definition and are always present. A separator,
            ' a session-close item and an exit item are followed by the opening of the "Reportes"
            ' menu.
            __w.Write(vbCrLf & "aI(""text=---------;url=;"");" & vbCrLf & "aI(""text=Cerrar Session;url=/covesR/coves.aspx?abandon=1;"");" & vbCrLf & "aI(""text=Salir;url=/covesR/comunes/salir.asp;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Reportes"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If MenuReportes Then
                __w.Write(vbCrLf & "aI(""text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;"");" & vbCrLf)
            End If
            If Reportes_Perzonalizados Then
                __w.Write(vbCrLf & "aI(""text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 24789, 361, True)
            If Capturar_Recepciones Then
                __w.Write(vbCrLf & "aI(""text=Capturar Recepciones;url=/covesR/tanques/adminrecepciones/admin_recep.aspx;"");" & vbCrLf)
            End If
            If Cambio_Precios Then
                __w.Write(vbCrLf & "aI(""text=Cambio de Precios;url=/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx;"");" & vbCrLf)
            End If
            If Usuarios_COVES Then
                __w.Write(vbCrLf & "aI(""text=Usuarios;url=/covesR/usuarios/listar_usuarios.aspx;"");" & vbCrLf)
            End If
            If Registro_Bitacora Then
                __w.Write(vbCrLf & "aI(""text=Registro Bitacora;url=/covesR/gasolinera/registrobitacora/reg_bitacora.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 25150, 268, True)
            If RecepcionManual Then
                __w.Write(vbCrLf & "aI(""text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;"");" & vbCrLf)
            End If
            ' Option 63 adds a second entry here in addition to the one in the Reportes menu.
            If Reportes_Perzonalizados Then
                __w.Write(vbCrLf & "aI(""text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;"");" & vbCrLf)
            End If
            ' Option 91 gates this whole block, so option 120 alone shows no SQL activation entry.
            If Registro_Bitacora Then
                Me.WriteUTF8ResourceString(__w, 25418, 530, True)
                If activacion_sql Then
                    __w.Write(vbCrLf & "aI(""text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;"");" & vbCrLf)
                End If
                __w.Write(vbCrLf & "aI(""showmenu=estacion;text=Estacion de Servicio;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 25948, 1242, True)
            If Estado_Dispensario Then
                __w.Write(vbCrLf & "aI(""text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;"");" & vbCrLf & vbTab)
            End If
            Me.WriteUTF8ResourceString(__w, 27190, 285, True)
            Me.WriteUTF8ResourceString(__w, 27475, 354, True)
            __w.Write("<br>" & vbCrLf & "<br>" & vbCrLf & "<br>" & vbCrLf & "<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 60px""><img src=""/covesR/design/coves.gif"" width=""130""></div>")
            ' The form is rendered last, after the logo div and just before the closing body tag.
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(usuarios_alta_usuario_aspx.__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(usuarios_alta_usuario_aspx.__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns a fixed constant, so every instance reports the same type hash to the page
            ' framework.
            Return -2069345251
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
            ' Starts the request on the ASP compatibility path that AspCompatMode in the
            ' constructor enables.
            Return Me.AspCompatBeginProcessRequest(context, cb, data)
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
            ' Completes the asynchronous ASP compatibility request started in BeginProcessRequest.
            Me.AspCompatEndProcessRequest(ar)
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' The synchronous entry point simply defers to the base page's processing.
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
