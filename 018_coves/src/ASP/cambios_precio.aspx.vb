' Serves the price-change screen for one station and builds its menu from the signed-in user's
' permissions. At initialization the page builds a fixed tree: one form holding a message box, a
' title, three hidden text boxes, labels for folio, user, station, state and dates, four product
' and price pairs, a results box and three buttons. Two render delegates write literal HTML and
' render those children by position. The page-level delegate first queries the user's option codes
' and writes a script menu whose items depend on them. Shared statics hold the string resource and
' file dependencies, which the first constructor fills and FrameworkInitialize attaches before any
' rendering.
Imports coves
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
''' <summary>
''' Page class that inherits the control fields it assigns, such as Mensaje and Titulo, from
''' cambios_precio, and handles requests asynchronously through the ASP-compatibility pipeline.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class gasolinera_cambiosprecio_cambios_precio_aspx
    Inherits cambios_precio
    Implements System.Web.IHttpAsyncHandler

    ''' <summary>
    ''' Shared across every instance in the application domain, so the resource read and dependency
    ''' list below happen only on the first construction.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Embedded string resource for the page. WriteUTF8ResourceString copies slices of it, given by
    ''' offset and length, into the output.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Wrapped list of the six files the page depends on. It is read once and attached to every
    ''' instance in FrameworkInitialize.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        ' Set before ReadStringResource, which locates the page's resource by this virtual path.
        Me.AppRelativeVirtualPath = "~/gasolinera/cambiosprecio/cambios_precio.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' A VB array bound of 5 gives six slots, 0 through 5, one for each path below.
            Dim dependencias(5) As String
            dependencias(0) = "~/gasolinera/cambiosprecio/cambios_precio.aspx"
            dependencias(1) = "~/gasolinera/cambiosprecio/cambios_precio.aspx.vb"
            dependencias(2) = "~/comunes/title.asp"
            dependencias(3) = "~/comunes/menu_arriba.aspx"
            dependencias(4) = "~/comunes/arriba.asp"
            dependencias(5) = "~/comunes/session_coves.asp"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencias)
            __initialized = True
        End If
        ' ScriptTimeout is in seconds: 30,000,000 / 86,400 ≈ 347 days before the request can time
        ' out.
        Me.Server.ScriptTimeout = 30000000
        ' Must agree with BeginProcessRequest and EndProcessRequest below, which route every
        ' request through the ASP-compatibility (single-threaded apartment) path.
        Me.AspCompatMode = True
    End Sub

    ''' <summary>
    ''' With auto events off, handlers named like Page_Load are not wired by name, so any event
    ''' hookup must be done explicitly by the base class.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlMensaje() As BunnyBear.msgBox
        Dim ctrl As BunnyBear.msgBox = New BunnyBear.msgBox()
        Me.Mensaje = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Mensaje"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlTitulo() As Label
        Dim ctrl As Label = New Label()
        Me.Titulo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Titulo"
        Dim parser As IParserAccessor = ctrl
        ' The title text is a literal child, not Text. A Label renders its children when Text is
        ' empty.
        parser.AddParsedSubObject(New LiteralControl(" Cambio de Precio"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCNumCambioDePrecio() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.CNumCambioDePrecio = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CNumCambioDePrecio"
        ' Invisible controls are skipped at render time, so the browser never sees or posts these
        ' three fields. Server code can still read and write their Text.
        ctrl.Visible = False
        ctrl.Columns = 1
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCNumUsuario() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.CNumUsuario = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CNumUsuario"
        ctrl.Columns = 1
        ctrl.Visible = False
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCEstado() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.CEstado = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CEstado"
        ctrl.Columns = 1
        ctrl.Visible = False
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLNumCambioDePrecio() As Label
        Dim ctrl As Label = New Label()
        Me.LNumCambioDePrecio = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LNumCambioDePrecio"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLUsuario() As Label
        Dim ctrl As Label = New Label()
        Me.LUsuario = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LUsuario"
        ctrl.CssClass = "Labels"
        Dim parser As IParserAccessor = ctrl
        ' "Undefined" is what the user cell shows until server code sets this label's Text, which
        ' replaces the literal child.
        parser.AddParsedSubObject(New LiteralControl("Undefined"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLNumEs() As Label
        Dim ctrl As Label = New Label()
        Me.LNumEs = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LNumEs"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLEstado() As Label
        Dim ctrl As Label = New Label()
        Me.LEstado = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LEstado"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLFechaDeEjecucion() As Label
        Dim ctrl As Label = New Label()
        Me.LFechaDeEjecucion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LFechaDeEjecucion"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLTiempoLimiteEjecucion() As Label
        Dim ctrl As Label = New Label()
        Me.LTiempoLimiteEjecucion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LTiempoLimiteEjecucion"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCProductoA() As Label
        Dim ctrl As Label = New Label()
        Me.CProductoA = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CProductoA"
        ctrl.ForeColor = System.Drawing.Color.Black
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCPrecioA() As Label
        Dim ctrl As Label = New Label()
        Me.CPrecioA = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CPrecioA"
        ctrl.ForeColor = System.Drawing.Color.Black
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCProductoB() As Label
        Dim ctrl As Label = New Label()
        Me.CProductoB = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CProductoB"
        ctrl.ForeColor = System.Drawing.Color.Black
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCPrecioB() As Label
        Dim ctrl As Label = New Label()
        Me.CPrecioB = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CPrecioB"
        ctrl.ForeColor = System.Drawing.Color.Black
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCProductoC() As Label
        Dim ctrl As Label = New Label()
        Me.CProductoC = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CProductoC"
        ctrl.ForeColor = System.Drawing.Color.Black
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCPrecioC() As Label
        Dim ctrl As Label = New Label()
        Me.CPrecioC = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CPrecioC"
        ctrl.ForeColor = System.Drawing.Color.Black
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCProductoD() As Label
        Dim ctrl As Label = New Label()
        Me.CProductoD = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CProductoD"
        ctrl.ForeColor = System.Drawing.Color.Black
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCPrecioD() As Label
        Dim ctrl As Label = New Label()
        Me.CPrecioD = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CPrecioD"
        ctrl.ForeColor = System.Drawing.Color.Black
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCResultados() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.CResultados = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CResultados"
        ctrl.Columns = 30
        ' A 30-column, 7-row multiline box. Because it is ReadOnly, ASP.NET does not load a posted
        ' value into it, so only server-set text survives a postback.
        ctrl.TextMode = TextBoxMode.MultiLine
        ctrl.Rows = 7
        ctrl.ReadOnly = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlBtnActualizar() As Button
        Dim ctrl As Button = New Button()
        Me.BtnActualizar = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnActualizar"
        ctrl.Text = "Actualizar Pantalla"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlBtnEliminar() As Button
        Dim ctrl As Button = New Button()
        Me.BtnEliminar = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnEliminar"
        ctrl.Text = "Cancelar"
        ctrl.Width = New Unit(70.0R, UnitType.Pixel)
        ' If the client confirmation function returns false, the postback is cancelled and the
        ' server click never runs. The function comes from the page's script.
        ctrl.OnClientClick = "return ConfirmCancelarCambioPrecio();"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlBtnSalir() As Button
        Dim ctrl As Button = New Button()
        Me.BtnSalir = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnSalir"
        ctrl.Text = "Salir"
        ctrl.Width = New Unit(70.0R, UnitType.Pixel)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlforma() As HtmlForm
        Dim ctrl As HtmlForm = New HtmlForm()
        Me.forma = ctrl
        ctrl.ID = "forma"
        ctrl.Name = "forma"
        ' The form's onsubmit runs the page script function subm() before every submit.
        CType(ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
        ' The order of the AddParsedSubObject calls sets the form's child indices that
        ' __Renderforma relies on: 0 message box, 1 title, 2–4 hidden text boxes, 5–10 labels,
        ' 11–18 product/price pairs, 19 results, 20–22 buttons. Inserting or reordering a child
        ' shifts every later index.
        Dim ctrlMensaje As BunnyBear.msgBox = Me.__BuildControlMensaje()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(ctrlMensaje)
        parser.AddParsedSubObject(Me.__BuildControlTitulo())
        parser.AddParsedSubObject(Me.__BuildControlCNumCambioDePrecio())
        parser.AddParsedSubObject(Me.__BuildControlCNumUsuario())
        parser.AddParsedSubObject(Me.__BuildControlCEstado())
        parser.AddParsedSubObject(Me.__BuildControlLNumCambioDePrecio())
        parser.AddParsedSubObject(Me.__BuildControlLUsuario())
        parser.AddParsedSubObject(Me.__BuildControlLNumEs())
        parser.AddParsedSubObject(Me.__BuildControlLEstado())
        parser.AddParsedSubObject(Me.__BuildControlLFechaDeEjecucion())
        parser.AddParsedSubObject(Me.__BuildControlLTiempoLimiteEjecucion())
        parser.AddParsedSubObject(Me.__BuildControlCProductoA())
        parser.AddParsedSubObject(Me.__BuildControlCPrecioA())
        parser.AddParsedSubObject(Me.__BuildControlCProductoB())
        parser.AddParsedSubObject(Me.__BuildControlCPrecioB())
        parser.AddParsedSubObject(Me.__BuildControlCProductoC())
        parser.AddParsedSubObject(Me.__BuildControlCPrecioC())
        parser.AddParsedSubObject(Me.__BuildControlCProductoD())
        parser.AddParsedSubObject(Me.__BuildControlCPrecioD())
        parser.AddParsedSubObject(Me.__BuildControlCResultados())
        parser.AddParsedSubObject(Me.__BuildControlBtnActualizar())
        parser.AddParsedSubObject(Me.__BuildControlBtnEliminar())
        parser.AddParsedSubObject(Me.__BuildControlBtnSalir())
        ' The delegate replaces default child rendering. The form still writes its own tag, and
        ' the delegate writes the body between the children.
        ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Renderforma))
        Return ctrl
    End Function

    ''' <summary>
    ''' Writes the form body as nested tables. Literal markup alternates with RenderControl calls on
    ''' the children by index, so the markup and the index order in __BuildControlforma must change
    ''' together.
    ''' </summary>
    Private Sub __Renderforma(ByVal writer As HtmlTextWriter, ByVal container As Control)
        writer.Write(vbCrLf & "            ")
        container.Controls(0).RenderControl(writer)
        writer.Write(vbCrLf & StrDup(3, vbTab))
        ' Request(key) looks in the query string, form, cookies and server variables. The values
        ' are attribute-encoded: a value like a"b becomes a&quot;b and stays inside value="…".
        ' This carries them into the next post.
        writer.Write("<input type=""hidden"" name=""CSobreNombre"" value=""")
        writer.Write(HttpUtility.HtmlAttributeEncode(Request("CSobreNombre")))
        writer.Write(""" /> " & vbCrLf & "<input type=""hidden"" name=""CClave"" value=""")
        writer.Write(HttpUtility.HtmlAttributeEncode(Request("CClave")))
        writer.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""NumEs"" value=""")
        writer.Write(HttpUtility.HtmlAttributeEncode(Request("NumEs")))
        writer.Write(""" />" & vbCrLf)
        ' Late-bound comparison. A missing session value counts as 0, so this block is written
        ' both for a non-positive user number and for an absent one.
        If Session("Usuario_COVES") <= 0 Then
            ' Resource slice 0..728 opens a script block. Session("Action") and the literal tail
            ' on the next lines complete it, so the three writes must stay together and in this
            ' order.
            Me.WriteUTF8ResourceString(writer, 0, 729, True)
            writer.Write(Session("Action"))
            writer.Write("&Bandera=1""" & vbTab & vbCrLf & StrDup(2, vbTab) & "document.forma.submit();" & StrDup(2, vbTab) & vbCrLf & vbTab & "}" & vbCrLf & vbTab & "else" & vbCrLf & vbTab & "{" & vbCrLf & StrDup(2, vbTab) & "location='/covesR/comunes/salir.aspx';" & vbCrLf & vbTab & "}*/" & vbCrLf & vbTab & "</script>" & vbCrLf)
        End If
        ' Outer centered table: the title goes in the first row, and the hidden text boxes in the
        ' next cell.
        writer.Write(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">")
        container.Controls(1).RenderControl(writer)
        writer.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>")
        container.Controls(2).RenderControl(writer)
        writer.Write(vbCrLf & StrDup(6, vbTab))
        container.Controls(3).RenderControl(writer)
        writer.Write(vbCrLf & StrDup(6, vbTab))
        container.Controls(4).RenderControl(writer)
        ' Opens the blue inner table. Its header row holds the folio label (index 5) and the user
        ' label (index 6).
        writer.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf & StrDup(7, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & StrDup(8, vbTab) & "<td>Folio:" & vbCrLf & StrDup(9, vbTab))
        container.Controls(5).RenderControl(writer)
        writer.Write("</td>" & vbCrLf & StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(9, vbTab))
        container.Controls(6).RenderControl(writer)
        ' The nested table T1 lays out station number and state, then execution date and time
        ' limit, two label/value pairs per row.
        writer.Write("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "<tr>" & vbCrLf & StrDup(8, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(9, vbTab) & "<table class=""TablaAncha"" id=""T1"" align=""center"">" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Num. E.S.</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
        container.Controls(7).RenderControl(writer)
        writer.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>Estado</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>")
        container.Controls(8).RenderControl(writer)
        writer.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<td height=""26"">Fecha de Ej.</td>" & vbCrLf & StrDup(11, vbTab) & "<td height=""26"">")
        container.Controls(9).RenderControl(writer)
        writer.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD height=""26"">Tiempo Limite de Ej.</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD height=""26"">")
        container.Controls(10).RenderControl(writer)
        ' Resource slice 729..1333 (729 + 605 = 1334) closes the date row and opens the
        ' product/price table. It ends exactly where the page delegate's first slice at 1334
        ' starts, so the slices tile the resource with no gaps.
        Me.WriteUTF8ResourceString(writer, 729, 605, True)
        container.Controls(11).RenderControl(writer)
        writer.Write("</td>" & vbCrLf & StrDup(14, vbTab) & "<td align=""right"">")
        container.Controls(12).RenderControl(writer)
        ' Each product/price row puts the product centered and the price right-aligned, padded
        ' with six non-breaking spaces. The same shape repeats for B, C and D.
        writer.Write("&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & vbCrLf & StrDup(14, vbTab) & "</td>" & vbCrLf & StrDup(13, vbTab) & "</tr>" & vbCrLf & StrDup(13, vbTab) & "<tr>" & vbCrLf & StrDup(14, vbTab) & "<td align=""middle"">")
        container.Controls(13).RenderControl(writer)
        writer.Write("</td>" & vbCrLf & StrDup(14, vbTab) & "<td align=""right"">" & vbCrLf & StrDup(15, vbTab))
        container.Controls(14).RenderControl(writer)
        writer.Write("&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & StrDup(13, vbTab) & "</tr>" & vbCrLf & StrDup(13, vbTab) & "<tr>" & vbCrLf & StrDup(14, vbTab) & "<td align=""middle"">" & vbCrLf & StrDup(15, vbTab))
        container.Controls(15).RenderControl(writer)
        writer.Write("</td>" & vbCrLf & StrDup(14, vbTab) & "<td align=""right"">" & vbCrLf & StrDup(15, vbTab))
        container.Controls(16).RenderControl(writer)
        writer.Write("&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & StrDup(13, vbTab) & "</tr>" & vbCrLf & StrDup(13, vbTab) & "<tr>" & vbCrLf & StrDup(14, vbTab) & "<td align=""middle"">" & vbCrLf & StrDup(15, vbTab))
        container.Controls(17).RenderControl(writer)
        writer.Write("</td>" & vbCrLf & StrDup(14, vbTab) & "<td align=""right"">" & vbCrLf & StrDup(15, vbTab))
        container.Controls(18).RenderControl(writer)
        ' After the product table closes, the results box gets its own cell, spanning two columns
        ' beside it.
        writer.Write("&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & StrDup(13, vbTab) & "</tr>" & vbCrLf & StrDup(12, vbTab) & "</table>" & vbCrLf & StrDup(11, vbTab) & "</td>" & vbCrLf & StrDup(11, vbTab) & "<td align=""middle"" colSpan=""2"">Resultados<br />" & vbCrLf & StrDup(12, vbTab))
        container.Controls(19).RenderControl(writer)
        ' A horizontal rule row, then a button row: Actualizar on the left, Cancelar and Salir
        ' together on the right.
        writer.Write("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td colspan=""4""><hr>" & vbCrLf & StrDup(11, vbTab) & "</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td align=""middle"" colSpan=""2"">" & vbCrLf & StrDup(12, vbTab))
        container.Controls(20).RenderControl(writer)
        writer.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<td colSpan=""2"">")
        container.Controls(21).RenderControl(writer)
        writer.Write("&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & vbCrLf & StrDup(12, vbTab))
        container.Controls(22).RenderControl(writer)
        ' Closes the nested tables in the reverse of their opening order, ending back at the outer
        ' table.
        writer.Write("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(9, vbTab) & "</table>" & vbCrLf & StrDup(8, vbTab) & "</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(6, vbTab) & "</table>" & vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(3, vbTab) & "</table>" & vbCrLf & StrDup(2, vbTab))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal ctrl As gasolinera_cambiosprecio_cambios_precio_aspx)
        ' Culture is initialized before the tree is built, so any culture-dependent work during
        ' building uses the request's culture.
        Me.InitializeCulture()
        Dim ctrlForma As HtmlForm = Me.__BuildControlforma()
        Dim parser As IParserAccessor = ctrl
        ' The form is the page's only parsed child, which is why __Render__control1 renders it as
        ' Controls(0).
        parser.AddParsedSubObject(ctrlForma)
        ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
    End Sub

    ''' <summary>
    ''' Writes the whole HTML document around the form. It writes the head, builds the permission
    ''' menu script from a database query, then renders the form and closes the body.
    ''' </summary>
    Private Sub __Render__control1(ByVal writer As HtmlTextWriter, ByVal container As Control)
        writer.Write(vbCrLf & "<html>" & vbCrLf & vbTab & "<head>" & vbCrLf & StrDup(2, vbTab) & "<LINK href=""/covesR/css/Estilo1.css"" rel=""stylesheet""></LINK>" & vbCrLf & StrDup(2, vbTab))
        writer.Write("<title>.:Control Volumetrico:.</title>")
        Me.WriteUTF8ResourceString(writer, 1334, 337, True)
        ' Every menu flag starts False and becomes True only when the query returns the matching
        ' code. When the session holds no numeric user, no query runs, and only the menu items
        ' written without a condition appear.
        Dim opcionActivacion, opcionCambioPrecios, opcionAutoservicio, opcionCapturarRecepciones, opcionRecepcionManual As Boolean
        Dim comando As SqlCommand
        Dim conexion As SqlConnection = Nothing
        comando = New SqlCommand()
        Dim opcionRegistroBitacora, opcionUsuarios, opcionEstadoDispensarios, opcionExistencias As Boolean
        Dim numPumpNumberEnabler As Integer
        Dim opcionRecepciones As Boolean
        Dim lector As SqlDataReader = Nothing
        Dim opcionReportesGenerales, opcionReportesPersonalizados As Boolean
        Dim consulta As String
        ' The connection string comes from application state, shared by all requests.
        Dim cadenaConexion As String = CStr(Application("Conexion"))
        consulta = ""
        opcionUsuarios = False
        opcionCambioPrecios = False
        opcionRegistroBitacora = False
        opcionActivacion = False
        opcionAutoservicio = False
        opcionReportesGenerales = False
        opcionReportesPersonalizados = False
        opcionExistencias = False
        opcionRecepciones = False
        opcionEstadoDispensarios = False
        opcionCapturarRecepciones = False
        opcionRecepcionManual = False
        ' The IsNumeric guard keeps CDec below from being reached with a non-numeric session
        ' value.
        If IsNumeric(Session("Usuario_COVES")) Then
            conexion = New SqlConnection(cadenaConexion)
            Try
            conexion.Open()
            comando.Connection = conexion
            ' Returns one row per option granted to the user. Each row repeats the count of load
            ' positions with PumpNumberEnabler > 0. The Where clause on the outer-joined table
            ' drops users with no options, so such a user gets no rows.
            consulta = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) From TUsuariosCoves left outer join TOpcionesCovesAut on TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves Where TOpcionesCovesAut.NumUsuarioCoves = @NumUsuarioCoves"
            comando.CommandText = consulta
            ' The user number is bound as a decimal parameter instead of being concatenated into
            ' the SQL text.
            comando.Parameters.AddWithValue("@NumUsuarioCoves", CDec(Session("Usuario_COVES")))
            lector = comando.ExecuteReader()
            While lector.Read()
                ' Every row carries the same count, so overwriting it is harmless. With no rows
                ' the count stays 0.
                numPumpNumberEnabler = CInt(lector("PumpNumberEnabler"))
                ' Late-bound comparison with string literals, so a numeric column value such as 55
                ' still matches "55". Codes not listed here are ignored.
                Select Case lector("opcion")
                    Case "43"
                        opcionUsuarios = True
                    Case "55"
                        opcionCambioPrecios = True
                    Case "57"
                        opcionReportesGenerales = True
                    Case "63"
                        opcionReportesPersonalizados = True
                    Case "67"
                        opcionAutoservicio = True
                    Case "91"
                        opcionRegistroBitacora = True
                    Case "103"
                        opcionExistencias = True
                    Case "105"
                        opcionRecepciones = True
                    Case "107"
                        opcionEstadoDispensarios = True
                    Case "109"
                        opcionRecepcionManual = True
                    Case "110"
                        opcionCapturarRecepciones = True
                    Case "120"
                        opcionActivacion = True
                End Select
            End While
            Finally
                ' The reader is closed before the connection, and both are closed even when Read
                ' or ExecuteReader throws. The exception still propagates and aborts the render.
                If lector IsNot Nothing Then lector.Close()
                conexion.Close()
            End Try
        End If
        ' Slice 1671..3850 (1671 + 2180) continues the menu script up to the point where the
        ' Autoservicio entry may be inserted.
        Me.WriteUTF8ResourceString(writer, 1671, 2180, True)
        ' Autoservicio appears only if the option is granted and no load position has an enabler.
        ' For example, a count of 2 hides it even for an authorized user.
        If numPumpNumberEnabler = 0 And opcionAutoservicio Then
            writer.Write(vbCrLf & "aI(""showmenu=Autoservicio;text=Autoservicio;"");" & vbCrLf)
        End If
        Me.WriteUTF8ResourceString(writer, 3851, 274, False)
        If opcionExistencias Then
            writer.Write(vbCrLf & "aI(""text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;"");" & vbCrLf & "aI(""text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;"");" & vbCrLf)
        End If
        If opcionRecepciones Then
            writer.Write(vbCrLf & "aI(""text=Recepciones;url=/covesR/tanques/recepciones/recepcion.aspx;"");" & vbCrLf)
        End If
        ' Closes the first menu with a separator and fixed session-exit entries, then opens the
        ' Reportes menu. This is why report items must be written after this line.
        writer.Write(vbCrLf & "aI(""text=---------;url=;"");" & vbCrLf & "aI(""text=Cerrar Session;url=/covesR/coves.aspx?abandon=1;"");" & vbCrLf & "aI(""text=Salir;url=/covesR/comunes/salir.asp;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Reportes"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If opcionReportesGenerales Then
            writer.Write(vbCrLf & "aI(""text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;"");" & vbCrLf)
        End If
        If opcionReportesPersonalizados Then
            writer.Write(vbCrLf & "aI(""text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf)
        End If
        ' Slice 4125..4485 sits between the report items and the administrative items below.
        ' Moving conditional writes across these slices would put items in the wrong menu.
        Me.WriteUTF8ResourceString(writer, 4125, 361, True)
        If opcionCapturarRecepciones Then
            writer.Write(vbCrLf & "aI(""text=Capturar Recepciones;url=/covesR/tanques/adminrecepciones/admin_recep.aspx;"");" & vbCrLf)
        End If
        If opcionCambioPrecios Then
            writer.Write(vbCrLf & "aI(""text=Cambio de Precios;url=/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx;"");" & vbCrLf)
        End If
        If opcionUsuarios Then
            writer.Write(vbCrLf & "aI(""text=Usuarios;url=/covesR/usuarios/listar_usuarios.aspx;"");" & vbCrLf)
        End If
        If opcionRegistroBitacora Then
            writer.Write(vbCrLf & "aI(""text=Registro Bitacora;url=/covesR/gasolinera/registrobitacora/reg_bitacora.aspx;"");" & vbCrLf)
        End If
        Me.WriteUTF8ResourceString(writer, 4486, 268, True)
        If opcionRecepcionManual Then
            writer.Write(vbCrLf & "aI(""text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;"");" & vbCrLf)
        End If
        ' Uses the same flag as the personalized-reports item above, so one grant adds entries to
        ' two menus.
        If opcionReportesPersonalizados Then
            writer.Write(vbCrLf & "aI(""text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;"");" & vbCrLf)
        End If
        ' The activation entry is nested inside this branch, so it shows only when both the
        ' logbook and activation options are granted. The station submenu entry is also gated by
        ' the logbook option.
        If opcionRegistroBitacora Then
            Me.WriteUTF8ResourceString(writer, 4754, 530, True)
            If opcionActivacion Then
                writer.Write(vbCrLf & "aI(""text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;"");" & vbCrLf)
            End If
            writer.Write(vbCrLf & "aI(""showmenu=estacion;text=Estacion de Servicio;"");" & vbCrLf)
        End If
        ' Slice 5284..6525 precedes the dispensary-state entry. The two slices after it end at
        ' 7097 (6811 + 286), the last offset used.
        Me.WriteUTF8ResourceString(writer, 5284, 1242, True)
        If opcionEstadoDispensarios Then
            writer.Write(vbCrLf & "aI(""text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;"");" & vbCrLf & vbTab)
        End If
        Me.WriteUTF8ResourceString(writer, 6526, 285, True)
        Me.WriteUTF8ResourceString(writer, 6811, 286, True)
        ' Absolute-positioned logo placed after the menu script, ahead of the form.
        writer.Write("<br>" & vbCrLf & "<br>" & vbCrLf & "<br>" & vbCrLf & "<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 60px""><img src=""/covesR/design/coves.gif"" width=""130""></div>")
        ' The form is written last inside the body, after the menu script it may depend on.
        container.Controls(0).RenderControl(writer)
        writer.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        Me.Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return 1535755012
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
        Return Me.AspCompatBeginProcessRequest(context, cb, data)
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
        Me.AspCompatEndProcessRequest(ar)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
