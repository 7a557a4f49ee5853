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
    Public Class gasolinera_cambiarfolio_cambiar_folio_aspx
        Inherits coves.cambiar_folio
        Implements IHttpAsyncHandler

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/gasolinera/cambiarfolio/cambiar_folio.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                Dim dependencies(5) As String
                dependencies(0) = "~/gasolinera/cambiarfolio/cambiar_folio.aspx"
                dependencies(1) = "~/gasolinera/cambiarfolio/cambiar_folio.aspx.vb"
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

        <DebuggerNonUserCode()>
        Private Function __BuildControlMensaje() As BunnyBear.msgBox
            Dim ctl As New BunnyBear.msgBox()
            Mensaje = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "Mensaje"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlTitulo() As Label
            Dim ctl As New Label()
            Titulo = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "Titulo"
            Dim parser As IParserAccessor = ctl
            parser.AddParsedSubObject(New LiteralControl(" Cambiar Numero de Folio en Movimientos"))
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlLUsuario() As Label
            Dim ctl As New Label()
            LUsuario = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "LUsuario"
            ctl.CssClass = "Labels"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlLFolioActual() As Label
            Dim ctl As New Label()
            LFolioActual = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "LFolioActual"
            ctl.Font.Bold = True
            ctl.Font.Size = FontUnit.Large
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlLinkFolioMovimientos() As LinkButton
            Dim ctl As New LinkButton()
            LinkFolioMovimientos = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "LinkFolioMovimientos"
            Dim parser As IParserAccessor = ctl
            parser.AddParsedSubObject(New LiteralControl("Cambiar Folio Recepciones"))
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumMov() As TextBox
            Dim ctl As New TextBox()
            CNumMov = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "CNumMov"
            ctl.MaxLength = 16
            ctl.Font.Size = FontUnit.Large
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRequiredfieldvalidator2() As RequiredFieldValidator
            Dim ctl As New RequiredFieldValidator()
            Requiredfieldvalidator2 = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "Requiredfieldvalidator2"
            ctl.ControlToValidate = "CNumMov"
            ctl.ErrorMessage = "*"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlBtnCambiarFolio() As Button
            Dim ctl As New Button()
            BtnCambiarFolio = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "BtnCambiarFolio"
            ctl.Text = "Cambiar Folio"
            ctl.Width = New Unit(125.0, UnitType.Pixel)
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlBtnSakir() As Button
            Dim ctl As New Button()
            BtnSakir = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "BtnSakir"
            ctl.Text = "Cancelar"
            ctl.Width = New Unit(125.0, UnitType.Pixel)
            ctl.CausesValidation = False
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRangeValidator1() As RangeValidator
            Dim ctl As New RangeValidator()
            RangeValidator1 = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "RangeValidator1"
            ctl.ErrorMessage = "253612"
            ctl.ControlToValidate = "CNumMov"
            ctl.Type = ValidationDataType.Integer
            ctl.MaximumValue = "2147483647"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlforma() As HtmlForm
            Dim form As New HtmlForm()
            forma = form
            form.ID = "forma"
            form.Name = "forma"
            CType(form, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(__BuildControlMensaje())
            parser.AddParsedSubObject(__BuildControlTitulo())
            parser.AddParsedSubObject(__BuildControlLUsuario())
            parser.AddParsedSubObject(__BuildControlLFolioActual())
            parser.AddParsedSubObject(__BuildControlLinkFolioMovimientos())
            parser.AddParsedSubObject(__BuildControlCNumMov())
            parser.AddParsedSubObject(__BuildControlRequiredfieldvalidator2())
            parser.AddParsedSubObject(__BuildControlBtnCambiarFolio())
            parser.AddParsedSubObject(__BuildControlBtnSakir())
            parser.AddParsedSubObject(__BuildControlRangeValidator1())
            form.SetRenderMethodDelegate(New RenderMethod(AddressOf __Renderforma))
            Return form
        End Function

        Private Sub __Renderforma(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & "            ")
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(3, vbTab))
            __w.Write("<input type=""hidden"" name=""CSobreNombre"" value=""")
            __w.Write(HttpUtility.HtmlAttributeEncode(Request("CSobreNombre")))
            __w.Write(""" /> " & vbCrLf & "<input type=""hidden"" name=""CClave"" value=""")
            __w.Write(HttpUtility.HtmlAttributeEncode(Request("CClave")))
            __w.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""NumEs"" value=""")
            __w.Write(HttpUtility.HtmlAttributeEncode(Request("NumEs")))
            __w.Write(""" />" & vbCrLf)
            If Session("Usuario_COVES") <= 0 Then
                Me.WriteUTF8ResourceString(__w, 6792, 729, True)
                __w.Write(Session("Action"))
                __w.Write("&Bandera=1""" & vbTab & vbCrLf & vbTab & vbTab & "document.forma.submit();" & vbTab & vbTab & vbCrLf & vbTab & "}" & vbCrLf & vbTab & "else" & vbCrLf & vbTab & "{" & vbCrLf & vbTab & vbTab & "location='/covesR/comunes/salir.aspx';" & vbCrLf & vbTab & "}*/" & vbCrLf & vbTab & "</script>" & vbCrLf)
            End If
            __w.Write(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">")
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>&nbsp;</td>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<table class=""TablaSecVerde"" cellSpacing=""0"" align=""center"">" & vbCrLf & StrDup(7, vbTab) & "<tr bgColor=""#006600"">" & vbCrLf & StrDup(8, vbTab) & "<td>" & vbCrLf & StrDup(9, vbTab) & "Folio Actual</td>" & vbCrLf & StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(9, vbTab))
            parameterContainer.Controls(2).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "<tr>" & vbCrLf & StrDup(8, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(9, vbTab) & "<table class=""TablaAncha"">" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td align=""middle"" width=""15%"" height=""50""><STRONG>Folio Actual</STRONG></td>" & vbCrLf & StrDup(11, vbTab) & "<td width=""30%"" height=""50"">")
            parameterContainer.Controls(3).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<td width=""15%"" height=""50""></td>" & vbCrLf & StrDup(11, vbTab) & "<td width=""40%"" height=""50"" align=""right"">")
            parameterContainer.Controls(4).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 7521, 586, True)
            parameterContainer.Controls(5).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<td width=""15%"" height=""50"">")
            parameterContainer.Controls(6).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<td width=""40%"" height=""50"">")
            parameterContainer.Controls(7).RenderControl(__w)
            __w.Write("&nbsp;&nbsp;")
            parameterContainer.Controls(8).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td colspan=""4"" align=""middle"">" & vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(9).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(9, vbTab) & "</table>" & vbCrLf & StrDup(8, vbTab) & "</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(6, vbTab) & "</table>" & vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(3, vbTab) & "</table>" & vbCrLf & vbTab & vbTab)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_cambiarfolio_cambiar_folio_aspx)
            InitializeCulture()
            Dim form As HtmlForm = __BuildControlforma()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(form)
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
        End Sub

        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & "<html>" & vbCrLf & vbTab & "<head>" & vbCrLf & vbTab & vbTab & "<LINK href=""/covesR/css/Estilo1.css"" rel=""stylesheet""></LINK>" & vbCrLf & vbTab & vbTab)
            __w.Write("<title>.:Control Volumetrico:.</title>")
            Me.WriteUTF8ResourceString(__w, 8107, 337, True)
            Dim comando As New SqlCommand()
            Dim conexion As SqlConnection = Nothing
            Dim PumpNumberEnabler As Integer
            Dim lector As SqlDataReader = Nothing
            Dim consulta As String
            Dim cadenaConexion As String = CStr(Application("Conexion"))
            consulta = ""
            Dim opcion11 As Boolean = False
            Dim opcion12 As Boolean = False
            Dim opcion13 As Boolean = False
            Dim opcion14 As Boolean = False
            Dim opcion41 As Boolean = False
            Dim opcion42 As Boolean = False
            Dim opcion43 As Boolean = False
            Dim opcion51 As Boolean = False
            Dim opcion53 As Boolean = False
            Dim opcion55 As Boolean = False
            Dim opcion57 As Boolean = False
            Dim opcion63 As Boolean = False
            Dim opcion67 As Boolean = False
            Dim opcion69 As Boolean = False
            Dim opcion71 As Boolean = False
            Dim opcion73 As Boolean = False
            Dim opcion91 As Boolean = False
            Dim opcion101 As Boolean = False
            Dim opcion103 As Boolean = False
            Dim opcion105 As Boolean = False
            Dim opcion107 As Boolean = False
            Dim opcion109 As Boolean = False
            Dim opcion110 As Boolean = False
            Dim opcion120 As Boolean = False
            If IsNumeric(Session("Usuario_COVES")) Then
                conexion = New SqlConnection(cadenaConexion)
                Try
                conexion.Open()
                comando.Connection = conexion
                consulta = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) From TUsuariosCoves left outer join TOpcionesCovesAut on TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves Where TOpcionesCovesAut.NumUsuarioCoves = @NumUsuarioCoves"
                comando.CommandText = consulta
                comando.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES"))
                lector = comando.ExecuteReader()
                While lector.Read()
                    PumpNumberEnabler = CInt(lector("PumpNumberEnabler"))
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
                    If lector IsNot Nothing Then lector.Close()
                    conexion.Close()
                End Try
            End If
            Me.WriteUTF8ResourceString(__w, 8444, 2180, True)
            If PumpNumberEnabler = 0 And opcion67 Then
                __w.Write(vbCrLf & "aI(""showmenu=Autoservicio;text=Autoservicio;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 10624, 274, False)
            If opcion103 Then
                __w.Write(vbCrLf & "aI(""text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;"");" & vbCrLf & "aI(""text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;"");" & vbCrLf)
            End If
            If opcion105 Then
                __w.Write(vbCrLf & "aI(""text=Recepciones;url=/covesR/tanques/recepciones/recepcion.aspx;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "aI(""text=---------;url=;"");" & vbCrLf & "aI(""text=Cerrar Session;url=/covesR/coves.aspx?abandon=1;"");" & vbCrLf & "aI(""text=Salir;url=/covesR/comunes/salir.asp;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Reportes"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If opcion57 Then
                __w.Write(vbCrLf & "aI(""text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;"");" & vbCrLf)
            End If
            If opcion63 Then
                __w.Write(vbCrLf & "aI(""text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 10898, 361, True)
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
            Me.WriteUTF8ResourceString(__w, 11259, 268, True)
            If opcion109 Then
                __w.Write(vbCrLf & "aI(""text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;"");" & vbCrLf)
            End If
            If opcion63 Then
                __w.Write(vbCrLf & "aI(""text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;"");" & vbCrLf)
            End If
            If opcion91 Then
                Me.WriteUTF8ResourceString(__w, 11527, 530, True)
                If opcion120 Then
                    __w.Write(vbCrLf & "aI(""text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;"");" & vbCrLf)
                End If
                __w.Write(vbCrLf & "aI(""showmenu=estacion;text=Estacion de Servicio;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 12057, 1242, True)
            If opcion107 Then
                __w.Write(vbCrLf & "aI(""text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;"");" & vbCrLf & vbTab)
            End If
            Me.WriteUTF8ResourceString(__w, 13299, 285, True)
            __w.Write(vbCrLf & vbTab & vbTab & "<SCRIPT language=""JavaScript"" src=""/covesR/js/MenuArriba/mmenu.js""></SCRIPT>" & vbCrLf & vbTab & vbTab & "<script>" & vbCrLf & vbTab & vbTab & "function subm()" & vbCrLf & vbTab & vbTab & "{" & StrDup(3, vbTab) & vbCrLf & StrDup(3, vbTab) & vbCrLf & vbTab & vbTab & "}" & vbCrLf & vbTab & vbTab & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & vbTab & vbTab & vbCrLf & vbTab & vbTab)
            __w.Write("<br>" & vbCrLf & "<br>" & vbCrLf & "<br>" & vbCrLf & "<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 60px""><img src=""/covesR/design/coves.gif"" width=""130""></div>")
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1294912371
        End Function

        <DebuggerNonUserCode()>
        Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As AsyncCallback, ByVal data As Object) As IAsyncResult Implements IHttpAsyncHandler.BeginProcessRequest
            Return AspCompatBeginProcessRequest(context, cb, data)
        End Function

        <DebuggerNonUserCode()>
        Public Overridable Sub EndProcessRequest(ByVal ar As IAsyncResult) Implements IHttpAsyncHandler.EndProcessRequest
            AspCompatEndProcessRequest(ar)
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class
End Namespace
