Option Explicit On

Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class gasolinera_estacionservicio_aspx
        Inherits coves.estacionservicio
        Implements System.Web.IHttpAsyncHandler

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/gasolinera/estacionservicio.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                Dim dependencies(5) As String
                dependencies(0) = "~/gasolinera/estacionservicio.aspx"
                dependencies(1) = "~/gasolinera/estacionservicio.aspx.vb"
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

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlTitulo() As Label
            Dim ctrl As New Label()
            Titulo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Titulo"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(" Configuracion de Estacion de Servicio"))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCNumEs() As TextBox
            Dim ctrl As New TextBox()
            CNumEs = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumEs"
            ctrl.Visible = False
            ctrl.Columns = 1
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCNumUsuario() As TextBox
            Dim ctrl As New TextBox()
            CNumUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumUsuario"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLUsuario() As Label
            Dim ctrl As New Label()
            LUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LUsuario"
            ctrl.CssClass = "Labels"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLRazonSocial() As Label
            Dim ctrl As New Label()
            LRazonSocial = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LRazonSocial"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLSiglas() As Label
            Dim ctrl As New Label()
            LSiglas = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LSiglas"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLDireccion() As Label
            Dim ctrl As New Label()
            LDireccion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LDireccion"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLCiudad() As Label
            Dim ctrl As New Label()
            LCiudad = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LCiudad"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLColonia() As Label
            Dim ctrl As New Label()
            LColonia = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LColonia"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLEstado() As Label
            Dim ctrl As New Label()
            LEstado = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LEstado"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLCodigoPostal() As Label
            Dim ctrl As New Label()
            LCodigoPostal = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LCodigoPostal"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLRFC() As Label
            Dim ctrl As New Label()
            LRFC = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LRFC"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLTelefono() As Label
            Dim ctrl As New Label()
            LTelefono = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LTelefono"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLFax() As Label
            Dim ctrl As New Label()
            LFax = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LFax"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLIVA() As Label
            Dim ctrl As New Label()
            LIVA = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LIVA"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLClavePemex() As Label
            Dim ctrl As New Label()
            LClavePemex = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LClavePemex"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLHoraActPresupuestos() As Label
            Dim ctrl As New Label()
            LHoraActPresupuestos = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LHoraActPresupuestos"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLTimeOutImpresion() As Label
            Dim ctrl As New Label()
            LTimeOutImpresion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LTimeOutImpresion"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLPeriodoDeReintentos() As Label
            Dim ctrl As New Label()
            LPeriodoDeReintentos = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LPeriodoDeReintentos"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlBtnModificar() As Button
            Dim ctrl As New Button()
            BtnModificar = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnModificar"
            ctrl.Text = "Modificar"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlPanelConsulta() As Panel
            Dim ctrl As New Panel()
            PanelConsulta = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "PanelConsulta"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(10, vbTab) & "<TABLE class=""TablaAncha"" id=""Table3"" align=""center"">" & vbCrLf & StrDup(11, vbTab) & "<TR>" & vbCrLf & StrDup(12, vbTab) & "<TD>Razon Social</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD>" & vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlLRazonSocial())
            parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD>Nombre Corto</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD>" & vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlLSiglas())
            parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(11, vbTab) & "</TR>" & vbCrLf & StrDup(11, vbTab) & "<TR>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">Direccion</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">" & vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlLDireccion())
            parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">Ciudad</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">" & vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlLCiudad())
            parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(11, vbTab) & "</TR>" & vbCrLf & StrDup(11, vbTab) & "<TR>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">Colonia</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">" & vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlLColonia())
            parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">Estado</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">" & vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlLEstado())
            parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(11, vbTab) & "</TR>" & vbCrLf & StrDup(11, vbTab) & "<TR>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">Codigo Postal</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">" & vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlLCodigoPostal())
            parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">RFC</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">" & vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlLRFC())
            parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(11, vbTab) & "</TR>" & vbCrLf & StrDup(11, vbTab) & "<TR>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">Telefono</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">" & vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlLTelefono())
            parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">Fax</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">" & vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlLFax())
            parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(11, vbTab) & "</TR>" & vbCrLf & StrDup(11, vbTab) & "<TR>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">IVA</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">" & vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlLIVA())
            parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">Clave Cliente PEMEX</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">" & vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlLClavePemex())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 360, True))
            parser.AddParsedSubObject(Me.__BuildControlLHoraActPresupuestos())
            parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(14, vbTab) & "</TR>" & vbCrLf & StrDup(14, vbTab) & "<TR>" & vbCrLf & StrDup(15, vbTab) & "<TD height=""26"">Tiempo maximo para una impresión&nbsp;" & vbCrLf & StrDup(15, vbTab) & "</TD>" & vbCrLf & StrDup(15, vbTab) & "<TD height=""26"">" & vbCrLf & StrDup(16, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlLTimeOutImpresion())
            parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(14, vbTab) & "</TR>" & vbCrLf & StrDup(14, vbTab) & "<TR>" & vbCrLf & StrDup(15, vbTab) & "<TD height=""26"">Periodo de reintentos de impresión" & vbCrLf & StrDup(15, vbTab) & "</TD>" & vbCrLf & StrDup(15, vbTab) & "<TD height=""26"">" & vbCrLf & StrDup(16, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlLPeriodoDeReintentos())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(360, 301, True))
            parser.AddParsedSubObject(Me.__BuildControlBtnModificar())
            parser.AddParsedSubObject(New LiteralControl("&nbsp;" & vbCrLf & StrDup(13, vbTab) & "<INPUT id=""Button1"" onclick=""location='/covesR/coves.aspx'"" type=""button"" value=""Salir"" name=""BtnSalir""></TD>" & vbCrLf & StrDup(11, vbTab) & "</TR>" & vbCrLf & StrDup(10, vbTab) & "</TABLE>" & vbCrLf & StrDup(9, vbTab)))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCRazonSocial() As TextBox
            Dim ctrl As New TextBox()
            CRazonSocial = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CRazonSocial"
            ctrl.Columns = 40
            ctrl.MaxLength = 60
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlVRazonSocial() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            VRazonSocial = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VRazonSocial"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CRazonSocial"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlRERazonSocial() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            RERazonSocial = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RERazonSocial"
            ctrl.ErrorMessage = "Error"
            ctrl.ControlToValidate = "CRazonSocial"
            ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9\d\s]*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCSiglas() As TextBox
            Dim ctrl As New TextBox()
            CSiglas = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CSiglas"
            ctrl.MaxLength = 15
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlVSiglas() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            VSiglas = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VSiglas"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CSiglas"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlRESiglas() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            RESiglas = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RESiglas"
            ctrl.ErrorMessage = "Error"
            ctrl.ControlToValidate = "CSiglas"
            ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9\d\s]*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCDireccion() As TextBox
            Dim ctrl As New TextBox()
            CDireccion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CDireccion"
            ctrl.Columns = 40
            ctrl.MaxLength = 50
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlVDireccion() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            VDireccion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VDireccion"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CDireccion"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlREDireccion() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            REDireccion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "REDireccion"
            ctrl.ErrorMessage = "Error"
            ctrl.ControlToValidate = "CDireccion"
            ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9\d\s]*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCCiudad() As TextBox
            Dim ctrl As New TextBox()
            CCiudad = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CCiudad"
            ctrl.MaxLength = 20
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlVCiudad() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            VCiudad = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VCiudad"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CCiudad"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlRECiudad() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            RECiudad = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RECiudad"
            ctrl.ErrorMessage = "Error"
            ctrl.ControlToValidate = "CCiudad"
            ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9\d\s]*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCColonia() As TextBox
            Dim ctrl As New TextBox()
            CColonia = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CColonia"
            ctrl.Columns = 40
            ctrl.MaxLength = 40
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlVColonia() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            VColonia = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VColonia"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CColonia"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlREColonia() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            REColonia = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "REColonia"
            ctrl.ErrorMessage = "Error"
            ctrl.ControlToValidate = "CColonia"
            ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9\d\s]*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCEstado() As DropDownList
            Dim ctrl As New DropDownList()
            CEstado = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CEstado"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlVEstado() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            VEstado = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VEstado"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CEstado"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCCodigoPostal() As TextBox
            Dim ctrl As New TextBox()
            CCodigoPostal = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CCodigoPostal"
            ctrl.Columns = 30
            ctrl.MaxLength = 35
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlVCodigoPostal() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            VCodigoPostal = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VCodigoPostal"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CCodigoPostal"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlRECodigoPostal() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            RECodigoPostal = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RECodigoPostal"
            ctrl.ErrorMessage = "5 Numeros"
            ctrl.ControlToValidate = "CCodigoPostal"
            ctrl.ValidationExpression = "\d{5}"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCRFC() As TextBox
            Dim ctrl As New TextBox()
            CRFC = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CRFC"
            ctrl.MaxLength = 18
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlVRFC() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            VRFC = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VRFC"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CRFC"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlRERFC() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            RERFC = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RERFC"
            ctrl.ErrorMessage = "Error"
            ctrl.ControlToValidate = "CRFC"
            ctrl.ValidationExpression = "\w*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCTelefono() As TextBox
            Dim ctrl As New TextBox()
            CTelefono = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CTelefono"
            ctrl.Columns = 30
            ctrl.MaxLength = 15
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlVTelefono() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            VTelefono = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VTelefono"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CTelefono"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlRETelefono() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            RETelefono = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RETelefono"
            ctrl.ErrorMessage = "Error"
            ctrl.ControlToValidate = "CTelefono"
            ctrl.ValidationExpression = "[-\d]*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCFax() As TextBox
            Dim ctrl As New TextBox()
            CFax = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CFax"
            ctrl.MaxLength = 15
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlVFax() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            VFax = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VFax"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CFax"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlREFax() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            REFax = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "REFax"
            ctrl.ErrorMessage = "Error"
            ctrl.ControlToValidate = "CFax"
            ctrl.ValidationExpression = "[-\d]*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCIVA() As TextBox
            Dim ctrl As New TextBox()
            CIVA = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CIVA"
            ctrl.Columns = 30
            ctrl.MaxLength = 35
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlVIVA() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            VIVA = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VIVA"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CIVA"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlREIVA() As RangeValidator
            Dim ctrl As New RangeValidator()
            REIVA = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "REIVA"
            ctrl.ErrorMessage = "0-100%"
            ctrl.ControlToValidate = "CIVA"
            ctrl.MinimumValue = "0"
            ctrl.MaximumValue = "100"
            ctrl.Type = ValidationDataType.Integer
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCClavePemex() As TextBox
            Dim ctrl As New TextBox()
            CClavePemex = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CClavePemex"
            ctrl.MaxLength = 10
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlRequiredfieldvalidator1() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            Requiredfieldvalidator1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Requiredfieldvalidator1"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CClavePemex"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlRegularexpressionvalidator1() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            Regularexpressionvalidator1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Regularexpressionvalidator1"
            ctrl.ErrorMessage = "Error"
            ctrl.ControlToValidate = "CClavePemex"
            ctrl.ValidationExpression = "\d*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCHoraActPresupuestos() As TextBox
            Dim ctrl As New TextBox()
            CHoraActPresupuestos = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CHoraActPresupuestos"
            ctrl.Columns = 1
            ctrl.MaxLength = 4
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlVHoraDeEjecucion() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            VHoraDeEjecucion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VHoraDeEjecucion"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CHoraActPresupuestos"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlREHoraDeEjecucion() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            REHoraDeEjecucion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "REHoraDeEjecucion"
            ctrl.ErrorMessage = "hhmm"
            ctrl.ControlToValidate = "CHoraActPresupuestos"
            ctrl.ValidationExpression = "(0[0-9]|1[0-9]|2[0-3])(0[0-9]|1[0-9]|2[0-9]|3[0-9]|4[0-9]|5[0-9])"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCTimeOutImpresion() As TextBox
            Dim ctrl As New TextBox()
            CTimeOutImpresion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CTimeOutImpresion"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            ctrl.Columns = 1
            ctrl.MaxLength = 4
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlTextbox1() As TextBox
            Dim ctrl As New TextBox()
            Textbox1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Textbox1"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            ctrl.Columns = 5
            ctrl.MaxLength = 4
            ctrl.ReadOnly = True
            ctrl.Text = "Segundos"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlVTimeOutImpresion() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            VTimeOutImpresion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VTimeOutImpresion"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CTimeOutImpresion"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlRETimeOutImpresion() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            RETimeOutImpresion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RETimeOutImpresion"
            ctrl.ErrorMessage = "Solo Digitos"
            ctrl.ControlToValidate = "CTimeOutImpresion"
            ctrl.ValidationExpression = "\d*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCPeriodoDeReintentos() As TextBox
            Dim ctrl As New TextBox()
            CPeriodoDeReintentos = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CPeriodoDeReintentos"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            ctrl.Columns = 1
            ctrl.MaxLength = 4
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlTextbox2() As TextBox
            Dim ctrl As New TextBox()
            Textbox2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Textbox2"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            ctrl.Columns = 5
            ctrl.MaxLength = 4
            ctrl.ReadOnly = True
            ctrl.Text = "Minutos"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlVPeriodoDeReintentos() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            VPeriodoDeReintentos = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VPeriodoDeReintentos"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CPeriodoDeReintentos"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlREPeriodoDeReintentos() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            REPeriodoDeReintentos = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "REPeriodoDeReintentos"
            ctrl.ErrorMessage = "Solo Digitos"
            ctrl.ControlToValidate = "CPeriodoDeReintentos"
            ctrl.ValidationExpression = "\d*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlBtnGuardar() As Button
            Dim ctrl As New Button()
            BtnGuardar = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnGuardar"
            ctrl.Text = "Guardar"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlPanelModifica() As Panel
            Dim ctrl As New Panel()
            PanelModifica = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "PanelModifica"
            ctrl.Visible = False
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(10, vbTab) & "<TABLE class=""TablaAncha"" id=""T1"" align=""center"">" & vbCrLf & StrDup(11, vbTab) & "<TR>" & vbCrLf & StrDup(12, vbTab) & "<TD>Razon Social</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD>" & vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlCRazonSocial())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlVRazonSocial())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlRERazonSocial())
            parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD>Nombre Corto</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD>" & vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlCSiglas())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlVSiglas())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlRESiglas())
            parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(11, vbTab) & "</TR>" & vbCrLf & StrDup(11, vbTab) & "<TR>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">Direccion</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">" & vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlCDireccion())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlVDireccion())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlREDireccion())
            parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">Ciudad</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">" & vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlCCiudad())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlVCiudad())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlRECiudad())
            parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(11, vbTab) & "</TR>" & vbCrLf & StrDup(11, vbTab) & "<TR>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">Colonia</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">" & vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlCColonia())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlVColonia())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlREColonia())
            parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">Estado</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">" & vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlCEstado())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlVEstado())
            parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(11, vbTab) & "</TR>" & vbCrLf & StrDup(11, vbTab) & "<TR>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">Codigo Postal</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">" & vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlCCodigoPostal())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlVCodigoPostal())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlRECodigoPostal())
            parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">RFC</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">" & vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlCRFC())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlVRFC())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlRERFC())
            parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(11, vbTab) & "</TR>" & vbCrLf & StrDup(11, vbTab) & "<TR>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">Telefono</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">" & vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlCTelefono())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlVTelefono())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlRETelefono())
            parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">Fax</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">" & vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlCFax())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlVFax())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlREFax())
            parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(11, vbTab) & "</TR>" & vbCrLf & StrDup(11, vbTab) & "<TR>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">IVA</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">" & vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlCIVA())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlVIVA())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlREIVA())
            parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">Clave Cliente PEMEX</TD>" & vbCrLf & StrDup(12, vbTab) & "<TD height=""26"">" & vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlCClavePemex())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlRequiredfieldvalidator1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlRegularexpressionvalidator1())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(661, 360, True))
            parser.AddParsedSubObject(Me.__BuildControlCHoraActPresupuestos())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlVHoraDeEjecucion())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlREHoraDeEjecucion())
            parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(14, vbTab) & "</TR>" & vbCrLf & StrDup(14, vbTab) & "<TR>" & vbCrLf & StrDup(15, vbTab) & "<TD height=""26"">Tiempo maximo para una impresion</TD>" & vbCrLf & StrDup(15, vbTab) & "<TD height=""26"">" & vbCrLf & StrDup(16, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlCTimeOutImpresion())
            parser.AddParsedSubObject(New LiteralControl("&nbsp;" & vbCrLf & StrDup(16, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlTextbox1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlVTimeOutImpresion())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlRETimeOutImpresion())
            parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(14, vbTab) & "</TR>" & vbCrLf & StrDup(14, vbTab) & "<TR>" & vbCrLf & StrDup(15, vbTab) & "<TD height=""26"">Periodo de reintentos de impresion&nbsp;" & vbCrLf & StrDup(15, vbTab) & "</TD>" & vbCrLf & StrDup(15, vbTab) & "<TD height=""26"">" & vbCrLf & StrDup(16, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlCPeriodoDeReintentos())
            parser.AddParsedSubObject(New LiteralControl("&nbsp;" & vbCrLf & StrDup(16, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlTextbox2())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlVPeriodoDeReintentos())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
            parser.AddParsedSubObject(Me.__BuildControlREPeriodoDeReintentos())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1021, 301, True))
            parser.AddParsedSubObject(Me.__BuildControlBtnGuardar())
            parser.AddParsedSubObject(New LiteralControl("&nbsp; <INPUT id=""BtnAtras"" onclick=""location='/covesR/coves.aspx'"" type=""button"" value=""Salir"" name=""BtnSalir""></TD>" & vbCrLf & StrDup(11, vbTab) & "</TR>" & vbCrLf & StrDup(10, vbTab) & "</TABLE>" & vbCrLf & StrDup(9, vbTab)))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlforma() As HtmlForm
            Dim ctrl As New HtmlForm()
            forma = ctrl
            ctrl.Name = "forma"
            ctrl.ID = "forma"
            ctrl.Action = "estacionservicio.aspx"
            ctrl.Method = "post"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(Me.__BuildControlTitulo())
            parser.AddParsedSubObject(Me.__BuildControlCNumEs())
            parser.AddParsedSubObject(Me.__BuildControlCNumUsuario())
            parser.AddParsedSubObject(Me.__BuildControlLUsuario())
            parser.AddParsedSubObject(Me.__BuildControlPanelConsulta())
            parser.AddParsedSubObject(Me.__BuildControlPanelModifica())
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Renderforma))
            Return ctrl
        End Function

        Private Sub __Renderforma(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & StrDup(3, vbTab))
            __w.Write("<input type=""hidden"" name=""CSobreNombre"" value=""")
            __w.Write(Server.HtmlEncode(Request("CSobreNombre")))
            __w.Write(""" /> " & vbCrLf & "<input type=""hidden"" name=""CClave"" value=""")
            __w.Write(Server.HtmlEncode(Request("CClave")))
            __w.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""NumEs"" value=""")
            __w.Write(Server.HtmlEncode(Request("NumEs")))
            __w.Write(""" />" & vbCrLf)
            If Session("Usuario_COVES") <= 0 Then
                Me.WriteUTF8ResourceString(__w, 1322, 729, True)
                __w.Write(Session("Action"))
                __w.Write("&Bandera=1""" & vbTab & vbCrLf & StrDup(2, vbTab) & "document.forma.submit();" & StrDup(2, vbTab) & vbCrLf & vbTab & "}" & vbCrLf & vbTab & "else" & vbCrLf & vbTab & "{" & vbCrLf & StrDup(2, vbTab) & "location='/covesR/comunes/salir.aspx';" & vbCrLf & vbTab & "}*/" & vbCrLf & vbTab & "</script>" & vbCrLf)
            End If
            __w.Write(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"" id=""Table1"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">")
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab))
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(6, vbTab))
            parameterContainer.Controls(2).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"" id=""Table2"">" & vbCrLf & StrDup(7, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & StrDup(8, vbTab) & "<td>Datos Generales</td>" & vbCrLf & StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(9, vbTab))
            parameterContainer.Controls(3).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "<tr>" & vbCrLf & StrDup(8, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(9, vbTab))
            parameterContainer.Controls(4).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(9, vbTab))
            parameterContainer.Controls(5).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(8, vbTab) & "</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(6, vbTab) & "</table>" & vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(3, vbTab) & "</table>" & vbCrLf & StrDup(2, vbTab))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_estacionservicio_aspx)
            Me.InitializeCulture()
            Dim form As HtmlForm = Me.__BuildControlforma()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(form)
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & "<html>" & vbCrLf & vbTab & "<head>" & vbCrLf & StrDup(2, vbTab) & "<LINK href=""/covesR/css/Estilo1.css"" rel=""stylesheet""></LINK>" & vbCrLf & StrDup(2, vbTab))
            __w.Write("<title>.:Control Volumetrico:.</title>")
            __w.Write(vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & vbCrLf & StrDup(2, vbTab))
            Me.WriteUTF8ResourceString(__w, 2051, 337, True)
            Dim cmd As New SqlCommand()
            Dim cn As SqlConnection
            Dim PumpNumberEnabler As Integer
            Dim dr As SqlDataReader = Nothing
            Dim sql As String
            Dim cadenaConexion As String = Application("Conexion")
            Dim usuarios, cambioPrecios, registroBitacora, activacion, autoservicio, reportesGenerales, reportesPersonalizados, existencias, recepciones, estadoDispensarios, capturarRecepciones, recepcionManual As Boolean
            sql = ""
            usuarios = False
            cambioPrecios = False
            registroBitacora = False
            activacion = False
            autoservicio = False
            reportesGenerales = False
            reportesPersonalizados = False
            existencias = False
            recepciones = False
            estadoDispensarios = False
            capturarRecepciones = False
            recepcionManual = False
            If IsNumeric(Session("Usuario_COVES")) Then
                cn = New SqlConnection(cadenaConexion)
                Try
                cn.Open()
                cmd.Connection = cn
                sql = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) From TUsuariosCoves left outer join TOpcionesCovesAut on TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves Where TOpcionesCovesAut.NumUsuarioCoves = @NumUsuarioCoves"
                cmd.CommandText = sql
                cmd.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES"))
                dr = cmd.ExecuteReader()
                While dr.Read()
                    PumpNumberEnabler = CInt(dr("PumpNumberEnabler"))
                    Select Case dr("opcion")
                        Case "43"
                            usuarios = True
                        Case "55"
                            cambioPrecios = True
                        Case "57"
                            reportesGenerales = True
                        Case "63"
                            reportesPersonalizados = True
                        Case "67"
                            autoservicio = True
                        Case "91"
                            registroBitacora = True
                        Case "103"
                            existencias = True
                        Case "105"
                            recepciones = True
                        Case "107"
                            estadoDispensarios = True
                        Case "109"
                            recepcionManual = True
                        Case "110"
                            capturarRecepciones = True
                        Case "120"
                            activacion = True
                    End Select
                End While
                Finally
                    If dr IsNot Nothing Then dr.Close()
                    cn.Close()
                End Try
            End If
            Me.WriteUTF8ResourceString(__w, 2388, 2180, True)
            If PumpNumberEnabler = 0 And autoservicio Then
                __w.Write(vbCrLf & "aI(""showmenu=Autoservicio;text=Autoservicio;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 4568, 274, False)
            If existencias Then
                __w.Write(vbCrLf & "aI(""text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;"");" & vbCrLf & "aI(""text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;"");" & vbCrLf)
            End If
            If recepciones Then
                __w.Write(vbCrLf & "aI(""text=Recepciones;url=/covesR/tanques/recepciones/recepcion.aspx;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "aI(""text=---------;url=;"");" & vbCrLf & "aI(""text=Cerrar Session;url=/covesR/coves.aspx?abandon=1;"");" & vbCrLf & "aI(""text=Salir;url=/covesR/comunes/salir.asp;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Reportes"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If reportesGenerales Then
                __w.Write(vbCrLf & "aI(""text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;"");" & vbCrLf)
            End If
            If reportesPersonalizados Then
                __w.Write(vbCrLf & "aI(""text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 4842, 361, True)
            If capturarRecepciones Then
                __w.Write(vbCrLf & "aI(""text=Capturar Recepciones;url=/covesR/tanques/adminrecepciones/admin_recep.aspx;"");" & vbCrLf)
            End If
            If cambioPrecios Then
                __w.Write(vbCrLf & "aI(""text=Cambio de Precios;url=/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx;"");" & vbCrLf)
            End If
            If usuarios Then
                __w.Write(vbCrLf & "aI(""text=Usuarios;url=/covesR/usuarios/listar_usuarios.aspx;"");" & vbCrLf)
            End If
            If registroBitacora Then
                __w.Write(vbCrLf & "aI(""text=Registro Bitacora;url=/covesR/gasolinera/registrobitacora/reg_bitacora.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 5203, 268, True)
            If recepcionManual Then
                __w.Write(vbCrLf & "aI(""text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;"");" & vbCrLf)
            End If
            If reportesPersonalizados Then
                __w.Write(vbCrLf & "aI(""text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;"");" & vbCrLf)
            End If
            If registroBitacora Then
                Me.WriteUTF8ResourceString(__w, 5471, 530, True)
                If activacion Then
                    __w.Write(vbCrLf & "aI(""text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;"");" & vbCrLf)
                End If
                __w.Write(vbCrLf & "aI(""showmenu=estacion;text=Estacion de Servicio;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 6001, 1242, True)
            If estadoDispensarios Then
                __w.Write(vbCrLf & "aI(""text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;"");" & vbCrLf & vbTab)
            End If
            Me.WriteUTF8ResourceString(__w, 7243, 285, True)
            __w.Write("<br>" & vbCrLf & "<br>" & vbCrLf & "<br>" & vbCrLf & "<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 60px""><img src=""/covesR/design/coves.gif"" width=""130""></div>")
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1304979331
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
            Return Me.AspCompatBeginProcessRequest(context, cb, data)
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
            Me.AspCompatEndProcessRequest(ar)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
