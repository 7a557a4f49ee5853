Option Explicit On

Imports coves
Imports System.Data.SqlClient
Imports System.Runtime.CompilerServices
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
    <CompilerGlobalScope()>
    Public Class gasolinera_configdispensarios_poscarga_aspx
        Inherits coves.poscarga
        Implements IHttpAsyncHandler

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/gasolinera/configdispensarios/poscarga.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                Dim dependencies As String() = New String(5) {}
                dependencies(0) = "~/gasolinera/configdispensarios/poscarga.aspx"
                dependencies(1) = "~/gasolinera/configdispensarios/poscarga.aspx.vb"
                dependencies(2) = "~/comunes/title.asp"
                dependencies(3) = "~/comunes/menu_arriba.aspx"
                dependencies(4) = "~/comunes/arriba.asp"
                dependencies(5) = "~/comunes/session_coves.asp"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            Me.Server.ScriptTimeout = 30000000
            Me.AspCompatMode = True
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControlTitulo() As Label
            Dim ctrl As Label = New Label()
            Me.Titulo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Titulo"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(" Modificar Posicion de Carga"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumUsuario() As TextBox
            Dim ctrl As TextBox = New TextBox()
            Me.CNumUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumUsuario"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumEs() As TextBox
            Dim ctrl As TextBox = New TextBox()
            Me.CNumEs = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumEs"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumDispensario() As TextBox
            Dim ctrl As TextBox = New TextBox()
            Me.CNumDispensario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumDispensario"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumPosCargaAnt() As TextBox
            Dim ctrl As TextBox = New TextBox()
            Me.CNumPosCargaAnt = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumPosCargaAnt"
            ctrl.Visible = False
            ctrl.Columns = 1
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlLUsuario() As Label
            Dim ctrl As Label = New Label()
            Me.LUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LUsuario"
            ctrl.CssClass = "Labels"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Undefined"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumPosCarga() As TextBox
            Dim ctrl As TextBox = New TextBox()
            Me.CNumPosCarga = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumPosCarga"
            ctrl.Columns = 20
            ctrl.MaxLength = 20
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlVNumPosCarga() As RequiredFieldValidator
            Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
            Me.VNumPosCarga = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VNumPosCarga"
            ctrl.ControlToValidate = "CNumPosCarga"
            ctrl.ErrorMessage = "*"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRENumPosCarga() As RangeValidator
            Dim ctrl As RangeValidator = New RangeValidator()
            Me.RENumPosCarga = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RENumPosCarga"
            ctrl.ControlToValidate = "CNumPosCarga"
            ctrl.ErrorMessage = "Error"
            ctrl.MaximumValue = "100"
            ctrl.MinimumValue = "1"
            ctrl.Type = ValidationDataType.[Integer]
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumLadoDisp() As TextBox
            Dim ctrl As TextBox = New TextBox()
            Me.CNumLadoDisp = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumLadoDisp"
            ctrl.MaxLength = 20
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlVNumLadoDisp() As RequiredFieldValidator
            Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
            Me.VNumLadoDisp = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VNumLadoDisp"
            ctrl.ControlToValidate = "CNumLadoDisp"
            ctrl.ErrorMessage = "*"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRENumLadoDisp() As RangeValidator
            Dim ctrl As RangeValidator = New RangeValidator()
            Me.RENumLadoDisp = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RENumLadoDisp"
            ctrl.ControlToValidate = "CNumLadoDisp"
            ctrl.ErrorMessage = "Error"
            ctrl.MaximumValue = "2"
            ctrl.MinimumValue = "1"
            ctrl.Type = ValidationDataType.[Integer]
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCDescripcion() As TextBox
            Dim ctrl As TextBox = New TextBox()
            Me.CDescripcion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CDescripcion"
            ctrl.Columns = 20
            ctrl.MaxLength = 20
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlVDescripcion() As RequiredFieldValidator
            Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
            Me.VDescripcion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VDescripcion"
            ctrl.ControlToValidate = "CDescripcion"
            ctrl.ErrorMessage = "*"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlREDescripcion() As RegularExpressionValidator
            Dim ctrl As RegularExpressionValidator = New RegularExpressionValidator()
            Me.REDescripcion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "REDescripcion"
            ctrl.ControlToValidate = "CDescripcion"
            ctrl.ErrorMessage = "Error"
            ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCModoOperacion() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.CModoOperacion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CModoOperacion"
            ctrl.DataValueField = "ModoOperPC"
            ctrl.DataTextField = "Descripcion"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCProducto1() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.CProducto1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CProducto1"
            ctrl.DataValueField = "Producto"
            ctrl.DataTextField = "Descripcion"
            ctrl.AutoPostBack = True
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlLManguera1() As Label
            Dim ctrl As Label = New Label()
            Me.LManguera1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LManguera1"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("No. Manguera 1"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumManguera1() As TextBox
            Dim ctrl As TextBox = New TextBox()
            Me.CNumManguera1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumManguera1"
            ctrl.MaxLength = 20
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlVNumManguera1() As RequiredFieldValidator
            Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
            Me.VNumManguera1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VNumManguera1"
            ctrl.ControlToValidate = "CNumManguera1"
            ctrl.ErrorMessage = "*"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRENumManguera1() As RangeValidator
            Dim ctrl As RangeValidator = New RangeValidator()
            Me.RENumManguera1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RENumManguera1"
            ctrl.ControlToValidate = "CNumManguera1"
            ctrl.ErrorMessage = "Error"
            ctrl.MaximumValue = "999"
            ctrl.MinimumValue = "1"
            ctrl.Type = ValidationDataType.[Integer]
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCProducto2() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.CProducto2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CProducto2"
            ctrl.DataValueField = "Producto"
            ctrl.DataTextField = "Descripcion"
            ctrl.AutoPostBack = True
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlLManguera2() As Label
            Dim ctrl As Label = New Label()
            Me.LManguera2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LManguera2"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("No. Manguera 2"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumManguera2() As TextBox
            Dim ctrl As TextBox = New TextBox()
            Me.CNumManguera2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumManguera2"
            ctrl.MaxLength = 20
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlVNumManguera2() As RequiredFieldValidator
            Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
            Me.VNumManguera2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VNumManguera2"
            ctrl.ControlToValidate = "CNumManguera2"
            ctrl.ErrorMessage = "*"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRENumManguera2() As RangeValidator
            Dim ctrl As RangeValidator = New RangeValidator()
            Me.RENumManguera2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RENumManguera2"
            ctrl.ControlToValidate = "CNumManguera2"
            ctrl.ErrorMessage = "Error"
            ctrl.MaximumValue = "999"
            ctrl.MinimumValue = "1"
            ctrl.Type = ValidationDataType.[Integer]
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCProducto3() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.CProducto3 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CProducto3"
            ctrl.DataValueField = "Producto"
            ctrl.DataTextField = "Descripcion"
            ctrl.AutoPostBack = True
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlLManguera3() As Label
            Dim ctrl As Label = New Label()
            Me.LManguera3 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LManguera3"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("No. Manguera 3"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumManguera3() As TextBox
            Dim ctrl As TextBox = New TextBox()
            Me.CNumManguera3 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumManguera3"
            ctrl.MaxLength = 20
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlVNumManguera3() As RequiredFieldValidator
            Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
            Me.VNumManguera3 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VNumManguera3"
            ctrl.ControlToValidate = "CNumManguera3"
            ctrl.ErrorMessage = "*"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRENumManguera3() As RangeValidator
            Dim ctrl As RangeValidator = New RangeValidator()
            Me.RENumManguera3 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RENumManguera3"
            ctrl.ControlToValidate = "CNumManguera3"
            ctrl.ErrorMessage = "Error"
            ctrl.MaximumValue = "999"
            ctrl.MinimumValue = "1"
            ctrl.Type = ValidationDataType.[Integer]
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumImpresora() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.CNumImpresora = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumImpresora"
            ctrl.DataValueField = "NumImpresora"
            ctrl.DataTextField = "Descripcion"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlVNumImpresora() As RequiredFieldValidator
            Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
            Me.VNumImpresora = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VNumImpresora"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CNumImpresora"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCOpciones() As TextBox
            Dim ctrl As TextBox = New TextBox()
            Me.COpciones = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "COpciones"
            ctrl.Columns = 10
            ctrl.MaxLength = 20
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRangevalidator1() As RangeValidator
            Dim ctrl As RangeValidator = New RangeValidator()
            Me.Rangevalidator1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Rangevalidator1"
            ctrl.ErrorMessage = "Error"
            ctrl.ControlToValidate = "COpciones"
            ctrl.Type = ValidationDataType.[Integer]
            ctrl.MinimumValue = "0"
            ctrl.MaximumValue = "9999999"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCPumpNumberEnabler() As TextBox
            Dim ctrl As TextBox = New TextBox()
            Me.CPumpNumberEnabler = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CPumpNumberEnabler"
            ctrl.Columns = 1
            ctrl.MaxLength = 20
            ctrl.Text = "0"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlVPumpNumberEnabler() As RequiredFieldValidator
            Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
            Me.VPumpNumberEnabler = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VPumpNumberEnabler"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CPumpNumberEnabler"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlREPumpNumberEnabler() As RangeValidator
            Dim ctrl As RangeValidator = New RangeValidator()
            Me.REPumpNumberEnabler = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "REPumpNumberEnabler"
            ctrl.ErrorMessage = "Error"
            ctrl.ControlToValidate = "CPumpNumberEnabler"
            ctrl.Type = ValidationDataType.[Integer]
            ctrl.MinimumValue = "0"
            ctrl.MaximumValue = "99"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlBtnAceptar() As Button
            Dim ctrl As Button = New Button()
            Me.BtnAceptar = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnAceptar"
            ctrl.Width = New Unit(70.0, UnitType.Pixel)
            ctrl.Text = "Aceptar"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlBtnCancelar() As Button
            Dim ctrl As Button = New Button()
            Me.BtnCancelar = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnCancelar"
            ctrl.Width = New Unit(70.0, UnitType.Pixel)
            ctrl.Text = "Cancelar"
            ctrl.CausesValidation = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlforma() As HtmlForm
            Dim ctrl As HtmlForm = New HtmlForm()
            Me.forma = ctrl
            ctrl.ID = "forma"
            ctrl.Name = "forma"
            CType(ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            ctrl.Method = "post"
            Dim ctlTitulo As Label = Me.__BuildControlTitulo()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(ctlTitulo)
            Dim ctlCNumUsuario As TextBox = Me.__BuildControlCNumUsuario()
            parser.AddParsedSubObject(ctlCNumUsuario)
            Dim ctlCNumEs As TextBox = Me.__BuildControlCNumEs()
            parser.AddParsedSubObject(ctlCNumEs)
            Dim ctlCNumDispensario As TextBox = Me.__BuildControlCNumDispensario()
            parser.AddParsedSubObject(ctlCNumDispensario)
            Dim ctlCNumPosCargaAnt As TextBox = Me.__BuildControlCNumPosCargaAnt()
            parser.AddParsedSubObject(ctlCNumPosCargaAnt)
            Dim ctlLUsuario As Label = Me.__BuildControlLUsuario()
            parser.AddParsedSubObject(ctlLUsuario)
            Dim ctlCNumPosCarga As TextBox = Me.__BuildControlCNumPosCarga()
            parser.AddParsedSubObject(ctlCNumPosCarga)
            Dim ctlVNumPosCarga As RequiredFieldValidator = Me.__BuildControlVNumPosCarga()
            parser.AddParsedSubObject(ctlVNumPosCarga)
            Dim ctlRENumPosCarga As RangeValidator = Me.__BuildControlRENumPosCarga()
            parser.AddParsedSubObject(ctlRENumPosCarga)
            Dim ctlCNumLadoDisp As TextBox = Me.__BuildControlCNumLadoDisp()
            parser.AddParsedSubObject(ctlCNumLadoDisp)
            Dim ctlVNumLadoDisp As RequiredFieldValidator = Me.__BuildControlVNumLadoDisp()
            parser.AddParsedSubObject(ctlVNumLadoDisp)
            Dim ctlRENumLadoDisp As RangeValidator = Me.__BuildControlRENumLadoDisp()
            parser.AddParsedSubObject(ctlRENumLadoDisp)
            Dim ctlCDescripcion As TextBox = Me.__BuildControlCDescripcion()
            parser.AddParsedSubObject(ctlCDescripcion)
            Dim ctlVDescripcion As RequiredFieldValidator = Me.__BuildControlVDescripcion()
            parser.AddParsedSubObject(ctlVDescripcion)
            Dim ctlREDescripcion As RegularExpressionValidator = Me.__BuildControlREDescripcion()
            parser.AddParsedSubObject(ctlREDescripcion)
            Dim ctlCModoOperacion As DropDownList = Me.__BuildControlCModoOperacion()
            parser.AddParsedSubObject(ctlCModoOperacion)
            Dim ctlCProducto1 As DropDownList = Me.__BuildControlCProducto1()
            parser.AddParsedSubObject(ctlCProducto1)
            Dim ctlLManguera1 As Label = Me.__BuildControlLManguera1()
            parser.AddParsedSubObject(ctlLManguera1)
            Dim ctlCNumManguera1 As TextBox = Me.__BuildControlCNumManguera1()
            parser.AddParsedSubObject(ctlCNumManguera1)
            Dim ctlVNumManguera1 As RequiredFieldValidator = Me.__BuildControlVNumManguera1()
            parser.AddParsedSubObject(ctlVNumManguera1)
            Dim ctlRENumManguera1 As RangeValidator = Me.__BuildControlRENumManguera1()
            parser.AddParsedSubObject(ctlRENumManguera1)
            Dim ctlCProducto2 As DropDownList = Me.__BuildControlCProducto2()
            parser.AddParsedSubObject(ctlCProducto2)
            Dim ctlLManguera2 As Label = Me.__BuildControlLManguera2()
            parser.AddParsedSubObject(ctlLManguera2)
            Dim ctlCNumManguera2 As TextBox = Me.__BuildControlCNumManguera2()
            parser.AddParsedSubObject(ctlCNumManguera2)
            Dim ctlVNumManguera2 As RequiredFieldValidator = Me.__BuildControlVNumManguera2()
            parser.AddParsedSubObject(ctlVNumManguera2)
            Dim ctlRENumManguera2 As RangeValidator = Me.__BuildControlRENumManguera2()
            parser.AddParsedSubObject(ctlRENumManguera2)
            Dim ctlCProducto3 As DropDownList = Me.__BuildControlCProducto3()
            parser.AddParsedSubObject(ctlCProducto3)
            Dim ctlLManguera3 As Label = Me.__BuildControlLManguera3()
            parser.AddParsedSubObject(ctlLManguera3)
            Dim ctlCNumManguera3 As TextBox = Me.__BuildControlCNumManguera3()
            parser.AddParsedSubObject(ctlCNumManguera3)
            Dim ctlVNumManguera3 As RequiredFieldValidator = Me.__BuildControlVNumManguera3()
            parser.AddParsedSubObject(ctlVNumManguera3)
            Dim ctlRENumManguera3 As RangeValidator = Me.__BuildControlRENumManguera3()
            parser.AddParsedSubObject(ctlRENumManguera3)
            Dim ctlCNumImpresora As DropDownList = Me.__BuildControlCNumImpresora()
            parser.AddParsedSubObject(ctlCNumImpresora)
            Dim ctlVNumImpresora As RequiredFieldValidator = Me.__BuildControlVNumImpresora()
            parser.AddParsedSubObject(ctlVNumImpresora)
            Dim ctlCOpciones As TextBox = Me.__BuildControlCOpciones()
            parser.AddParsedSubObject(ctlCOpciones)
            Dim ctlRangevalidator1 As RangeValidator = Me.__BuildControlRangevalidator1()
            parser.AddParsedSubObject(ctlRangevalidator1)
            Dim ctlCPumpNumberEnabler As TextBox = Me.__BuildControlCPumpNumberEnabler()
            parser.AddParsedSubObject(ctlCPumpNumberEnabler)
            Dim ctlVPumpNumberEnabler As RequiredFieldValidator = Me.__BuildControlVPumpNumberEnabler()
            parser.AddParsedSubObject(ctlVPumpNumberEnabler)
            Dim ctlREPumpNumberEnabler As RangeValidator = Me.__BuildControlREPumpNumberEnabler()
            parser.AddParsedSubObject(ctlREPumpNumberEnabler)
            Dim ctlBtnAceptar As Button = Me.__BuildControlBtnAceptar()
            parser.AddParsedSubObject(ctlBtnAceptar)
            Dim ctlBtnCancelar As Button = Me.__BuildControlBtnCancelar()
            parser.AddParsedSubObject(ctlBtnCancelar)
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Renderforma))
            Return ctrl
        End Function

        Private Sub __Renderforma(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & StrDup(3, vbTab))
            __w.Write("<input type=""hidden"" name=""CSobreNombre"" value=""")
            __w.Write(HttpUtility.HtmlAttributeEncode(Request("CSobreNombre")))
            __w.Write(""" /> " & vbCrLf & "<input type=""hidden"" name=""CClave"" value=""")
            __w.Write(HttpUtility.HtmlAttributeEncode(Request("CClave")))
            __w.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""NumEs"" value=""")
            __w.Write(HttpUtility.HtmlAttributeEncode(Request("NumEs")))
            __w.Write(""" />" & vbCrLf)
            If Session("Usuario_COVES") <= 0 Then
                Me.WriteUTF8ResourceString(__w, 19033, 729, True)
                __w.Write(Session("Action"))
                __w.Write("&Bandera=1""" & vbTab & vbCrLf & StrDup(2, vbTab) & "document.forma.submit();" & StrDup(2, vbTab) & vbCrLf & vbTab & "}" & vbCrLf & vbTab & "else" & vbCrLf & vbTab & "{" & vbCrLf & StrDup(2, vbTab) & "location='/covesR/comunes/salir.aspx';" & vbCrLf & vbTab & "}*/" & vbCrLf & vbTab & "</script>" & vbCrLf)
            End If
            __w.Write(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">")
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<hr>" & vbCrLf & StrDup(6, vbTab))
            parameterContainer.Controls(1).RenderControl(__w)
            parameterContainer.Controls(2).RenderControl(__w)
            parameterContainer.Controls(3).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(6, vbTab))
            parameterContainer.Controls(4).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf & StrDup(7, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & StrDup(8, vbTab) & "<td>Datos Generales</td>" & vbCrLf & StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(9, vbTab))
            parameterContainer.Controls(5).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "<tr>" & vbCrLf & StrDup(8, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(9, vbTab) & "<table class=""TablaAncha"" id=""T1"" align=""center"">" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>No. Pos Carga</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            parameterContainer.Controls(6).RenderControl(__w)
            parameterContainer.Controls(7).RenderControl(__w)
            parameterContainer.Controls(8).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>Num Lado Disp</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>")
            parameterContainer.Controls(9).RenderControl(__w)
            parameterContainer.Controls(10).RenderControl(__w)
            parameterContainer.Controls(11).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<td>Descripcion</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            parameterContainer.Controls(12).RenderControl(__w)
            parameterContainer.Controls(13).RenderControl(__w)
            parameterContainer.Controls(14).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>Modo de Operacion al arranque</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>")
            parameterContainer.Controls(15).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<td>Producto 1</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            parameterContainer.Controls(16).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>" & vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(17).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>")
            parameterContainer.Controls(18).RenderControl(__w)
            parameterContainer.Controls(19).RenderControl(__w)
            parameterContainer.Controls(20).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<td>Producto 2</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            parameterContainer.Controls(21).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>" & vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(22).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>")
            parameterContainer.Controls(23).RenderControl(__w)
            parameterContainer.Controls(24).RenderControl(__w)
            parameterContainer.Controls(25).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<td>Producto 3</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            parameterContainer.Controls(26).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>" & vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(27).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>")
            parameterContainer.Controls(28).RenderControl(__w)
            parameterContainer.Controls(29).RenderControl(__w)
            parameterContainer.Controls(30).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<td>Impresora</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            parameterContainer.Controls(31).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(32).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>Opciones <FONT size=""1"">(mvptra)</FONT></TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>" & vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(33).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(34).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<td></td>" & vbCrLf & StrDup(11, vbTab) & "<td></td>" & vbCrLf & StrDup(11, vbTab) & "<TD>Num Bomba Enabler</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>" & vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(35).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(36).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(37).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<TD align=""middle"" colSpan=""4"">&nbsp;</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<td></td>" & vbCrLf & StrDup(11, vbTab) & "<td></td>" & vbCrLf & StrDup(11, vbTab) & "<TD align=""middle"" colSpan=""2"">")
            parameterContainer.Controls(38).RenderControl(__w)
            __w.Write("&nbsp;")
            parameterContainer.Controls(39).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf & StrDup(9, vbTab) & "</table>" & vbCrLf & StrDup(8, vbTab) & "</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(6, vbTab) & "</table>" & vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(3, vbTab) & "</table>" & vbCrLf & StrDup(2, vbTab))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_configdispensarios_poscarga_aspx)
            Me.InitializeCulture()
            Dim formControl As HtmlForm = Me.__BuildControlforma()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(formControl)
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & "<html>" & vbCrLf & vbTab & "<head>" & vbCrLf & StrDup(2, vbTab) & "<LINK href=""/covesR/css/Estilo1.css"" rel=""stylesheet""></LINK>" & vbCrLf & StrDup(2, vbTab))
            __w.Write("<title>.:Control Volumetrico:.</title>")
            Me.WriteUTF8ResourceString(__w, 19762, 337, True)
            'VARIABLES
            Dim Existencia_a_una_fecha, Historico, Edicion, Estacion_Servicio, Bitacora, Recepciones, Autoservicio, N, Tarjeta As Boolean
            Dim BD1 As SqlConnection
            Dim CMD1 As New SqlCommand
            Dim RegistroObservaciones, Tanques, N1, ValSelect, PuestosCarga, Clientes, Mangueras, Surtidores, Opcion, CancelarMovimiento, ConfigDispensario, PumpNumberEnabler, ImportarDatos, Catalogos, Servicio, CambioPrecios, Supervisor, Dispensarios, Usuarios, HistorialTanques, Registro_de_Pedidos, localizarUser, Precios As Boolean
            Dim Integer_Resultado As Integer
            Dim PreciosAutomaticos As Boolean
            Dim DRA1 As SqlDataReader
            Dim Recepcion, UsuariosWEB, Reportes, Pedidos As Boolean
            Dim StrSql1 As String
            Dim StrConexion As String = CStr(Application("Conexion"))
            StrSql1 = ""
            Catalogos = False
            Surtidores = False
            Tarjeta = False
            Dim Activacion, Estado As Boolean
            Dim Existencias As Boolean = False
            Tanques = False
            PumpNumberEnabler = False
            Opcion = False
            Precios = False
            Activacion = False
            N1 = False
            ImportarDatos = False
            CancelarMovimiento = False
            N = False
            Estado = False
            ValSelect = False
            Servicio = False
            ConfigDispensario = False
            Dim Turnos As Boolean = False
            PuestosCarga = False
            HistorialTanques = False
            Dim Ventas As Boolean = False
            Clientes = False
            Bitacora = False
            Registro_de_Pedidos = False
            localizarUser = False
            Mangueras = False
            Edicion = False
            RegistroObservaciones = False
            Existencia_a_una_fecha = False
            Recepcion = False
            Dispensarios = False
            Estacion_Servicio = False
            UsuariosWEB = False
            Reportes = False
            Usuarios = False
            Pedidos = False
            Historico = False
            Supervisor = False
            PreciosAutomaticos = False
            CambioPrecios = False
            Recepciones = False
            Autoservicio = False
            If IsNumeric(Session("Usuario_COVES")) Then
                BD1 = New SqlConnection(StrConexion)
                Try
                BD1.Open()
                CMD1.Connection = BD1
                StrSql1 = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) From TUsuariosCoves left outer join TOpcionesCovesAut on TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves Where TOpcionesCovesAut.NumUsuarioCoves = @NumUsuarioCoves"
                CMD1.CommandText = StrSql1
                CMD1.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES"))
                DRA1 = CMD1.ExecuteReader()
                While DRA1.Read
                    Integer_Resultado = CInt(DRA1("PumpNumberEnabler"))
                    Select Case DRA1("opcion")
                        Case "11"
                            Catalogos = True
                        Case "12"
                            Surtidores = True
                        Case "13"
                            Tarjeta = True
                        Case "14"
                            Tanques = True
                        Case "41"
                            Servicio = True
                        Case "42"
                            ConfigDispensario = True
                        Case "43"
                            PuestosCarga = True
                        Case "51"
                            Mangueras = True
                        Case "53"
                            Clientes = True
                        Case "55"
                            Bitacora = True
                        Case "57"
                            UsuariosWEB = True
                        Case "63"
                            Reportes = True
                        Case "67"
                            Estacion_Servicio = True
                        Case "69"
                            HistorialTanques = True
                        Case "71"
                            Registro_de_Pedidos = True
                        Case "73"
                            localizarUser = True
                        Case "91"
                            RegistroObservaciones = True
                        Case "101"
                            Recepcion = True
                        Case "103"
                            Supervisor = True
                        Case "105"
                            PreciosAutomaticos = True
                        Case "107"
                            CambioPrecios = True
                        Case "109"
                            Autoservicio = True
                        Case "110"
                            Recepciones = True
                        Case "120"
                            Existencia_a_una_fecha = True
                    End Select
                End While
                Finally
                If DRA1 IsNot Nothing Then DRA1.Close()
                BD1.Close()
                End Try
            End If
            Me.WriteUTF8ResourceString(__w, 20099, 2180, True)
            If Integer_Resultado = 0 And Estacion_Servicio Then
                __w.Write(vbCrLf & "aI(""showmenu=Autoservicio;text=Autoservicio;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 22279, 274, False)
            If Supervisor Then
                __w.Write(vbCrLf & "aI(""text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;"");" & vbCrLf & "aI(""text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;"");" & vbCrLf)
            End If
            If PreciosAutomaticos Then
                __w.Write(vbCrLf & "aI(""text=Recepciones;url=/covesR/tanques/recepciones/recepcion.aspx;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "aI(""text=---------;url=;"");" & vbCrLf & "aI(""text=Cerrar Session;url=/covesR/coves.aspx?abandon=1;"");" & vbCrLf & "aI(""text=Salir;url=/covesR/comunes/salir.asp;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Reportes"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If UsuariosWEB Then
                __w.Write(vbCrLf & "aI(""text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;"");" & vbCrLf)
            End If
            If Reportes Then
                __w.Write(vbCrLf & "aI(""text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 22553, 361, True)
            If Recepciones Then
                __w.Write(vbCrLf & "aI(""text=Capturar Recepciones;url=/covesR/tanques/adminrecepciones/admin_recep.aspx;"");" & vbCrLf)
            End If
            If Bitacora Then
                __w.Write(vbCrLf & "aI(""text=Cambio de Precios;url=/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx;"");" & vbCrLf)
            End If
            If PuestosCarga Then
                __w.Write(vbCrLf & "aI(""text=Usuarios;url=/covesR/usuarios/listar_usuarios.aspx;"");" & vbCrLf)
            End If
            If RegistroObservaciones Then
                __w.Write(vbCrLf & "aI(""text=Registro Bitacora;url=/covesR/gasolinera/registrobitacora/reg_bitacora.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 22914, 268, True)
            If Autoservicio Then
                __w.Write(vbCrLf & "aI(""text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;"");" & vbCrLf)
            End If
            If Reportes Then
                __w.Write(vbCrLf & "aI(""text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;"");" & vbCrLf)
            End If
            If RegistroObservaciones Then
                Me.WriteUTF8ResourceString(__w, 23182, 530, True)
                If Existencia_a_una_fecha Then
                    __w.Write(vbCrLf & "aI(""text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;"");" & vbCrLf)
                End If
                __w.Write(vbCrLf & "aI(""showmenu=estacion;text=Estacion de Servicio;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 23712, 1242, True)
            If CambioPrecios Then
                __w.Write(vbCrLf & "aI(""text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;"");" & vbCrLf & vbTab)
            End If
            Me.WriteUTF8ResourceString(__w, 24954, 285, True)
            __w.Write(vbCrLf & StrDup(2, vbTab) & "<SCRIPT language=""JavaScript"" src=""/covesR/js/MenuArriba/mmenu.js""></SCRIPT>" & vbCrLf & StrDup(2, vbTab) & "<script>" & vbCrLf & StrDup(2, vbTab) & "function subm()" & vbCrLf & StrDup(2, vbTab) & "{" & vbCrLf & StrDup(3, vbTab) & vbCrLf & StrDup(2, vbTab) & "}" & vbCrLf & StrDup(2, vbTab) & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & vbCrLf & StrDup(2, vbTab))
            __w.Write("<br>" & vbCrLf & "<br>" & vbCrLf & "<br>" & vbCrLf & "<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 60px""><img src=""/covesR/design/coves.gif"" width=""130""></div>")
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 341879620
        End Function

        <DebuggerNonUserCode()>
        Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As AsyncCallback, ByVal data As Object) As IAsyncResult Implements IHttpAsyncHandler.BeginProcessRequest
            Return Me.AspCompatBeginProcessRequest(context, cb, data)
        End Function

        <DebuggerNonUserCode()>
        Public Overridable Sub EndProcessRequest(ByVal ar As IAsyncResult) Implements IHttpAsyncHandler.EndProcessRequest
            Me.AspCompatEndProcessRequest(ar)
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
