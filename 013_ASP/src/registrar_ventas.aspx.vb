' Builds and renders a page for registering sales by hand. The form holds a message box, a title,
' a user label, three drop-down lists, a volume text box and two buttons. FrameworkInitialize
' calls BuildControlTree, which gets the form from BuildControlForma and attaches RenderPagina to
' the page. RenderPagina writes the head and a menu script filtered by the user's options read
' from SQL, then renders the form. The form's own delegate, RenderForma, places each child by
' index. Shared fields keep the string resource and file dependencies loaded by the first
' instance, and requests run through ASP-compatible asynchronous begin and end calls.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' The controls named Mensaje, Titulo, LUsuario, DropDownList1, CNumPosCarga, CProducto,
    ''' txtVolumen, btnRegistrar, btnCancel and forma are not declared here, so they must come from
    ''' the base class coves.registrar_ventas.
    ''' </summary>
    Public Class gasolinera_registrarventas_registrar_ventas_aspx
        Inherits coves.registrar_ventas
        Implements System.Web.IHttpAsyncHandler

        ''' <summary>
        ''' Shared by every instance of the page: the first constructor sets it after filling
        ''' stringResource and fileDependencies, and later instances skip that loading and reuse
        ''' both values.
        ''' </summary>
        Private Shared initialized As Boolean
        Private Shared stringResource As Object
        Private Shared fileDependencies As Object

        Public Sub New()
            ' Set on every instance, before the shared check, so each page object knows its own
            ' application-relative path.
            Me.AppRelativeVirtualPath = "~/gasolinera/registrarventas/registrar_ventas.aspx"
            If Not initialized Then
                stringResource = Me.ReadStringResource()
                ' VB arrays are sized by upper bound, so (5) gives six slots, indices 0 through 5,
                ' one per file listed below.
                Dim dependencies(5) As String
                dependencies(0) = "~/gasolinera/registrarventas/registrar_ventas.aspx"
                dependencies(1) = "~/gasolinera/registrarventas/registrar_ventas.aspx.vb"
                dependencies(2) = "~/comunes/title.asp"
                dependencies(3) = "~/comunes/menu_arriba.aspx"
                dependencies(4) = "~/comunes/arriba.asp"
                dependencies(5) = "~/comunes/session_coves.asp"
                ' The wrapped list is only stored here; FrameworkInitialize attaches it to each
                ' instance through AddWrappedFileDependencies.
                fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
            ' ScriptTimeout is in seconds, so 30000000 is about 347 days (30000000 / 86400). It is
            ' assigned on each construction and applies server-wide.
            Me.Server.ScriptTimeout = 30000000
            ' Must agree with BeginProcessRequest and EndProcessRequest, which route the request
            ' through the AspCompat pair.
            Me.AspCompatMode = True
        End Sub

        ''' <summary>
        ''' Returning False stops the page from binding handlers such as Page_Load by method name,
        ''' so any page events have to be wired explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Each BuildControl function follows the same order: create the control, store it in the
        ''' inherited field so handlers can reach it, apply the theme skin, then set the ID that
        ''' ties it to posted data and view state.
        ''' </summary>
        Private Function BuildControlMensaje() As BunnyBear.msgBox
            Dim ctl As New BunnyBear.msgBox()
            Mensaje = ctl
            DirectCast(ctl, Control).ApplyStyleSheetSkin(Me)
            DirectCast(ctl, Control).ID = "Mensaje"
            Return ctl
        End Function

        Private Function BuildControlTitulo() As Label
            Dim ctl As New Label()
            Titulo = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "Titulo"
            Dim parser As IParserAccessor = ctl
            ' The literal becomes the label's only child, so it renders as the label's text while
            ' Text stays unset.
            parser.AddParsedSubObject(New LiteralControl(" Registro de Ventas Manualmente"))
            Return ctl
        End Function

        Private Function BuildControlLUsuario() As Label
            Dim ctl As New Label()
            LUsuario = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "LUsuario"
            ctl.CssClass = "Labels"
            Return ctl
        End Function

        Private Function BuildControlDropDownList1() As DropDownList
            Dim ctl As New DropDownList()
            DropDownList1 = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "DropDownList1"
            Return ctl
        End Function

        Private Function BuildControlCNumPosCarga() As DropDownList
            Dim ctl As New DropDownList()
            CNumPosCarga = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "CNumPosCarga"
            Return ctl
        End Function

        Private Function BuildControlCProducto() As DropDownList
            Dim ctl As New DropDownList()
            CProducto = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "CProducto"
            Return ctl
        End Function

        Private Function BuildControltxtVolumen() As TextBox
            Dim ctl As New TextBox()
            txtVolumen = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "txtVolumen"
            ' MaxLength is sent to the browser as a maxlength attribute, which caps typed input at
            ' 16 characters on the client only.
            ctl.MaxLength = 16
            Return ctl
        End Function

        Private Function BuildControlbtnRegistrar() As Button
            Dim ctl As New Button()
            btnRegistrar = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "btnRegistrar"
            ctl.Text = "Registrar"
            Return ctl
        End Function

        Private Function BuildControlbtnCancel() As Button
            Dim ctl As New Button()
            btnCancel = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "btnCancel"
            ctl.Text = "Cancelar"
            Return ctl
        End Function

        Private Function BuildControlForma() As HtmlForm
            Dim ctl As New HtmlForm()
            forma = ctl
            ctl.ID = "forma"
            ctl.Name = "forma"
            ' subm() is written by RenderPagina as an empty script function in the page head, so
            ' submission goes ahead unchanged.
            DirectCast(ctl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            Dim mensajeCtl As BunnyBear.msgBox = BuildControlMensaje()
            Dim tituloCtl, usuarioCtl As Label
            Dim despachadorCtl, posCargaCtl, productoCtl As DropDownList
            Dim volumenCtl As TextBox
            Dim registrarCtl, cancelarCtl As Button
            Dim parser As IParserAccessor = ctl
            ' The order of AddParsedSubObject calls fixes each child's index, which RenderForma
            ' relies on: 0 message, 1 title, 2 user label, 3 DropDownList1, 4 CNumPosCarga, 5
            ' CProducto, 6 volume, 7 Registrar, 8 Cancelar. Inserting or reordering a child shifts
            ' every later index.
            parser.AddParsedSubObject(mensajeCtl)
            tituloCtl = BuildControlTitulo()
            parser.AddParsedSubObject(tituloCtl)
            usuarioCtl = BuildControlLUsuario()
            parser.AddParsedSubObject(usuarioCtl)
            despachadorCtl = BuildControlDropDownList1()
            parser.AddParsedSubObject(despachadorCtl)
            posCargaCtl = BuildControlCNumPosCarga()
            parser.AddParsedSubObject(posCargaCtl)
            productoCtl = BuildControlCProducto()
            parser.AddParsedSubObject(productoCtl)
            volumenCtl = BuildControltxtVolumen()
            parser.AddParsedSubObject(volumenCtl)
            registrarCtl = BuildControlbtnRegistrar()
            parser.AddParsedSubObject(registrarCtl)
            cancelarCtl = BuildControlbtnCancel()
            parser.AddParsedSubObject(cancelarCtl)
            ' With a render delegate set, the form writes its own tag and then hands its contents
            ' to RenderForma instead of rendering the children in sequence.
            ctl.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderForma))
            Return ctl
        End Function

        ''' <summary>
        ''' Mixes literal HTML, chunks of the shared string resource and child controls picked by
        ''' position from parameterContainer, which is the form itself.
        ''' </summary>
        Private Sub RenderForma(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
            writer.Write(vbCrLf & "            ")
            parameterContainer.Controls(0).RenderControl(writer)
            writer.Write(vbCrLf & StrDup(3, vbTab))
            writer.Write("<input type=""hidden"" name=""CSobreNombre"" value=""")
            ' Request(name) searches the query string, form, cookies and server variables in turn.
            ' Each value is HTML-encoded so it carries into the next post as a hidden field
            ' without breaking the attribute; a missing value gives an empty field.
            writer.Write(Me.Server.HtmlEncode(Request("CSobreNombre")))
            writer.Write(""" /> " & vbCrLf & "<input type=""hidden"" name=""CClave"" value=""")
            writer.Write(Me.Server.HtmlEncode(Request("CClave")))
            writer.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""NumEs"" value=""")
            writer.Write(Me.Server.HtmlEncode(Request("NumEs")))
            writer.Write(""" />" & vbCrLf)
            ' Session values are Objects compared late-bound. A missing value (Nothing) is treated
            ' as 0, so 0 <= 0 is True and the block is written both for absent users and for
            ' non-positive ids.
            If Session("Usuario_COVES") <= 0 Then
                ' Resource chunks are read by start offset and length and run back to back:
                ' 0+729=729, then 729+261=990, then 990+289=1279, and so on up to 7022+285=7307.
                ' Changing one length shifts every later offset.
                Me.WriteUTF8ResourceString(writer, 0, 729, True)
                ' The session's Action value is written unencoded between the resource text and
                ' the Bandera=1 suffix.
                writer.Write(Session("Action"))
                writer.Write("&Bandera=1""" & vbTab & vbCrLf & _
                    StrDup(2, vbTab) & "document.forma.submit();" & StrDup(2, vbTab) & vbCrLf & _
                    vbTab & "}" & vbCrLf & _
                    vbTab & "else" & vbCrLf & _
                    vbTab & "{" & vbCrLf & _
                    StrDup(2, vbTab) & "location='/covesR/comunes/salir.aspx';" & vbCrLf & _
                    vbTab & "}*/" & vbCrLf & _
                    vbTab & "</script>" & vbCrLf)
            End If
            writer.Write(vbCrLf & _
                StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & _
                StrDup(4, vbTab) & "<tr>" & vbCrLf & _
                StrDup(5, vbTab) & "<td align=""middle"">")
            ' Title and user label sit in the first cell of the main table, separated by a
            ' resource chunk.
            parameterContainer.Controls(1).RenderControl(writer)
            Me.WriteUTF8ResourceString(writer, 729, 261, True)
            parameterContainer.Controls(2).RenderControl(writer)
            writer.Write("</td>" & vbCrLf & _
                StrDup(7, vbTab) & "</tr>" & vbCrLf & _
                StrDup(7, vbTab) & "<tr>" & vbCrLf & _
                StrDup(8, vbTab) & "<td colSpan=""2"">" & vbCrLf & _
                StrDup(9, vbTab) & "<table class=""TablaAncha"">" & vbCrLf & _
                StrDup(10, vbTab) & "<tr>" & vbCrLf & _
                StrDup(11, vbTab) & "<td align=""middle"" width=""15%"" height=""50""><STRONG>Despachador</STRONG></td>" & vbCrLf & _
                StrDup(11, vbTab) & "<td width=""15%"" height=""50"">" & vbCrLf & _
                StrDup(12, vbTab))
            ' Indices 3 to 6 place the three drop-down lists and the volume box in one row, with
            ' resource chunks between them supplying the surrounding cells.
            parameterContainer.Controls(3).RenderControl(writer)
            Me.WriteUTF8ResourceString(writer, 990, 289, True)
            parameterContainer.Controls(4).RenderControl(writer)
            Me.WriteUTF8ResourceString(writer, 1279, 283, True)
            parameterContainer.Controls(5).RenderControl(writer)
            Me.WriteUTF8ResourceString(writer, 1562, 268, True)
            parameterContainer.Controls(6).RenderControl(writer)
            writer.Write("</td>" & vbCrLf & _
                StrDup(11, vbTab) & "<td width=""15%"" height=""50""></td>" & vbCrLf & _
                StrDup(11, vbTab) & "<td width=""40%"" height=""50"">" & vbCrLf & _
                StrDup(12, vbTab))
            ' Both buttons share the last wide cell, separated by a non-breaking space.
            parameterContainer.Controls(7).RenderControl(writer)
            writer.Write("&nbsp;" & vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(8).RenderControl(writer)
            writer.Write("</td>" & vbCrLf & _
                StrDup(10, vbTab) & "</tr>" & vbCrLf & _
                StrDup(9, vbTab) & "</table>" & vbCrLf & _
                StrDup(8, vbTab) & "</td>" & vbCrLf & _
                StrDup(7, vbTab) & "</tr>" & vbCrLf & _
                StrDup(6, vbTab) & "</table>" & vbCrLf & _
                StrDup(5, vbTab) & "</td>" & vbCrLf & _
                StrDup(4, vbTab) & "</tr>" & vbCrLf & _
                StrDup(3, vbTab) & "</table>" & vbCrLf & _
                StrDup(2, vbTab))
        End Sub

        ''' <summary>
        ''' InitializeCulture runs before any control is created, so culture-dependent setup in the
        ''' controls sees the request's culture.
        ''' </summary>
        Private Sub BuildControlTree(ByVal ctrl As gasolinera_registrarventas_registrar_ventas_aspx)
            Me.InitializeCulture()
            Dim formaCtl As HtmlForm = BuildControlForma()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(formaCtl)
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderPagina))
        End Sub

        ''' <summary>
        ''' Writes the whole page shell. Menu items depend on the options stored for the session
        ''' user, so the database is read during rendering and not at load.
        ''' </summary>
        Private Sub RenderPagina(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
            writer.Write(vbCrLf & "<html>" & vbCrLf & _
                vbTab & "<head>" & vbCrLf & _
                StrDup(2, vbTab) & "<LINK href=""/covesR/css/Estilo1.css"" rel=""stylesheet""></LINK>" & vbCrLf & _
                StrDup(2, vbTab))
            writer.Write("<title>.:Control Volumetrico:.</title>")
            Me.WriteUTF8ResourceString(writer, 1830, 337, True)
            Dim menuActivacion, menuUsuarios, menuAutoservicio, menuCambioPrecios, menuCapturarRecepciones, menuRecepcionManual, opcion13 As Boolean
            Dim comando As SqlCommand
            Dim conexion As SqlConnection = Nothing
            comando = New SqlCommand()
            Dim menuBitacora, opcion14, opcion53, opcion51, opcion12, opcion41, opcion11, opcion42, menuEstadoDispensarios, menuExistencias, opcion69, opcion71, opcion73 As Boolean
            Dim PumpNumberEnabler As Integer
            Dim menuRecepciones As Boolean
            Dim lector As SqlDataReader = Nothing
            Dim opcion101, menuReportesGenerales, menuReportesPersonalizados As Boolean
            Dim consulta As String
            ' A missing Application("Conexion") gives an empty string through CStr, and the
            ' connection then fails when opened.
            Dim strConexion As String = CStr(Application("Conexion"))
            consulta = ""
            opcion11 = False
            opcion12 = False
            opcion13 = False
            opcion14 = False
            opcion41 = False
            opcion42 = False
            menuUsuarios = False
            opcion69 = False
            opcion53 = False
            menuCambioPrecios = False
            opcion71 = False
            opcion73 = False
            opcion51 = False
            menuBitacora = False
            menuActivacion = False
            opcion101 = False
            menuAutoservicio = False
            menuReportesGenerales = False
            menuReportesPersonalizados = False
            menuExistencias = False
            menuRecepciones = False
            menuEstadoDispensarios = False
            menuCapturarRecepciones = False
            menuRecepcionManual = False
            ' Without a numeric session user no query runs, every flag stays False and
            ' PumpNumberEnabler stays 0, so only the unconditional menu items appear.
            If IsNumeric(Session("Usuario_COVES")) Then
                conexion = New SqlConnection(strConexion)
                Try
                conexion.Open()
                comando.Connection = conexion
                ' Returns one row per option authorized for the user. The subquery counts
                ' TPosCarga rows with PumpNumberEnabler above zero, so every row carries the same
                ' count.
                consulta = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) From TUsuariosCoves left outer join TOpcionesCovesAut on TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves Where TOpcionesCovesAut.NumUsuarioCoves = @NumUsuarioCoves"
                comando.CommandText = consulta
                comando.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES"))
                lector = comando.ExecuteReader()
                While lector.Read()
                    ' Overwritten on each row with that same count; when the user has no option
                    ' rows it stays 0.
                    PumpNumberEnabler = CInt(lector("PumpNumberEnabler"))
                    ' The match is late-bound, so it works whether the opcion column comes back as
                    ' text or as a number. Codes not listed leave every flag unchanged.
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
                            menuUsuarios = True
                        Case "51"
                            opcion51 = True
                        Case "53"
                            opcion53 = True
                        Case "55"
                            menuCambioPrecios = True
                        Case "57"
                            menuReportesGenerales = True
                        Case "63"
                            menuReportesPersonalizados = True
                        Case "67"
                            menuAutoservicio = True
                        Case "69"
                            opcion69 = True
                        Case "71"
                            opcion71 = True
                        Case "73"
                            opcion73 = True
                        Case "91"
                            menuBitacora = True
                        Case "101"
                            opcion101 = True
                        Case "103"
                            menuExistencias = True
                        Case "105"
                            menuRecepciones = True
                        Case "107"
                            menuEstadoDispensarios = True
                        Case "109"
                            menuRecepcionManual = True
                        Case "110"
                            menuCapturarRecepciones = True
                        Case "120"
                            menuActivacion = True
                    End Select
                End While
                Finally
                ' Runs even when Open or the query throws, and the exception still propagates. The
                ' reader is checked because it stays Nothing if the failure comes before
                ' ExecuteReader.
                If lector IsNot Nothing Then lector.Close()
                conexion.Close()
                End Try
            End If
            Me.WriteUTF8ResourceString(writer, 2167, 2180, True)
            ' The Autoservicio entry needs option 67 and no charge positions with
            ' PumpNumberEnabler set. For example, a count of 2 hides it even for a user holding
            ' option 67.
            If PumpNumberEnabler = 0 And menuAutoservicio Then
                writer.Write(vbCrLf & "aI(""showmenu=Autoservicio;text=Autoservicio;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(writer, 4347, 274, False)
            If menuExistencias Then
                writer.Write(vbCrLf & "aI(""text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;"");" & vbCrLf & _
                    "aI(""text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;"");" & vbCrLf)
            End If
            If menuRecepciones Then
                writer.Write(vbCrLf & "aI(""text=Recepciones;url=/covesR/tanques/recepciones/recepcion.aspx;"");" & vbCrLf)
            End If
            ' Ends the current menu with separator, session-close and exit items, then opens the
            ' Reportes menu that the next two conditional items fill.
            writer.Write(vbCrLf & "aI(""text=---------;url=;"");" & vbCrLf & _
                "aI(""text=Cerrar Session;url=/covesR/coves.aspx?abandon=1;"");" & vbCrLf & _
                "aI(""text=Salir;url=/covesR/comunes/salir.asp;"");" & vbCrLf & _
                "}" & vbCrLf & _
                vbCrLf & _
                "with(milonic=new menuname(""Reportes"")){" & vbCrLf & _
                "margin=3;" & vbCrLf & _
                "style=vertStyle;" & vbCrLf & _
                "top=""offset=2"";" & vbCrLf)
            If menuReportesGenerales Then
                writer.Write(vbCrLf & "aI(""text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;"");" & vbCrLf)
            End If
            If menuReportesPersonalizados Then
                writer.Write(vbCrLf & "aI(""text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(writer, 4621, 361, True)
            If menuCapturarRecepciones Then
                writer.Write(vbCrLf & "aI(""text=Capturar Recepciones;url=/covesR/tanques/adminrecepciones/admin_recep.aspx;"");" & vbCrLf)
            End If
            If menuCambioPrecios Then
                writer.Write(vbCrLf & "aI(""text=Cambio de Precios;url=/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx;"");" & vbCrLf)
            End If
            If menuUsuarios Then
                writer.Write(vbCrLf & "aI(""text=Usuarios;url=/covesR/usuarios/listar_usuarios.aspx;"");" & vbCrLf)
            End If
            If menuBitacora Then
                writer.Write(vbCrLf & "aI(""text=Registro Bitacora;url=/covesR/gasolinera/registrobitacora/reg_bitacora.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(writer, 4982, 268, True)
            If menuRecepcionManual Then
                writer.Write(vbCrLf & "aI(""text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;"");" & vbCrLf)
            End If
            ' Option 63 adds a second item here, in a different menu from the one at the Reportes
            ' block.
            If menuReportesPersonalizados Then
                writer.Write(vbCrLf & "aI(""text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;"");" & vbCrLf)
            End If
            ' The resource chunk, the activation item and the Estacion de Servicio entry are all
            ' gated by option 91. A user holding option 120 without 91 therefore gets no
            ' activation item.
            If menuBitacora Then
                Me.WriteUTF8ResourceString(writer, 5250, 530, True)
                If menuActivacion Then
                    writer.Write(vbCrLf & "aI(""text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;"");" & vbCrLf)
                End If
                writer.Write(vbCrLf & "aI(""showmenu=estacion;text=Estacion de Servicio;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(writer, 5780, 1242, True)
            If menuEstadoDispensarios Then
                writer.Write(vbCrLf & "aI(""text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;"");" & vbCrLf & vbTab)
            End If
            Me.WriteUTF8ResourceString(writer, 7022, 285, True)
            ' Defines the subm() function named by the form's onsubmit attribute; it has an empty
            ' body.
            writer.Write(vbCrLf & _
                StrDup(2, vbTab) & "<SCRIPT language=""JavaScript"" src=""/covesR/js/MenuArriba/mmenu.js""></SCRIPT>" & vbCrLf & _
                StrDup(2, vbTab) & "<script>" & vbCrLf & _
                StrDup(2, vbTab) & "function subm()" & vbCrLf & _
                StrDup(2, vbTab) & "{" & StrDup(3, vbTab) & vbCrLf & _
                StrDup(3, vbTab) & vbCrLf & _
                StrDup(2, vbTab) & "}" & vbCrLf & _
                StrDup(2, vbTab) & "</script>" & vbCrLf & _
                vbTab & "</head>" & vbCrLf & _
                vbTab & "<body>" & StrDup(2, vbTab) & vbCrLf & _
                StrDup(2, vbTab))
            writer.Write("<br>" & vbCrLf & "<br>" & vbCrLf & "<br>" & vbCrLf & _
                "<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 60px""><img src=""/covesR/design/coves.gif"" width=""130""></div>")
            ' Index 0 is the form added by BuildControlTree, the page's only parsed child.
            parameterContainer.Controls(0).RenderControl(writer)
            writer.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        ''' <summary>
        ''' Order matters: the resource pointer is set before the tree is built and rendered, so
        ''' every WriteUTF8ResourceString offset refers to the shared resource loaded in the
        ''' constructor.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(stringResource, 0)
            Me.BuildControlTree(Me)
            Me.AddWrappedFileDependencies(fileDependencies)
            ' Turns on request validation, so later reads of form, query string or cookie values
            ' that look like markup raise an exception.
            Me.Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a fixed constant, so the value is the same for every instance and request.
        ''' </summary>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -610304528
        End Function

        Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
            ' Pairs with AspCompatMode, so the page runs on a single-threaded apartment thread as
            ' classic COM components expect.
            Return Me.AspCompatBeginProcessRequest(context, cb, data)
        End Function

        Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
            Me.AspCompatEndProcessRequest(ar)
        End Sub

        ''' <summary>
        ''' Only forwards to the base implementation; requests served through the asynchronous begin
        ''' and end calls do not pass here.
        ''' </summary>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
