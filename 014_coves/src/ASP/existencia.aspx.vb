' Serves the fuel stock page ("Existencias de Combustible"): it builds a fixed tree of labels,
' hidden text boxes and two image buttons inside a single form, and writes all surrounding HTML
' and menu script through render delegates instead of markup. Construction reads a shared string
' resource and file dependencies once, and FrameworkInitialize then points the page at that
' resource and builds the tree. RenderPage queries the signed-in user's granted options to decide
' which menu entries to emit, then renders the form through RenderForma. RenderForma relies on the
' exact order in which BuildControlForma adds children, because it renders them by position.
Imports coves
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace Global.ASP
    ''' <summary>
    ''' Page class layered over the inherited existencia code-behind; it creates and renders the
    ''' controls that the base class reads and writes through its members.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class tanques_existencias_existencia_aspx
        Inherits coves.existencia
        Implements System.Web.IHttpAsyncHandler

        ''' <summary>
        ''' Shared across all instances in the application domain, so the resource read and
        ''' dependency list below are computed on the first construction only.
        ''' </summary>
        Private Shared initialized As Boolean
        ''' <summary>
        ''' Holds the block that WriteUTF8ResourceString slices by offset and length; it must be
        ''' attached with SetStringResourcePointer before any render call reads from it.
        ''' </summary>
        Private Shared stringResource As Object
        ''' <summary>
        ''' Wrapped form of the six paths listed in the constructor; it is attached to each request
        ''' in FrameworkInitialize so that a change to any of those files invalidates the page.
        ''' </summary>
        Private Shared fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            ' Set on every instance, not just the first, because each request gets a fresh page
            ' object.
            Me.AppRelativeVirtualPath = "~/tanques/existencias/existencia.aspx"
            If Not initialized Then
                stringResource = Me.ReadStringResource()
                ' Upper bound 5 gives six slots, indexes 0 through 5, and every slot is filled
                ' below.
                Dim dependencies(5) As String
                dependencies(0) = "~/tanques/existencias/existencia.aspx"
                dependencies(1) = "~/tanques/existencias/existencia.aspx.vb"
                dependencies(2) = "~/comunes/title.asp"
                dependencies(3) = "~/comunes/menu_arriba.aspx"
                dependencies(4) = "~/comunes/arriba.asp"
                dependencies(5) = "~/comunes/session_coves.asp"
                fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
            ' ScriptTimeout is measured in seconds and applies to the whole server object for this
            ' request, not only to this page.
            Me.Server.ScriptTimeout = 30000000
            ' Runs the request on a single-threaded apartment thread; this matches
            ' BeginProcessRequest, which goes through the AspCompat entry points.
            Me.AspCompatMode = True
        End Sub

        ''' <summary>
        ''' Returning False stops the framework from wiring handlers by method name, so any load or
        ''' init handlers in the base class must be attached explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function BuildControlTitulo() As Label
            ' Each BuildControl function creates the control, stores it in the inherited member of
            ' the same name so code-behind can reach it, applies the theme skin, then sets the ID
            ' and literal properties.
            Dim ctrl As New Label()
            Me.Titulo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Titulo"
            Dim parser As IParserAccessor = ctrl
            ' The title text is added as a literal child, so it renders as the label's content
            ' rather than through the Text property.
            parser.AddParsedSubObject(New LiteralControl("Existencias de Combustible"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCNumExistencia() As TextBox
            ' Columns 1 and Visible False: the box renders no HTML, but server code can still read
            ' and set its Text.
            Dim ctrl As New TextBox()
            Me.CNumExistencia = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumExistencia"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCFechaAnterior() As TextBox
            ' Hidden holder for the previous date; it is not rendered, so the value is only
            ' available on the server.
            Dim ctrl As New TextBox()
            Me.CFechaAnterior = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CFechaAnterior"
            ctrl.Columns = 20
            ctrl.Visible = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCFechaSiguiente() As TextBox
            ' Hidden holder for the next date, configured the same way as CFechaAnterior.
            Dim ctrl As New TextBox()
            Me.CFechaSiguiente = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CFechaSiguiente"
            ctrl.Columns = 20
            ctrl.Visible = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCCapacidad() As TextBox
            ' Hidden numeric holder, invisible to the client like the other hidden boxes.
            Dim ctrl As New TextBox()
            Me.CCapacidad = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CCapacidad"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCVolumenFondaje() As TextBox
            ' Hidden numeric holder, like CCapacidad.
            Dim ctrl As New TextBox()
            Me.CVolumenFondaje = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CVolumenFondaje"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlLUsuario() As Label
            ' Visible label styled through the "Labels" CSS class; RenderForma places it in the
            ' header row after "Usuario:".
            Dim ctrl As New Label()
            Me.LUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LUsuario"
            ctrl.CssClass = "Labels"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlLRazonSocial() As Label
            ' Bold label rendered in the Razon Social cell; it stays empty unless code-behind
            ' fills it.
            Dim ctrl As New Label()
            Me.LRazonSocial = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LRazonSocial"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlLSiglas() As Label
            Dim ctrl As New Label()
            Me.LSiglas = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LSiglas"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlLRFC() As Label
            ' Bold label rendered in the RFC cell.
            Dim ctrl As New Label()
            Me.LRFC = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LRFC"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlLClavePemex() As Label
            ' Bold label rendered in the "Cliente Pemex" cell.
            Dim ctrl As New Label()
            Me.LClavePemex = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LClavePemex"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlLHoraExistencia() As Label
            Dim ctrl As New Label()
            Me.LHoraExistencia = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LHoraExistencia"
            ' Forced to black text, which overrides any skin colour applied just above.
            ctrl.ForeColor = System.Drawing.Color.Black
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlLImagen() As Label
            ' Label without styling; RenderForma gives it its own centred row.
            Dim ctrl As New Label()
            Me.LImagen = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LImagen"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlBtnAtras() As ImageButton
            ' Image button for moving back; clicking it posts the form, and the click is handled
            ' wherever the base class wires it.
            Dim ctrl As New ImageButton()
            Me.BtnAtras = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnAtras"
            ' Root-relative image path, so it resolves the same way from any page depth.
            ctrl.ImageUrl = "/covesR/design/anterior.jpg"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlBtnSiguiente() As ImageButton
            ' Image button for moving forward, the counterpart of BtnAtras.
            Dim ctrl As New ImageButton()
            Me.BtnSiguiente = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnSiguiente"
            ctrl.ImageUrl = "/covesR/design/siguiente.jpg"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlForma() As HtmlForm
            ' The form is the page's single child; every other server control is nested inside it,
            ' so all of them post back together.
            Dim ctrl As New HtmlForm()
            Me.forma = ctrl
            ctrl.ID = "forma"
            ' Name is set as well as ID so the "forma" name is available to script on the page.
            ctrl.Method = "post"
            ctrl.Name = "forma"
            ' The add order below fixes the child indexes RenderForma uses: 0 title, 1 to 5 hidden
            ' boxes, 6 user, 7 to 10 company labels, 11 time, 12 image, 13 and 14 buttons. For
            ' example, inserting a control before LUsuario would make Controls(6) render the wrong
            ' label.
            Dim controlTitulo As Label = Me.BuildControlTitulo()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(controlTitulo)
            Dim controlNumExistencia As TextBox = Me.BuildControlCNumExistencia()
            parser.AddParsedSubObject(controlNumExistencia)
            Dim controlFechaAnterior As TextBox = Me.BuildControlCFechaAnterior()
            parser.AddParsedSubObject(controlFechaAnterior)
            Dim controlFechaSiguiente As TextBox = Me.BuildControlCFechaSiguiente()
            parser.AddParsedSubObject(controlFechaSiguiente)
            Dim controlCapacidad As TextBox = Me.BuildControlCCapacidad()
            parser.AddParsedSubObject(controlCapacidad)
            Dim controlVolumenFondaje As TextBox = Me.BuildControlCVolumenFondaje()
            parser.AddParsedSubObject(controlVolumenFondaje)
            Dim controlUsuario As Label = Me.BuildControlLUsuario()
            parser.AddParsedSubObject(controlUsuario)
            Dim controlRazonSocial As Label = Me.BuildControlLRazonSocial()
            parser.AddParsedSubObject(controlRazonSocial)
            Dim controlSiglas As Label = Me.BuildControlLSiglas()
            parser.AddParsedSubObject(controlSiglas)
            Dim controlRFC As Label = Me.BuildControlLRFC()
            parser.AddParsedSubObject(controlRFC)
            Dim controlClavePemex As Label = Me.BuildControlLClavePemex()
            parser.AddParsedSubObject(controlClavePemex)
            Dim controlHoraExistencia As Label = Me.BuildControlLHoraExistencia()
            parser.AddParsedSubObject(controlHoraExistencia)
            Dim controlImagen As Label = Me.BuildControlLImagen()
            parser.AddParsedSubObject(controlImagen)
            Dim controlAtras As ImageButton = Me.BuildControlBtnAtras()
            parser.AddParsedSubObject(controlAtras)
            Dim controlSiguiente As ImageButton = Me.BuildControlBtnSiguiente()
            parser.AddParsedSubObject(controlSiguiente)
            ' A custom render delegate replaces the default child rendering, so the children
            ' appear only where RenderForma places them.
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.RenderForma))
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes the form body: three echoed hidden fields, an optional script block, then nested
        ''' tables with each child control rendered by its position index.
        ''' </summary>
        Private Sub RenderForma(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
            writer.Write(vbCrLf & vbTab & vbTab & vbTab)
            ' Hidden inputs carry CSobreNombre, CClave and NumEs forward from the current request
            ' (query string, form, cookies or server variables) to the next post.
            writer.Write("<input type=""hidden"" name=""CSobreNombre"" value=""")
            ' HtmlEncode turns quotes and angle brackets into entities, so the echoed value cannot
            ' end the value attribute early or inject markup.
            writer.Write(HttpUtility.HtmlEncode(Request("CSobreNombre")))
            writer.Write(""" /> " & vbCrLf & "<input type=""hidden"" name=""CClave"" value=""")
            writer.Write(HttpUtility.HtmlEncode(Request("CClave")))
            writer.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""NumEs"" value=""")
            writer.Write(HttpUtility.HtmlEncode(Request("NumEs")))
            writer.Write(""" />" & vbCrLf)
            ' Late-bound comparison on the session value; the script block below is written only
            ' for a zero or negative user number.
            If Session("Usuario_COVES") <= 0 Then
                Me.WriteUTF8ResourceString(writer, 13670, 729, True)
                ' The session Action value is written raw between the resource block and the
                ' literal script text, so it becomes part of the emitted script.
                writer.Write(Session("Action"))
                writer.Write("&Bandera=1""" & vbTab & vbCrLf & vbTab & vbTab & "document.forma.submit();" & vbTab & vbTab & vbCrLf & vbTab & "}" & vbCrLf & vbTab & "else" & vbCrLf & vbTab & "{" & vbCrLf & vbTab & vbTab & "location='/covesR/comunes/salir.aspx';" & vbCrLf & vbTab & "}*/" & vbCrLf & vbTab & "</script>" & vbCrLf)
            End If
            writer.Write(vbCrLf & vbTab & vbTab & vbTab & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
            ' Controls(0) is the title label, centred in the first row.
            parameterContainer.Controls(0).RenderControl(writer)
            writer.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            ' Indexes 1 to 5 are the invisible text boxes; they produce no HTML, so this cell
            ' renders empty.
            parameterContainer.Controls(1).RenderControl(writer)
            parameterContainer.Controls(2).RenderControl(writer)
            parameterContainer.Controls(3).RenderControl(writer)
            parameterContainer.Controls(4).RenderControl(writer)
            parameterContainer.Controls(5).RenderControl(writer)
            writer.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr bgColor=""#000099"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Datos Generales</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""20%"">Usuario:" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            ' Controls(6), LUsuario, follows the "Usuario:" caption in the blue header row.
            parameterContainer.Controls(6).RenderControl(writer)
            writer.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""2"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table id=""T1"" class=""TablaAncha"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Razon Social</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            ' Controls(7), LRazonSocial.
            parameterContainer.Controls(7).RenderControl(writer)
            writer.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD>Siglas</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD>")
            ' Controls(8), LSiglas.
            parameterContainer.Controls(8).RenderControl(writer)
            writer.Write("</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TR>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>RFC</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            ' Controls(9), LRFC.
            parameterContainer.Controls(9).RenderControl(writer)
            writer.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD>Cliente Pemex</TD>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD>")
            ' Controls(10), LClavePemex, then a resource block, then Controls(11),
            ' LHoraExistencia, so the hour label sits inside the markup that resource closes and
            ' opens.
            parameterContainer.Controls(10).RenderControl(writer)
            Me.WriteUTF8ResourceString(writer, 14399, 365, True)
            parameterContainer.Controls(11).RenderControl(writer)
            writer.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
            ' Controls(12), LImagen, in its own centred row.
            parameterContainer.Controls(12).RenderControl(writer)
            writer.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & "                                    ")
            ' The back and next buttons share one centred cell, with back first.
            parameterContainer.Controls(13).RenderControl(writer)
            parameterContainer.Controls(14).RenderControl(writer)
            writer.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildControlTree(ByVal ctrl As tanques_existencias_existencia_aspx)
            Me.InitializeCulture()
            Dim controlForma As HtmlForm = Me.BuildControlForma()
            ' The page is its own parser target, so the form becomes Controls(0) of the page,
            ' which is the index RenderPage renders.
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(controlForma)
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.RenderPage))
        End Sub

        ''' <summary>
        ''' Writes the full HTML document: head, then a menu script assembled from resource blocks
        ''' plus entries chosen by the user's options, then the body holding the form.
        ''' </summary>
        Private Sub RenderPage(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
            writer.Write(vbCrLf & "<html>" & vbCrLf & vbTab & "<head>" & vbCrLf & vbTab & vbTab & "<LINK rel=""stylesheet"" href=""/covesR/css/Estilo1.css""></LINK>" & vbCrLf & vbTab & vbTab)
            writer.Write("<title>.:Control Volumetrico:.</title>")
            Me.WriteUTF8ResourceString(writer, 14764, 337, True)
            Dim ConnSql As SqlConnection = Nothing
            Dim CmdSql As New SqlCommand
            ' Stays 0 if no option rows are read or the session user is not numeric; that 0 lets
            ' the Autoservicio entry appear when option 67 is granted.
            Dim PumpNumberEnabler As Integer
            Dim dr As SqlDataReader = Nothing
            ' The connection string comes from application state, which is shared by all sessions.
            Dim Conexion As String = CStr(Application("Conexion"))
            Dim Sql As String = ""
            Dim Menu_Estaciones As Boolean = False
            Dim Menu_Pre_facturaciones As Boolean = False
            Dim Menu_Facturaciones_Admin As Boolean = False
            Dim Menu_Entregas_Pemex As Boolean = False
            Dim Menu_Facturaciones As Boolean = False
            Dim Menu_Pedidos_Pemex As Boolean = False
            Dim Menu_PedidosLibres_Pemex As Boolean = False
            Dim Menu_Plan_Recs As Boolean = False
            Dim Menu_Dispatch As Boolean = False
            Dim Menu_DetalleVentaPrecios As Boolean = False
            Dim Menu_Clientes_Coves As Boolean = False
            Dim Menu_Dispensarios As Boolean = False
            Dim Menu_EstadoTanques As Boolean = False
            Dim Menu_Cliente As Boolean = False
            Dim Menu_Clientes_Pemex As Boolean = False
            Dim Menu_Fase1 As Boolean = False
            Dim Menu_AutorizacionRecepcionesManual As Boolean = False
            Dim Menu_ReporteEntregas As Boolean = False
            Dim Menu_Usuarios As Boolean = False
            Dim Menu_Consignatarios_Ind As Boolean = False
            Dim Menu_Vehiculos_Ind As Boolean = False
            Dim Menu_Vales_Ind As Boolean = False
            Dim Menu_CambioPrecios As Boolean = False
            Dim Menu_Pedidos_Ind As Boolean = False
            Dim Menu_Facturas_Ind As Boolean = False
            Dim Menu_Precios As Boolean = False
            Dim Menu_Tanques As Boolean = False
            Dim Menu_Bitacora As Boolean = False
            Dim Menu_Empresa_Info As Boolean = False
            Dim Menu_Entregas As Boolean = False
            Dim Menu_Clientes As Boolean = False
            Dim Menu_Autoservicio As Boolean = False
            Dim Menu_Adm_Repor_Dat As Boolean = False
            Dim Menu_Clientes_Ind As Boolean = False
            Dim Menu_Modulos As Boolean = False
            Dim Menu_Configuracion As Boolean = False
            Dim Menu_Admin As Boolean = False
            Dim Menu_Reportes As Boolean = False
            Dim Menu_Recepciones As Boolean = False
            Dim Menu_Dispensarios_Estatus As Boolean = False
            Dim Menu_RecepcionesManual As Boolean = False
            Dim Menu_RecepcionesXML As Boolean = False
            ' Without a numeric user number no query runs, so every flag stays False and only the
            ' fixed menu text is emitted.
            If IsNumeric(Session("Usuario_COVES")) Then
                ConnSql = New SqlConnection(Conexion)
                Try
                ConnSql.Open()
                CmdSql.Connection = ConnSql
                ' One row per granted option for the user. The subquery counts TPosCarga rows with
                ' PumpNumberEnabler above 0, so every row carries the same count.
                Sql = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) From TUsuariosCoves left outer join TOpcionesCovesAut on TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves " &
                      "Where TOpcionesCovesAut.NumUsuarioCoves = @NumUsuarioCoves"
                CmdSql.CommandText = Sql
                ' The user number is passed as a parameter, not joined into the SQL text.
                CmdSql.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES"))
                dr = CmdSql.ExecuteReader()
                While dr.Read()
                    ' Overwritten on each row, but the value is the same across rows, so the last
                    ' row's value equals the first.
                    PumpNumberEnabler = CInt(dr("PumpNumberEnabler"))
                    Dim opcionv As Object = dr("opcion")
                    ' Options are compared late-bound against string codes. Codes without a branch
                    ' are ignored, and a duplicate code just sets the same flag again.
                    If opcionv = "11" Then
                        Menu_Estaciones = True
                    ElseIf opcionv = "12" Then
                        Menu_Pre_facturaciones = True
                    ElseIf opcionv = "13" Then
                        Menu_Facturaciones_Admin = True
                    ElseIf opcionv = "14" Then
                        Menu_Facturaciones = True
                    ElseIf opcionv = "41" Then
                        Menu_Fase1 = True
                    ElseIf opcionv = "42" Then
                        Menu_AutorizacionRecepcionesManual = True
                    ElseIf opcionv = "43" Then
                        Menu_Usuarios = True
                    ElseIf opcionv = "51" Then
                        Menu_Precios = True
                    ElseIf opcionv = "53" Then
                        Menu_Vales_Ind = True
                    ElseIf opcionv = "55" Then
                        Menu_CambioPrecios = True
                    ElseIf opcionv = "57" Then
                        Menu_Adm_Repor_Dat = True
                    ElseIf opcionv = "63" Then
                        Menu_Clientes_Ind = True
                    ElseIf opcionv = "67" Then
                        Menu_Autoservicio = True
                    ElseIf opcionv = "69" Then
                        Menu_Consignatarios_Ind = True
                    ElseIf opcionv = "71" Then
                        Menu_Pedidos_Ind = True
                    ElseIf opcionv = "73" Then
                        Menu_Facturas_Ind = True
                    ElseIf opcionv = "91" Then
                        Menu_Bitacora = True
                    ElseIf opcionv = "101" Then
                        Menu_Entregas = True
                    ElseIf opcionv = "103" Then
                        Menu_Reportes = True
                    ElseIf opcionv = "105" Then
                        Menu_Recepciones = True
                    ElseIf opcionv = "107" Then
                        Menu_Dispensarios_Estatus = True
                    ElseIf opcionv = "109" Then
                        Menu_RecepcionesXML = True
                    ElseIf opcionv = "110" Then
                        Menu_RecepcionesManual = True
                    ElseIf opcionv = "120" Then
                        Menu_Empresa_Info = True
                    End If
                End While
                Finally
                ' The reader is closed only if ExecuteReader returned one; the connection was
                ' created before Try, so closing it here always has an object. Any exception still
                ' propagates after cleanup.
                If dr IsNot Nothing Then dr.Close()
                ConnSql.Close()
                End Try
            End If
            ' Opening block of the menu script; the entries below are spliced between fixed
            ' resource blocks, so their position decides which menu each one joins.
            Me.WriteUTF8ResourceString(writer, 15101, 2180, True)
            ' Example: with option 67 and a count of 0 the Autoservicio entry is written; with a
            ' count of 3 it is left out even though option 67 is granted.
            If (PumpNumberEnabler = 0 And Menu_Autoservicio) Then
                writer.Write(vbCrLf & "aI(""showmenu=Autoservicio;text=Autoservicio;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(writer, 17281, 274, False)
            ' Option 103 adds both stock report links, including this page itself.
            If Menu_Reportes Then
                writer.Write(vbCrLf & "aI(""text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;"");" & vbCrLf & "aI(""text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;"");" & vbCrLf)
            End If
            If Menu_Recepciones Then
                writer.Write(vbCrLf & "aI(""text=Recepciones;url=/covesR/tanques/recepciones/recepcion.aspx;"");" & vbCrLf)
            End If
            ' Fixed trailing entries (separator, close session, exit) end the current menu, then
            ' the definition of the "Reportes" menu begins, so the next two entries belong to it.
            writer.Write(vbCrLf & "aI(""text=---------;url=;"");" & vbCrLf & "aI(""text=Cerrar Session;url=/covesR/coves.aspx?abandon=1;"");" & vbCrLf & "aI(""text=Salir;url=/covesR/comunes/salir.asp;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Reportes"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If Menu_Adm_Repor_Dat Then
                writer.Write(vbCrLf & "aI(""text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;"");" & vbCrLf)
            End If
            ' Option 63 drives two entries: this one and the formats list written further down.
            If Menu_Clientes_Ind Then
                writer.Write(vbCrLf & "aI(""text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(writer, 17555, 361, True)
            If Menu_RecepcionesManual Then
                writer.Write(vbCrLf & "aI(""text=Capturar Recepciones;url=/covesR/tanques/adminrecepciones/admin_recep.aspx;"");" & vbCrLf)
            End If
            If Menu_CambioPrecios Then
                writer.Write(vbCrLf & "aI(""text=Cambio de Precios;url=/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx;"");" & vbCrLf)
            End If
            ' Option 43 adds the user administration entry.
            If Menu_Usuarios Then
                writer.Write(vbCrLf & "aI(""text=Usuarios;url=/covesR/usuarios/listar_usuarios.aspx;"");" & vbCrLf)
            End If
            ' Option 91 adds the log entry here and also gates the block at the next Menu_Bitacora
            ' check.
            If Menu_Bitacora Then
                writer.Write(vbCrLf & "aI(""text=Registro Bitacora;url=/covesR/gasolinera/registrobitacora/reg_bitacora.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(writer, 17916, 268, True)
            If Menu_RecepcionesXML Then
                writer.Write(vbCrLf & "aI(""text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;"");" & vbCrLf)
            End If
            If Menu_Clientes_Ind Then
                writer.Write(vbCrLf & "aI(""text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;"");" & vbCrLf)
            End If
            ' The resource block and the station entry are written only with option 91. The
            ' activation entry inside needs options 91 and 120 together: 120 alone produces
            ' nothing.
            If Menu_Bitacora Then
                Me.WriteUTF8ResourceString(writer, 18184, 530, True)
                If Menu_Empresa_Info Then
                    writer.Write(vbCrLf & "aI(""text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;"");" & vbCrLf)
                End If
                writer.Write(vbCrLf & "aI(""showmenu=estacion;text=Estacion de Servicio;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(writer, 18714, 1242, True)
            ' Option 107 adds the dispenser status entry, followed by a tab that is kept for the
            ' script block that follows.
            If Menu_Dispensarios_Estatus Then
                writer.Write(vbCrLf & "aI(""text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;"");" & vbCrLf & vbTab)
            End If
            Me.WriteUTF8ResourceString(writer, 19956, 285, True)
            ' The menu script file is loaded after the inline definitions above, then the head
            ' closes and the body opens.
            writer.Write(vbCrLf & vbTab & vbTab & "<SCRIPT language=""JavaScript"" src=""/covesR/js/MenuArriba/mmenu.js""></SCRIPT>" & vbCrLf & vbTab & vbTab & "<script type=""text/javascript"">" & vbCrLf & vbTab & vbTab & vbCrLf & vbCrLf & vbTab & vbTab & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & vbCrLf & vbTab & vbTab)
            writer.Write("<br>" & vbCrLf & "<br>" & vbCrLf & "<br>" & vbCrLf & "<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 60px""><img src=""/covesR/design/coves.gif"" width=""130""></div>")
            ' Controls(0) is the form added in BuildControlTree; its own delegate, RenderForma,
            ' writes its content.
            parameterContainer.Controls(0).RenderControl(writer)
            writer.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' Base setup runs first; the resource pointer must be set before BuildControlTree, and
            ' before rendering, because both render delegates read resource slices.
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(stringResource, 0)
            Me.BuildControlTree(Me)
            ' Attaches the shared dependency list so changes to any listed file invalidate this
            ' page.
            Me.AddWrappedFileDependencies(fileDependencies)
            ' Turns on request validation, so reading form or query values containing markup that
            ' looks dangerous raises an exception at the time of access.
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 2096185021
        End Function

        <DebuggerNonUserCode()>
        Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As AsyncCallback, ByVal data As Object) As IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
            Return Me.AspCompatBeginProcessRequest(context, cb, data)
        End Function

        <DebuggerNonUserCode()>
        Public Overridable Sub EndProcessRequest(ByVal result As IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
            Me.AspCompatEndProcessRequest(result)
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
