Imports coves
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class tanques_adminrecepciones_recepcion_nueva_aspx
        Inherits coves.recepcion_nueva
        Implements System.Web.IHttpAsyncHandler

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/tanques/adminrecepciones/recepcion_nueva.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                Dim dependencies(5) As String
                dependencies(0) = "~/tanques/adminrecepciones/recepcion_nueva.aspx"
                dependencies(1) = "~/tanques/adminrecepciones/recepcion_nueva.aspx.vb"
                dependencies(2) = "~/comunes/title.asp"
                dependencies(3) = "~/comunes/menu_arriba.aspx"
                dependencies(4) = "~/comunes/arriba.asp"
                dependencies(5) = "~/comunes/session_coves.asp"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            Server.ScriptTimeout = 30000000
            AspCompatMode = True
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlMensaje() As BunnyBear.msgBox
            Dim control As New BunnyBear.msgBox()
            Mensaje = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "Mensaje"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlTitulo() As Label
            Dim control As New Label()
            Titulo = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "Titulo"
            CType(control, IParserAccessor).AddParsedSubObject(New LiteralControl(" Detalle de  Recepcion Manual"))
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCNumRecepcion() As TextBox
            Dim control As New TextBox()
            CNumRecepcion = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "CNumRecepcion"
            control.Columns = 1
            control.Visible = False
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLUsuario() As Label
            Dim control As New Label()
            LUsuario = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LUsuario"
            control.CssClass = "Labels"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLRazonSocial() As Label
            Dim control As New Label()
            LRazonSocial = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LRazonSocial"
            control.Font.Bold = True
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLSiglas() As Label
            Dim control As New Label()
            LSiglas = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LSiglas"
            control.Font.Bold = True
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLRFC() As Label
            Dim control As New Label()
            LRFC = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LRFC"
            control.Font.Bold = True
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLClavePemex() As Label
            Dim control As New Label()
            LClavePemex = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LClavePemex"
            control.Font.Bold = True
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCNumTanque() As DropDownList
            Dim control As New DropDownList()
            CNumTanque = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "CNumTanque"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCFechaRecepcion() As TextBox
            Dim control As New TextBox()
            CFechaRecepcion = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "CFechaRecepcion"
            control.Columns = 8
            control.MaxLength = 10
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCHoraRecepcion() As TextBox
            Dim control As New TextBox()
            CHoraRecepcion = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "CHoraRecepcion"
            control.Columns = 1
            control.MaxLength = 4
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlVFechaRecepcion() As RequiredFieldValidator
            Dim control As New RequiredFieldValidator()
            VFechaRecepcion = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "VFechaRecepcion"
            control.ErrorMessage = "*"
            control.ControlToValidate = "CFechaRecepcion"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlREFechaRecepcion() As CompareValidator
            Dim control As New CompareValidator()
            REFechaRecepcion = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "REFechaRecepcion"
            control.ErrorMessage = "dd-mm-aaaa"
            control.ControlToValidate = "CFechaRecepcion"
            control.Type = ValidationDataType.Date
            control.ValueToCompare = "01-01-2003"
            control.Operator = ValidationCompareOperator.GreaterThan
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlVHoraRecepcion() As RequiredFieldValidator
            Dim control As New RequiredFieldValidator()
            VHoraRecepcion = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "VHoraRecepcion"
            control.ErrorMessage = "*"
            control.ControlToValidate = "CHoraRecepcion"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlREHoraRecepcion() As RegularExpressionValidator
            Dim control As New RegularExpressionValidator()
            REHoraRecepcion = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "REHoraRecepcion"
            control.ErrorMessage = "hhmm"
            control.ControlToValidate = "CHoraRecepcion"
            control.ValidationExpression = "(0[0-9]|1[0-9]|2[0-3])(0[0-9]|1[0-9]|2[0-9]|3[0-9]|4[0-9]|5[0-9])"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCVolumenInicial() As TextBox
            Dim control As New TextBox()
            CVolumenInicial = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "CVolumenInicial"
            CType(control, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            control.Text = "0"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlVVolumenInicial() As RequiredFieldValidator
            Dim control As New RequiredFieldValidator()
            VVolumenInicial = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "VVolumenInicial"
            control.ErrorMessage = "*"
            control.ControlToValidate = "CVolumenInicial"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlREVolumenInicial() As RangeValidator
            Dim control As New RangeValidator()
            REVolumenInicial = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "REVolumenInicial"
            control.ErrorMessage = "Error"
            control.ControlToValidate = "CVolumenInicial"
            control.Type = ValidationDataType.Double
            control.MaximumValue = "9999999"
            control.MinimumValue = "0"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCVolumenRecepcion() As TextBox
            Dim control As New TextBox()
            CVolumenRecepcion = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "CVolumenRecepcion"
            CType(control, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlVVolumenRecepcion() As RequiredFieldValidator
            Dim control As New RequiredFieldValidator()
            VVolumenRecepcion = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "VVolumenRecepcion"
            control.ErrorMessage = "*"
            control.ControlToValidate = "CVolumenRecepcion"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlREVolumenRecepcion() As RangeValidator
            Dim control As New RangeValidator()
            REVolumenRecepcion = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "REVolumenRecepcion"
            control.ErrorMessage = "Error"
            control.ControlToValidate = "CVolumenRecepcion"
            control.Type = ValidationDataType.Double
            control.MaximumValue = "9999999"
            control.MinimumValue = "1"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCTemperaturaFinal() As TextBox
            Dim control As New TextBox()
            CTemperaturaFinal = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "CTemperaturaFinal"
            CType(control, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            control.Columns = 1
            control.MaxLength = 2
            control.Text = "26"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlTextBox1() As TextBox
            Dim control As New TextBox()
            TextBox1 = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "TextBox1"
            control.Columns = 1
            control.MaxLength = 2
            control.ReadOnly = True
            control.Text = "°C"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlBtnGuardar() As Button
            Dim control As New Button()
            BtnGuardar = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "BtnGuardar"
            control.Text = "Guardar"
            control.Width = New Unit(80.0R, UnitType.Pixel)
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlBtnSalir() As Button
            Dim control As New Button()
            BtnSalir = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "BtnSalir"
            control.Text = "Salir"
            control.Width = New Unit(80.0R, UnitType.Pixel)
            control.CausesValidation = False
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlforma() As HtmlForm
            Dim form As New HtmlForm()
            forma = form
            form.ID = "forma"
            form.Name = "forma"
            form.Method = "post"
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(__BuildControlMensaje())
            parser.AddParsedSubObject(__BuildControlTitulo())
            parser.AddParsedSubObject(__BuildControlCNumRecepcion())
            parser.AddParsedSubObject(__BuildControlLUsuario())
            parser.AddParsedSubObject(__BuildControlLRazonSocial())
            parser.AddParsedSubObject(__BuildControlLSiglas())
            parser.AddParsedSubObject(__BuildControlLRFC())
            parser.AddParsedSubObject(__BuildControlLClavePemex())
            parser.AddParsedSubObject(__BuildControlCNumTanque())
            parser.AddParsedSubObject(__BuildControlCFechaRecepcion())
            parser.AddParsedSubObject(__BuildControlCHoraRecepcion())
            parser.AddParsedSubObject(__BuildControlVFechaRecepcion())
            parser.AddParsedSubObject(__BuildControlREFechaRecepcion())
            parser.AddParsedSubObject(__BuildControlVHoraRecepcion())
            parser.AddParsedSubObject(__BuildControlREHoraRecepcion())
            parser.AddParsedSubObject(__BuildControlCVolumenInicial())
            parser.AddParsedSubObject(__BuildControlVVolumenInicial())
            parser.AddParsedSubObject(__BuildControlREVolumenInicial())
            parser.AddParsedSubObject(__BuildControlCVolumenRecepcion())
            parser.AddParsedSubObject(__BuildControlVVolumenRecepcion())
            parser.AddParsedSubObject(__BuildControlREVolumenRecepcion())
            parser.AddParsedSubObject(__BuildControlCTemperaturaFinal())
            parser.AddParsedSubObject(__BuildControlTextBox1())
            parser.AddParsedSubObject(__BuildControlBtnGuardar())
            parser.AddParsedSubObject(__BuildControlBtnSalir())
            form.SetRenderMethodDelegate(AddressOf __Renderforma)
            Return form
        End Function

        Private Sub __Renderforma(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & StrDup(3, vbTab))
            __w.Write("<input type=""hidden"" name=""CSobreNombre"" value=""")
            __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(Request("CSobreNombre")))
            __w.Write(""" /> " & vbCrLf & "<input type=""hidden"" name=""CClave"" value=""")
            __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(Request("CClave")))
            __w.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""NumEs"" value=""")
            __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(Request("NumEs")))
            __w.Write(""" />" & vbCrLf)
            If Session("Usuario_COVES") <= 0 Then
                Me.WriteUTF8ResourceString(__w, 7037, 729, True)
                __w.Write(Session("Action"))
                __w.Write("&Bandera=1""" & vbTab & vbCrLf & StrDup(2, vbTab) & "document.forma.submit();" & StrDup(2, vbTab) & vbCrLf & vbTab & "}" & vbCrLf & vbTab & "else" & vbCrLf & vbTab & "{" & vbCrLf & StrDup(2, vbTab) & "location='/covesR/comunes/salir.aspx';" & vbCrLf & vbTab & "}*/" & vbCrLf & vbTab & "</script>" & vbCrLf)
            End If
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">")
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>")
            parameterContainer.Controls(2).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf & StrDup(7, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & StrDup(8, vbTab) & "<td>Datos Estacion de Servicio</td>" & vbCrLf & StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(9, vbTab))
            parameterContainer.Controls(3).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "<tr>" & vbCrLf & StrDup(8, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(9, vbTab) & "<table class=""TablaAncha"" id=""T1"" align=""center"">" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Razon Social</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            parameterContainer.Controls(4).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>Siglas</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>")
            parameterContainer.Controls(5).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<td>RFC</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            parameterContainer.Controls(6).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>Cliente Pemex</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>")
            parameterContainer.Controls(7).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 7766, 456, True)
            parameterContainer.Controls(8).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>Fecha Recepcion</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>")
            parameterContainer.Controls(9).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(10).RenderControl(__w)
            parameterContainer.Controls(11).RenderControl(__w)
            parameterContainer.Controls(12).RenderControl(__w)
            parameterContainer.Controls(13).RenderControl(__w)
            parameterContainer.Controls(14).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<TD>Volumen Inicial</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>")
            parameterContainer.Controls(15).RenderControl(__w)
            parameterContainer.Controls(16).RenderControl(__w)
            parameterContainer.Controls(17).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>Volumen Recepcion</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>")
            parameterContainer.Controls(18).RenderControl(__w)
            parameterContainer.Controls(19).RenderControl(__w)
            parameterContainer.Controls(20).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<TD>Temperatura</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>")
            parameterContainer.Controls(21).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(22).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD></TD>" & vbCrLf & StrDup(11, vbTab) & "<TD></TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<TD colSpan=""4"">" & vbCrLf & StrDup(12, vbTab) & "<HR>" & vbCrLf & StrDup(11, vbTab) & "</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<TD colSpan=""2""></TD>" & vbCrLf & StrDup(11, vbTab) & "<TD colSpan=""2"">")
            parameterContainer.Controls(23).RenderControl(__w)
            __w.Write("&nbsp;" & vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(24).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf & StrDup(9, vbTab) & "</TABLE>" & vbCrLf & StrDup(8, vbTab) & "</TD>" & vbCrLf & StrDup(7, vbTab) & "</TR>" & vbCrLf & StrDup(6, vbTab) & "</TABLE>" & vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(3, vbTab) & "</table>" & vbCrLf & StrDup(2, vbTab))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As tanques_adminrecepciones_recepcion_nueva_aspx)
            InitializeCulture()
            Dim form As HtmlForm = __BuildControlforma()
            CType(__ctrl, IParserAccessor).AddParsedSubObject(form)
            __ctrl.SetRenderMethodDelegate(AddressOf __Render__control1)
        End Sub

        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & "<html>" & vbCrLf & vbTab & "<head>" & vbCrLf & StrDup(2, vbTab) & "<LINK href=""/covesR/css/Estilo1.css"" rel=""stylesheet""></LINK>" & vbCrLf & StrDup(2, vbTab))
            __w.Write("<title>.:Control Volumetrico:.</title>")
            Me.WriteUTF8ResourceString(__w, 8222, 337, True)
            Dim command As SqlCommand
            Dim connection As SqlConnection = Nothing
            command = New SqlCommand()
            Dim PumpNumberEnabler As Integer = 0
            Dim reader As SqlDataReader = Nothing
            Dim sql As String
            Dim cadenaConexion As String = CStr(Application("Conexion"))
            sql = ""
            Dim opcion11 As Boolean = False
            Dim opcion12 As Boolean = False
            Dim opcion13 As Boolean = False
            Dim opcion14 As Boolean = False
            Dim opcion41 As Boolean = False
            Dim opcion42 As Boolean = False
            Dim permisoUsuarios As Boolean = False
            Dim opcion51 As Boolean = False
            Dim opcion53 As Boolean = False
            Dim permisoCambioPrecios As Boolean = False
            Dim permisoReportesGenerales As Boolean = False
            Dim permisoReportesPersonalizados As Boolean = False
            Dim permisoAutoservicio As Boolean = False
            Dim opcion69 As Boolean = False
            Dim opcion71 As Boolean = False
            Dim opcion73 As Boolean = False
            Dim permisoBitacora As Boolean = False
            Dim opcion101 As Boolean = False
            Dim permisoExistencias As Boolean = False
            Dim permisoRecepciones As Boolean = False
            Dim permisoEstadoDispensarios As Boolean = False
            Dim permisoRecepcionManual As Boolean = False
            Dim permisoCapturarRecepciones As Boolean = False
            Dim permisoActivacion As Boolean = False
            If IsNumeric(Session("Usuario_COVES")) Then
                connection = New SqlConnection(cadenaConexion)
                Try
                connection.Open()
                command.Connection = connection
                sql = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) From TUsuariosCoves left outer join TOpcionesCovesAut on TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves Where TOpcionesCovesAut.NumUsuarioCoves = @NumUsuarioCoves"
                command.CommandText = sql
                command.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES"))
                reader = command.ExecuteReader()
                While reader.Read()
                    PumpNumberEnabler = CInt(reader("PumpNumberEnabler"))
                    Select Case reader("opcion")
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
                            permisoUsuarios = True
                        Case "51"
                            opcion51 = True
                        Case "53"
                            opcion53 = True
                        Case "55"
                            permisoCambioPrecios = True
                        Case "57"
                            permisoReportesGenerales = True
                        Case "63"
                            permisoReportesPersonalizados = True
                        Case "67"
                            permisoAutoservicio = True
                        Case "69"
                            opcion69 = True
                        Case "71"
                            opcion71 = True
                        Case "73"
                            opcion73 = True
                        Case "91"
                            permisoBitacora = True
                        Case "101"
                            opcion101 = True
                        Case "103"
                            permisoExistencias = True
                        Case "105"
                            permisoRecepciones = True
                        Case "107"
                            permisoEstadoDispensarios = True
                        Case "109"
                            permisoRecepcionManual = True
                        Case "110"
                            permisoCapturarRecepciones = True
                        Case "120"
                            permisoActivacion = True
                    End Select
                End While
                Finally
                    If reader IsNot Nothing Then reader.Close()
                    connection.Close()
                End Try
            End If
            Me.WriteUTF8ResourceString(__w, 8559, 2180, True)
            If PumpNumberEnabler = 0 And permisoAutoservicio Then
                __w.Write(vbCrLf & "aI(""showmenu=Autoservicio;text=Autoservicio;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 10739, 274, False)
            If permisoExistencias Then
                __w.Write(vbCrLf & "aI(""text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;"");" & vbCrLf & "aI(""text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;"");" & vbCrLf)
            End If
            If permisoRecepciones Then
                __w.Write(vbCrLf & "aI(""text=Recepciones;url=/covesR/tanques/recepciones/recepcion.aspx;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "aI(""text=---------;url=;"");" & vbCrLf & "aI(""text=Cerrar Session;url=/covesR/coves.aspx?abandon=1;"");" & vbCrLf & "aI(""text=Salir;url=/covesR/comunes/salir.asp;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Reportes"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If permisoReportesGenerales Then
                __w.Write(vbCrLf & "aI(""text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;"");" & vbCrLf)
            End If
            If permisoReportesPersonalizados Then
                __w.Write(vbCrLf & "aI(""text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 11013, 361, True)
            If permisoCapturarRecepciones Then
                __w.Write(vbCrLf & "aI(""text=Capturar Recepciones;url=/covesR/tanques/adminrecepciones/admin_recep.aspx;"");" & vbCrLf)
            End If
            If permisoCambioPrecios Then
                __w.Write(vbCrLf & "aI(""text=Cambio de Precios;url=/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx;"");" & vbCrLf)
            End If
            If permisoUsuarios Then
                __w.Write(vbCrLf & "aI(""text=Usuarios;url=/covesR/usuarios/listar_usuarios.aspx;"");" & vbCrLf)
            End If
            If permisoBitacora Then
                __w.Write(vbCrLf & "aI(""text=Registro Bitacora;url=/covesR/gasolinera/registrobitacora/reg_bitacora.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 11374, 268, True)
            If permisoRecepcionManual Then
                __w.Write(vbCrLf & "aI(""text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;"");" & vbCrLf)
            End If
            If permisoReportesPersonalizados Then
                __w.Write(vbCrLf & "aI(""text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;"");" & vbCrLf)
            End If
            If permisoBitacora Then
                Me.WriteUTF8ResourceString(__w, 11642, 530, True)
                If permisoActivacion Then
                    __w.Write(vbCrLf & "aI(""text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;"");" & vbCrLf)
                End If
                __w.Write(vbCrLf & "aI(""showmenu=estacion;text=Estacion de Servicio;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 12172, 1242, True)
            If permisoEstadoDispensarios Then
                __w.Write(vbCrLf & "aI(""text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;"");" & vbCrLf & vbTab)
            End If
            Me.WriteUTF8ResourceString(__w, 13414, 285, True)
            __w.Write(vbCrLf & StrDup(2, vbTab) & "<SCRIPT language=""JavaScript"" src=""/covesR/js/MenuArriba/mmenu.js""></SCRIPT>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & vbCrLf & StrDup(2, vbTab))
            __w.Write("<br>" & vbCrLf & "<br>" & vbCrLf & "<br>" & vbCrLf & "<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 60px""><img src=""/covesR/design/coves.gif"" width=""130""></div>")
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1972442342
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
            Return AspCompatBeginProcessRequest(context, cb, data)
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
            AspCompatEndProcessRequest(ar)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
