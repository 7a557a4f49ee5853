' Builds and renders a fuel-reception page. The constructor records the page path and, once per
' process, loads the shared string resource and the file-dependency list. FrameworkInitialize then
' builds one post-back form that holds labels, hidden text boxes, images and two image buttons,
' and stores each control in a field of the base type. Two render delegates produce the output.
' RenderPagina writes the page shell and a script menu whose entries depend on option codes read
' from the database for the session user. RenderForma places the form's children in nested HTML
' tables by their index in the form's Controls collection.
Imports coves
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace Global.ASP
    ''' <summary>
    ''' Page type built on coves.recepcion. The builder methods fill its control fields, such as
    ''' Titulo and CNumRecepcion. It implements IHttpAsyncHandler so the runtime can run each
    ''' request through the AspCompat begin/end pair.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class tanques_recepciones_recepcion_aspx
        Inherits coves.recepcion
        Implements System.Web.IHttpAsyncHandler

        ''' <summary>
        ''' Shared by every instance of the page. It stays False until the constructor has loaded
        ''' stringResource and fileDependencies, so that work runs only for the first instance that
        ''' completes it.
        ''' </summary>
        Private Shared initialized As Boolean
        ''' <summary>
        ''' Holds the resource loaded once in the constructor. FrameworkInitialize hands it to
        ''' SetStringResourcePointer, and each WriteUTF8ResourceString call then copies a slice of
        ''' it, given by offset and length, into the output.
        ''' </summary>
        Private Shared stringResource As Object
        ''' <summary>
        ''' Wrapped dependency list built once in the constructor. FrameworkInitialize attaches it
        ''' to each instance.
        ''' </summary>
        Private Shared fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            ' Set on every instance, not only the first, because each page object needs its own
            ' path. The same path is also the first entry of the dependency list below.
            Me.AppRelativeVirtualPath = "~/tanques/recepciones/recepcion.aspx"
            ' Later instances skip this block and reuse the shared fields that the first one
            ' filled.
            If Not initialized Then
                stringResource = Me.ReadStringResource()
                ' A VB array bound of 5 gives six slots, indices 0 through 5, which matches the
                ' six assignments that follow.
                Dim dependencias(5) As String
                dependencias(0) = "~/tanques/recepciones/recepcion.aspx"
                dependencias(1) = "~/tanques/recepciones/recepcion.aspx.vb"
                dependencias(2) = "~/comunes/title.asp"
                dependencias(3) = "~/comunes/menu_arriba.aspx"
                dependencias(4) = "~/comunes/arriba.asp"
                dependencias(5) = "~/comunes/session_coves.asp"
                ' After this list is attached in FrameworkInitialize, a change to any of these six
                ' files invalidates the page.
                fileDependencies = GetWrappedFileDependencies(dependencias)
                ' The flag is set only after both loads succeed. If ReadStringResource throws, the
                ' flag stays False and the next instance tries again.
                initialized = True
            End If
            ' ScriptTimeout is in seconds, so 30000000 allows about 347 days (30,000,000 / 86,400
            ' ≈ 347.2). It is assigned on every instance.
            Server.ScriptTimeout = 30000000
            ' Runs the page on a single-threaded apartment thread. The BeginProcessRequest and
            ' EndProcessRequest methods below go through the matching AspCompat handlers.
            AspCompatMode = True
        End Sub

        ''' <summary>
        ''' Returning False means handler methods are not bound to page events by their names, so
        ''' any such handlers must be attached explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' The label is assigned to its field before it is configured, so the base type sees this
        ''' same instance. This control becomes Controls(0) of the form, rendered in the top centred
        ''' cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlTitulo() As Label
            Dim control As New Label()
            Titulo = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "Titulo"
            Dim parser As IParserAccessor = control
            ' The heading text is added as a child LiteralControl rather than set through Text. A
            ' Label with child controls renders those children.
            parser.AddParsedSubObject(New LiteralControl("Recepcion de Combustible"))
            Return control
        End Function

        ''' <summary>
        ''' With Visible False the box writes no HTML at all, so its Text lives only on the server
        ''' and is not posted back by the browser. It is Controls(1) of the form.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlCNumRecepcion() As TextBox
            Dim control As New TextBox()
            CNumRecepcion = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "CNumRecepcion"
            control.Visible = False
            control.Columns = 1
            Return control
        End Function

        ''' <summary>
        ''' Controls(2): hidden, server-side only, and built the same way as the other hidden boxes.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlCNumRecepcionAnterior() As TextBox
            Dim control As New TextBox()
            CNumRecepcionAnterior = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "CNumRecepcionAnterior"
            control.Visible = False
            control.Columns = 1
            Return control
        End Function

        ''' <summary>
        ''' Controls(3): hidden, server-side only.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlCNumRecepcionSiguiente() As TextBox
            Dim control As New TextBox()
            CNumRecepcionSiguiente = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "CNumRecepcionSiguiente"
            control.Visible = False
            control.Columns = 1
            Return control
        End Function

        ''' <summary>
        ''' Controls(4): hidden, server-side only.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlCCapacidad() As TextBox
            Dim control As New TextBox()
            CCapacidad = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "CCapacidad"
            control.Visible = False
            control.Columns = 1
            Return control
        End Function

        ''' <summary>
        ''' Controls(5): hidden, server-side only.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlCVolumenFondaje() As TextBox
            Dim control As New TextBox()
            CVolumenFondaje = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "CVolumenFondaje"
            control.Visible = False
            control.Columns = 1
            Return control
        End Function

        ''' <summary>
        ''' Controls(6): hidden and the last of the invisible boxes, so the cell RenderForma writes
        ''' for indices 1 to 6 stays empty in the output.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlCProducto() As TextBox
            Dim control As New TextBox()
            CProducto = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "CProducto"
            control.Visible = False
            control.Columns = 1
            Return control
        End Function

        ''' <summary>
        ''' Controls(7). It is rendered in the blue header row right after the "Usuario:" text and
        ''' styled by the Labels CSS class.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlLUsuario() As Label
            Dim control As New Label()
            LUsuario = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LUsuario"
            control.CssClass = "Labels"
            Return control
        End Function

        ''' <summary>
        ''' Controls(8), shown next to "Razon Social" in the inner table.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlLRazonSocial() As Label
            Dim control As New Label()
            LRazonSocial = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LRazonSocial"
            control.Font.Bold = True
            Return control
        End Function

        ''' <summary>
        ''' Controls(9), shown next to "Siglas".
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlLSiglas() As Label
            Dim control As New Label()
            LSiglas = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LSiglas"
            control.Font.Bold = True
            Return control
        End Function

        ''' <summary>
        ''' Controls(10), shown next to "RFC".
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlLRFC() As Label
            Dim control As New Label()
            LRFC = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LRFC"
            control.Font.Bold = True
            Return control
        End Function

        ''' <summary>
        ''' Controls(11). It is rendered just before a resource slice that supplies the markup that
        ''' follows.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlLClavePemex() As Label
            Dim control As New Label()
            LClavePemex = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LClavePemex"
            control.Font.Bold = True
            Return control
        End Function

        ''' <summary>
        ''' Controls(12). It is one of four labels set to FontUnit.Medium, along with LTanque,
        ''' LVolumenRecepcion and LFechaRecepcion.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlLProducto() As Label
            Dim control As New Label()
            LProducto = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LProducto"
            control.Font.Bold = True
            control.Font.Size = FontUnit.Medium
            Return control
        End Function

        ''' <summary>
        ''' Controls(13), placed in the cell after the "Tanque" heading.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlLTanque() As Label
            Dim control As New Label()
            LTanque = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LTanque"
            control.Font.Bold = True
            control.Font.Size = FontUnit.Medium
            Return control
        End Function

        ''' <summary>
        ''' Controls(14), rendered inside STRONG and followed by the "Litros" unit text.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlLVolumenRecepcion() As Label
            Dim control As New Label()
            LVolumenRecepcion = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LVolumenRecepcion"
            control.Font.Bold = True
            control.Font.Size = FontUnit.Medium
            Return control
        End Function

        ''' <summary>
        ''' Controls(15), placed after the "Fecha Recepción" heading.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlLFechaRecepcion() As Label
            Dim control As New Label()
            LFechaRecepcion = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LFechaRecepcion"
            control.Font.Bold = True
            control.Font.Size = FontUnit.Medium
            Return control
        End Function

        ''' <summary>
        ''' Controls(16). It is rendered directly after a resource slice, so the markup before it is
        ''' not visible in RenderForma.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlLTerminalAlmacenamiento() As Label
            Dim control As New Label()
            LTerminalAlmacenamiento = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LTerminalAlmacenamiento"
            control.Font.Bold = True
            Return control
        End Function

        ''' <summary>
        ''' Controls(17), beside "Fecha Documento".
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlLFechaDocumento() As Label
            Dim control As New Label()
            LFechaDocumento = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LFechaDocumento"
            control.Font.Bold = True
            Return control
        End Function

        ''' <summary>
        ''' Controls(18), beside "Tipo Documento".
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlLTipoDocumento() As Label
            Dim control As New Label()
            LTipoDocumento = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LTipoDocumento"
            control.Font.Bold = True
            Return control
        End Function

        ''' <summary>
        ''' Controls(19), wrapped in STRONG beside "Folio Documento".
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlLFolioDocumento() As Label
            Dim control As New Label()
            LFolioDocumento = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LFolioDocumento"
            control.Font.Bold = True
            Return control
        End Function

        ''' <summary>
        ''' Controls(20), followed by "Litros".
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlLVolumenDocumentado() As Label
            Dim control As New Label()
            LVolumenDocumentado = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LVolumenDocumentado"
            control.Font.Bold = True
            Return control
        End Function

        ''' <summary>
        ''' Controls(21), beside "Temperatura".
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlLTemperaturaFinal() As Label
            Dim control As New Label()
            LTemperaturaFinal = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LTemperaturaFinal"
            control.Font.Bold = True
            Return control
        End Function

        ''' <summary>
        ''' Controls(22). It is rendered right after a resource slice written in non-ASCII mode.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlLCapacidad() As Label
            Dim control As New Label()
            LCapacidad = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LCapacidad"
            control.Font.Bold = True
            Return control
        End Function

        ''' <summary>
        ''' Controls(23). This builder sets no ImageUrl, so the image source is not fixed here.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlImgProducto() As Image
            Dim control As New Image()
            ImgProducto = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "ImgProducto"
            Return control
        End Function

        ''' <summary>
        ''' Controls(24). It is followed by the literal "&amp;nbsp;Inicial" in the same cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlLDescProducto() As Label
            Dim control As New Label()
            LDescProducto = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LDescProducto"
            Return control
        End Function

        ''' <summary>
        ''' Controls(25), placed in a right-aligned cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlLVolumenInicial() As Label
            Dim control As New Label()
            LVolumenInicial = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LVolumenInicial"
            control.Font.Bold = True
            Return control
        End Function

        ''' <summary>
        ''' Controls(26), the first cell of the "Final" row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlImgProducto2() As Image
            Dim control As New Image()
            ImgProducto2 = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "ImgProducto2"
            Return control
        End Function

        ''' <summary>
        ''' Controls(27). It is followed by the literal "&amp;nbsp;Final".
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlLDescProducto2() As Label
            Dim control As New Label()
            LDescProducto2 = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LDescProducto2"
            Return control
        End Function

        ''' <summary>
        ''' Controls(28), right-aligned in the "Final" row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlLVolumenFinal() As Label
            Dim control As New Label()
            LVolumenFinal = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LVolumenFinal"
            control.Font.Bold = True
            Return control
        End Function

        ''' <summary>
        ''' Controls(29), the first cell of the "Fondaje" row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlImgFondaje() As Image
            Dim control As New Image()
            ImgFondaje = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "ImgFondaje"
            Return control
        End Function

        ''' <summary>
        ''' Controls(30), right-aligned after the "Fondaje" text.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlLFondaje() As Label
            Dim control As New Label()
            LFondaje = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LFondaje"
            control.Font.Bold = True
            Return control
        End Function

        ''' <summary>
        ''' Controls(31). It is rendered in a centred cell outside the inner table, after that table
        ''' closes.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlImgVolumenInicial() As Image
            Dim control As New Image()
            ImgVolumenInicial = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "ImgVolumenInicial"
            Return control
        End Function

        ''' <summary>
        ''' Controls(32), in the centred cell next to Controls(31).
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlImgVolumenFinal() As Image
            Dim control As New Image()
            ImgVolumenFinal = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "ImgVolumenFinal"
            Return control
        End Function

        ''' <summary>
        ''' Controls(33). An ImageButton submits the form when clicked. No click handler is attached
        ''' in this builder.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlBtnAtras() As ImageButton
            Dim control As New ImageButton()
            BtnAtras = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "BtnAtras"
            ' A root-relative URL that starts at /covesR, not an app-relative "~" path, so it
            ' resolves only where the site serves that folder.
            control.ImageUrl = "/covesR/design/anterior.jpg"
            Return control
        End Function

        ''' <summary>
        ''' Controls(34), the last child of the form. The final resource slice in RenderForma
        ''' follows it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlBtnSiguiente() As ImageButton
            Dim control As New ImageButton()
            BtnSiguiente = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "BtnSiguiente"
            ' Root-relative like the back button's image.
            control.ImageUrl = "/covesR/design/siguiente.jpg"
            Return control
        End Function

        ''' <summary>
        ''' The order of the AddParsedSubObject calls below fixes each child's index in Controls.
        ''' RenderForma addresses the children only by those indices, so inserting, removing or
        ''' reordering a call shifts every later index and misplaces the layout.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlforma() As HtmlForm
            Dim control As New HtmlForm()
            forma = control
            control.ID = "forma"
            ' The script text written in RenderForma calls document.forma.submit(), which relies
            ' on this form name.
            control.Name = "forma"
            ' Buttons inside the form send their post-back as a POST to the page.
            control.Method = "post"
            Dim parser As IParserAccessor = control
            parser.AddParsedSubObject(BuildControlTitulo())
            parser.AddParsedSubObject(BuildControlCNumRecepcion())
            parser.AddParsedSubObject(BuildControlCNumRecepcionAnterior())
            parser.AddParsedSubObject(BuildControlCNumRecepcionSiguiente())
            parser.AddParsedSubObject(BuildControlCCapacidad())
            parser.AddParsedSubObject(BuildControlCVolumenFondaje())
            parser.AddParsedSubObject(BuildControlCProducto())
            parser.AddParsedSubObject(BuildControlLUsuario())
            parser.AddParsedSubObject(BuildControlLRazonSocial())
            parser.AddParsedSubObject(BuildControlLSiglas())
            parser.AddParsedSubObject(BuildControlLRFC())
            parser.AddParsedSubObject(BuildControlLClavePemex())
            parser.AddParsedSubObject(BuildControlLProducto())
            parser.AddParsedSubObject(BuildControlLTanque())
            parser.AddParsedSubObject(BuildControlLVolumenRecepcion())
            parser.AddParsedSubObject(BuildControlLFechaRecepcion())
            parser.AddParsedSubObject(BuildControlLTerminalAlmacenamiento())
            parser.AddParsedSubObject(BuildControlLFechaDocumento())
            parser.AddParsedSubObject(BuildControlLTipoDocumento())
            parser.AddParsedSubObject(BuildControlLFolioDocumento())
            parser.AddParsedSubObject(BuildControlLVolumenDocumentado())
            parser.AddParsedSubObject(BuildControlLTemperaturaFinal())
            parser.AddParsedSubObject(BuildControlLCapacidad())
            parser.AddParsedSubObject(BuildControlImgProducto())
            parser.AddParsedSubObject(BuildControlLDescProducto())
            parser.AddParsedSubObject(BuildControlLVolumenInicial())
            parser.AddParsedSubObject(BuildControlImgProducto2())
            parser.AddParsedSubObject(BuildControlLDescProducto2())
            parser.AddParsedSubObject(BuildControlLVolumenFinal())
            parser.AddParsedSubObject(BuildControlImgFondaje())
            parser.AddParsedSubObject(BuildControlLFondaje())
            parser.AddParsedSubObject(BuildControlImgVolumenInicial())
            parser.AddParsedSubObject(BuildControlImgVolumenFinal())
            parser.AddParsedSubObject(BuildControlBtnAtras())
            parser.AddParsedSubObject(BuildControlBtnSiguiente())
            ' The delegate replaces default child rendering. The form tag is still written by
            ' HtmlForm, but children appear only where RenderForma calls RenderControl, and a
            ' child it never renders is left out.
            control.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderForma))
            Return control
        End Function

        ''' <summary>
        ''' Writes the form's inner markup as literal table HTML, resource slices and child
        ''' controls, picked by fixed index from parameterContainer, which is the form itself. The
        ''' table structure is split between these literals and the resource slices, so a change to
        ''' one side must still match the other.
        ''' </summary>
        Private Sub RenderForma(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
            ' Request(name) searches query string, form, cookies and server variables in turn. An
            ' absent value encodes to nothing, which leaves value="".
            writer.Write(vbCrLf & StrDup(3, vbTab))
            writer.Write("<input type=""hidden"" name=""CSobreNombre"" value=""")
            ' Attribute encoding escapes quotes, ampersands and angle brackets in the echoed
            ' value, so it cannot close the value attribute.
            writer.Write(HttpUtility.HtmlAttributeEncode(Request("CSobreNombre")))
            writer.Write(""" /> " & vbCrLf & "<input type=""hidden"" name=""CClave"" value=""")
            writer.Write(HttpUtility.HtmlAttributeEncode(Request("CClave")))
            writer.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""NumEs"" value=""")
            writer.Write(HttpUtility.HtmlAttributeEncode(Request("NumEs")))
            writer.Write(""" />" & vbCrLf)
            ' The comparison is late-bound on a session Object. A missing key is Nothing, which
            ' converts to 0, so it takes this branch, while a stored 5 does not. A non-numeric
            ' string would fail the conversion and throw.
            If Session("Usuario_COVES") <= 0 Then
                Me.WriteUTF8ResourceString(writer, 6694, 729, True)
                ' The session value is written as-is and followed immediately by the text
                ' "&Bandera=1", so the two together make up one string inside the script.
                writer.Write(Session("Action"))
                writer.Write("&Bandera=1""" & vbTab & vbCrLf & StrDup(2, vbTab) & "document.forma.submit();" & StrDup(2, vbTab) & vbCrLf & vbTab & "}" & vbCrLf & vbTab & "else" & vbCrLf & vbTab & "{" & vbCrLf & StrDup(2, vbTab) & "location='/covesR/comunes/salir.aspx';" & vbCrLf & vbTab & "}*/" & vbCrLf & vbTab & "</script>" & vbCrLf)
            End If
            ' Opens the outer table. Its first row holds only the title, Controls(0).
            writer.Write(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">")
            parameterContainer.Controls(0).RenderControl(writer)
            ' Indices 1 to 6 are the invisible text boxes. RenderControl writes nothing for them,
            ' so this cell is empty in the output.
            writer.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>")
            parameterContainer.Controls(1).RenderControl(writer)
            parameterContainer.Controls(2).RenderControl(writer)
            parameterContainer.Controls(3).RenderControl(writer)
            parameterContainer.Controls(4).RenderControl(writer)
            parameterContainer.Controls(5).RenderControl(writer)
            parameterContainer.Controls(6).RenderControl(writer)
            ' Starts the blue header row with the "Recepciones" caption and the user cell that
            ' holds Controls(7).
            writer.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf & StrDup(7, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & StrDup(8, vbTab) & "<td>Recepciones</td>" & vbCrLf & StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(9, vbTab))
            parameterContainer.Controls(7).RenderControl(writer)
            ' Opens the inner table T1 with the company fields: a row with Controls(8) and (9),
            ' then a row with Controls(10) and (11).
            writer.Write("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "<tr>" & vbCrLf & StrDup(8, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(9, vbTab) & "<table class=""TablaAncha"" id=""T1"" align=""center"">" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Razon Social</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            parameterContainer.Controls(8).RenderControl(writer)
            writer.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>Siglas</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>")
            parameterContainer.Controls(9).RenderControl(writer)
            writer.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<td>RFC</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            parameterContainer.Controls(10).RenderControl(writer)
            writer.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>Cliente Pemex</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>")
            parameterContainer.Controls(11).RenderControl(writer)
            ' The resource slice at offset 7423, length 661, is written in ASCII-only mode. It
            ' supplies all markup between Controls(11) and Controls(12), so the structure of that
            ' stretch is not visible in this method.
            Me.WriteUTF8ResourceString(writer, 7423, 661, True)
            parameterContainer.Controls(12).RenderControl(writer)
            writer.Write("</TD>" & vbCrLf & StrDup(14, vbTab) & "<td width=""25%""><FONT size=""4""><STRONG>Tanque</STRONG></FONT></td>" & vbCrLf & StrDup(14, vbTab) & "<td width=""25%"">")
            parameterContainer.Controls(13).RenderControl(writer)
            writer.Write("</td>" & vbCrLf & StrDup(13, vbTab) & "</TR>" & vbCrLf & StrDup(13, vbTab) & "<TR>" & vbCrLf & StrDup(14, vbTab) & "<td><STRONG><FONT size=""4"">Volumen Recepción</FONT></STRONG></td>" & vbCrLf & StrDup(14, vbTab) & "<td><STRONG>")
            parameterContainer.Controls(14).RenderControl(writer)
            writer.Write("<FONT size=""4"">&nbsp;<STRONG>Litros</STRONG></FONT></STRONG></td>" & vbCrLf & StrDup(14, vbTab) & "<td><FONT size=""4""><STRONG>Fecha Recepción</STRONG></FONT></td>" & vbCrLf & StrDup(14, vbTab) & "<td>")
            parameterContainer.Controls(15).RenderControl(writer)
            ' Another resource slice, at offset 8084, length 328, separates the reception date
            ' from the terminal label.
            Me.WriteUTF8ResourceString(writer, 8084, 328, True)
            parameterContainer.Controls(16).RenderControl(writer)
            writer.Write("</TD>" & vbCrLf & StrDup(17, vbTab) & "<td>Fecha Documento</td>" & vbCrLf & StrDup(17, vbTab) & "<td>")
            parameterContainer.Controls(17).RenderControl(writer)
            writer.Write("</td>" & vbCrLf & StrDup(17, vbTab) & "<td>Tipo Documento</td>" & vbCrLf & StrDup(17, vbTab) & "<td>")
            parameterContainer.Controls(18).RenderControl(writer)
            writer.Write("</td>" & vbCrLf & StrDup(16, vbTab) & "</tr>" & vbCrLf & StrDup(16, vbTab) & "<TR>" & vbCrLf & StrDup(17, vbTab) & "<td>Folio Documento</td>" & vbCrLf & StrDup(17, vbTab) & "<td><STRONG>")
            parameterContainer.Controls(19).RenderControl(writer)
            writer.Write("</STRONG></td>" & vbCrLf & StrDup(17, vbTab) & "<td>Volumen Documentado</td>" & vbCrLf & StrDup(17, vbTab) & "<td>")
            parameterContainer.Controls(20).RenderControl(writer)
            writer.Write("&nbsp;<STRONG>Litros</STRONG></td>" & vbCrLf & StrDup(17, vbTab) & "<td>Temperatura</td>" & vbCrLf & StrDup(17, vbTab) & "<td>")
            parameterContainer.Controls(21).RenderControl(writer)
            ' The last argument is False, so this slice is decoded as UTF-8 rather than copied as
            ' ASCII, because it contains non-ASCII characters.
            Me.WriteUTF8ResourceString(writer, 8412, 544, False)
            parameterContainer.Controls(22).RenderControl(writer)
            writer.Write("</td>" & vbCrLf & StrDup(16, vbTab) & "</tr>" & vbCrLf & StrDup(16, vbTab) & "<tr>" & vbCrLf & StrDup(17, vbTab) & "<td>")
            ' The next three rows follow one pattern: an image, a description label with a word
            ' after it, then a right-aligned value.
            parameterContainer.Controls(23).RenderControl(writer)
            writer.Write("</td>" & vbCrLf & StrDup(17, vbTab) & "<td>")
            parameterContainer.Controls(24).RenderControl(writer)
            writer.Write("&nbsp;Inicial</td>" & vbCrLf & StrDup(17, vbTab) & "<td align=""right"">")
            parameterContainer.Controls(25).RenderControl(writer)
            writer.Write("</td>" & vbCrLf & StrDup(16, vbTab) & "</tr>" & vbCrLf & StrDup(16, vbTab) & "<tr>" & vbCrLf & StrDup(17, vbTab) & "<td>")
            parameterContainer.Controls(26).RenderControl(writer)
            writer.Write("</td>" & vbCrLf & StrDup(17, vbTab) & "<td>")
            parameterContainer.Controls(27).RenderControl(writer)
            writer.Write("&nbsp;Final&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & StrDup(17, vbTab) & "<td align=""right"">")
            parameterContainer.Controls(28).RenderControl(writer)
            writer.Write("</td>" & vbCrLf & StrDup(16, vbTab) & "</tr>" & vbCrLf & StrDup(16, vbTab) & "<tr>" & vbCrLf & StrDup(17, vbTab) & "<td>")
            parameterContainer.Controls(29).RenderControl(writer)
            writer.Write("</td>" & vbCrLf & StrDup(17, vbTab) & "<td>Fondaje</td>" & vbCrLf & StrDup(17, vbTab) & "<td align=""right"">")
            parameterContainer.Controls(30).RenderControl(writer)
            ' Closes the inner details table, then places Controls(31) and Controls(32) in two
            ' centred cells beside it.
            writer.Write("</td>" & vbCrLf & StrDup(16, vbTab) & "</tr>" & vbCrLf & StrDup(15, vbTab) & "</table>" & vbCrLf & StrDup(14, vbTab) & "</td>" & vbCrLf & StrDup(14, vbTab) & "<td align=""middle"">")
            parameterContainer.Controls(31).RenderControl(writer)
            writer.Write("</td>" & vbCrLf & StrDup(14, vbTab) & "<td align=""middle"">")
            parameterContainer.Controls(32).RenderControl(writer)
            ' A spacer row spanning four columns comes before the row holding the back and next
            ' buttons.
            writer.Write("</td>" & vbCrLf & StrDup(13, vbTab) & "</TR>" & vbCrLf & StrDup(13, vbTab) & "<TR>" & vbCrLf & StrDup(14, vbTab) & "<td colSpan=""4"">&nbsp;</td>" & vbCrLf & StrDup(13, vbTab) & "</TR>" & vbCrLf & StrDup(13, vbTab) & "<TR>" & vbCrLf & StrDup(14, vbTab) & "<td align=""middle"">&nbsp;")
            parameterContainer.Controls(33).RenderControl(writer)
            writer.Write("</td>" & vbCrLf & StrDup(14, vbTab) & "<td align=""middle"">&nbsp;")
            parameterContainer.Controls(34).RenderControl(writer)
            ' The closing slice at offset 8956, length 974, ends the markup opened above. Nothing
            ' is written after the last button except this slice.
            Me.WriteUTF8ResourceString(writer, 8956, 974, True)
        End Sub

        ''' <summary>
        ''' Culture is initialised before any control is built. The form is then added as the page's
        ''' only parsed child, so RenderPagina can reach it as Controls(0).
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub BuildControlTree(ByVal ctrl As tanques_recepciones_recepcion_aspx)
            InitializeCulture()
            Dim form As HtmlForm = BuildControlforma()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(form)
            ' The page's own output comes entirely from RenderPagina, which writes the html, head
            ' and body around the form.
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderPagina))
        End Sub

        ''' <summary>
        ''' Writes the page head and a script menu. Menu entries are turned on by option codes read
        ''' for the session user, and some entries also depend on a pump count. It then writes the
        ''' body and renders the form.
        ''' </summary>
        Private Sub RenderPagina(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
            writer.Write(vbCrLf & "<html>" & vbCrLf & vbTab & "<head>" & vbCrLf & StrDup(2, vbTab) & "<LINK href=""/covesR/css/Estilo1.css"" rel=""stylesheet""></LINK>" & vbCrLf & StrDup(2, vbTab))
            writer.Write("<title>.:Control Volumetrico:.</title>")
            ' The resource slice at offset 9930, length 337, follows the title before the database
            ' work begins.
            Me.WriteUTF8ResourceString(writer, 9930, 337, True)

            Dim Comando As SqlCommand
            Dim Conexion As SqlConnection = Nothing
            Comando = New SqlCommand()
            ' Stays 0 when the session user is not numeric or the query returns no rows. In that
            ' case the Autoservicio test below depends only on its flag.
            Dim PumpNumberEnabler As Integer
            Dim Lector As SqlDataReader = Nothing
            Dim Consulta As String
            ' The connection string is read from application state under the key "Conexion".
            Dim CadenaConexion As String = CStr(Application("Conexion"))
            Consulta = ""
            ' Every flag starts False and is set True only by a matching option row. A user with
            ' no rows keeps them all False and sees only the menu entries written unconditionally.
            Dim Opcion11 As Boolean = False
            Dim Opcion12 As Boolean = False
            Dim Opcion13 As Boolean = False
            Dim Opcion14 As Boolean = False
            Dim Opcion41 As Boolean = False
            Dim Opcion42 As Boolean = False
            Dim OpcionUsuarios As Boolean = False
            Dim Opcion69 As Boolean = False
            Dim Opcion53 As Boolean = False
            Dim OpcionCambioPrecios As Boolean = False
            Dim Opcion71 As Boolean = False
            Dim Opcion73 As Boolean = False
            Dim Opcion51 As Boolean = False
            Dim OpcionBitacora As Boolean = False
            Dim OpcionActivacion As Boolean = False
            Dim Opcion101 As Boolean = False
            Dim OpcionAutoservicio As Boolean = False
            Dim OpcionReportesGenerales As Boolean = False
            Dim OpcionReportesPersonalizados As Boolean = False
            Dim OpcionExistencias As Boolean = False
            Dim OpcionRecepciones As Boolean = False
            Dim OpcionEstadoDispensarios As Boolean = False
            Dim OpcionCapturarRecepciones As Boolean = False
            Dim OpcionRecepcionManual As Boolean = False

            ' The query runs only for a numeric session value. A missing or non-numeric value
            ' skips the database entirely.
            If IsNumeric(Session("Usuario_COVES")) Then
                Conexion = New SqlConnection(CadenaConexion)
                Try
                Conexion.Open()
                Comando.Connection = Conexion
                ' Each returned row is one option code granted to the user. The inner Count(*)
                ' gives the number of TPosCarga rows with PumpNumberEnabler above 0 and repeats
                ' the same value on every row. The WHERE test on a TOpcionesCovesAut column drops
                ' unmatched rows, so the outer join behaves as an inner join.
                Consulta = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) From TUsuariosCoves left outer join TOpcionesCovesAut on TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves Where TOpcionesCovesAut.NumUsuarioCoves = @NumUsuarioCoves"
                Comando.CommandText = Consulta
                ' AddWithValue takes the parameter type from the runtime type of the session
                ' object.
                Comando.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES"))
                Lector = Comando.ExecuteReader()
                While Lector.Read()
                    ' This is overwritten on every row, but the subquery returns the same count
                    ' each time, so the last value equals the first.
                    PumpNumberEnabler = CInt(Lector("PumpNumberEnabler"))
                    ' A late-bound comparison of an Object with string literals. A numeric column
                    ' value such as 11 is compared numerically with "11" and still matches. Codes
                    ' not listed fall through silently, and duplicate rows only set the same flag
                    ' again.
                    Select Case Lector("opcion")
                        Case "11"
                            Opcion11 = True
                        Case "12"
                            Opcion12 = True
                        Case "13"
                            Opcion13 = True
                        Case "14"
                            Opcion14 = True
                        Case "41"
                            Opcion41 = True
                        Case "42"
                            Opcion42 = True
                        Case "43"
                            ' Code 43 drives OpcionUsuarios, and several codes map to flags named
                            ' after the menu entry they unlock rather than the number. This Select
                            ' is the only place that links codes to flags.
                            OpcionUsuarios = True
                        Case "51"
                            Opcion51 = True
                        Case "53"
                            Opcion53 = True
                        Case "55"
                            OpcionCambioPrecios = True
                        Case "57"
                            OpcionReportesGenerales = True
                        Case "63"
                            OpcionReportesPersonalizados = True
                        Case "67"
                            OpcionAutoservicio = True
                        Case "69"
                            Opcion69 = True
                        Case "71"
                            Opcion71 = True
                        Case "73"
                            Opcion73 = True
                        Case "91"
                            OpcionBitacora = True
                        Case "101"
                            Opcion101 = True
                        Case "103"
                            OpcionExistencias = True
                        Case "105"
                            OpcionRecepciones = True
                        Case "107"
                            OpcionEstadoDispensarios = True
                        Case "109"
                            OpcionRecepcionManual = True
                        Case "110"
                            OpcionCapturarRecepciones = True
                        Case "120"
                            OpcionActivacion = True
                    End Select
                End While
                Finally
                    ' The reader is closed before the connection. The Finally block also runs when
                    ' Open or the query throws, and Lector is still Nothing if the reader was
                    ' never created. The exception then propagates after part of the page has
                    ' already been written.
                    If Lector IsNot Nothing Then Lector.Close()
                    Conexion.Close()
                    Comando.Dispose()
                End Try
            End If

            ' The resource slice at offset 10267, length 2180, begins the menu script that the aI
            ' entries below are added to.
            Me.WriteUTF8ResourceString(writer, 10267, 2180, True)
            ' And evaluates both sides. The entry appears only when no pump reports
            ' PumpNumberEnabler above 0 and code 67 is granted. For example, a count of 3 hides it
            ' even with the option.
            If PumpNumberEnabler = 0 And OpcionAutoservicio Then
                writer.Write(vbCrLf & "aI(""showmenu=Autoservicio;text=Autoservicio;"");" & vbCrLf)
            End If
            ' A non-ASCII resource slice sits between the Autoservicio entry and the tank entries.
            Me.WriteUTF8ResourceString(writer, 12447, 274, False)
            If OpcionExistencias Then
                writer.Write(vbCrLf & "aI(""text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;"");" & vbCrLf & "aI(""text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;"");" & vbCrLf)
            End If
            If OpcionRecepciones Then
                writer.Write(vbCrLf & "aI(""text=Recepciones;url=/covesR/tanques/recepciones/recepcion.aspx;"");" & vbCrLf)
            End If
            ' The separator, "Cerrar Session" and "Salir" entries are written for every user. The
            ' same string then closes the current menu block and starts the "Reportes" menu
            ' definition.
            writer.Write(vbCrLf & "aI(""text=---------;url=;"");" & vbCrLf & "aI(""text=Cerrar Session;url=/covesR/coves.aspx?abandon=1;"");" & vbCrLf & "aI(""text=Salir;url=/covesR/comunes/salir.asp;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Reportes"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If OpcionReportesGenerales Then
                writer.Write(vbCrLf & "aI(""text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;"");" & vbCrLf)
            End If
            ' The same flag adds a second entry in a later menu at the check below, pointing to a
            ' different page.
            If OpcionReportesPersonalizados Then
                writer.Write(vbCrLf & "aI(""text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf)
            End If
            ' The slice at offset 12721, length 361, closes the reports menu and opens the next
            ' one.
            Me.WriteUTF8ResourceString(writer, 12721, 361, True)
            If OpcionCapturarRecepciones Then
                writer.Write(vbCrLf & "aI(""text=Capturar Recepciones;url=/covesR/tanques/adminrecepciones/admin_recep.aspx;"");" & vbCrLf)
            End If
            If OpcionCambioPrecios Then
                writer.Write(vbCrLf & "aI(""text=Cambio de Precios;url=/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx;"");" & vbCrLf)
            End If
            If OpcionUsuarios Then
                writer.Write(vbCrLf & "aI(""text=Usuarios;url=/covesR/usuarios/listar_usuarios.aspx;"");" & vbCrLf)
            End If
            If OpcionBitacora Then
                writer.Write(vbCrLf & "aI(""text=Registro Bitacora;url=/covesR/gasolinera/registrobitacora/reg_bitacora.aspx;"");" & vbCrLf)
            End If
            ' The slice at offset 13082, length 268, starts the block that holds the
            ' manual-reception entry.
            Me.WriteUTF8ResourceString(writer, 13082, 268, True)
            If OpcionRecepcionManual Then
                writer.Write(vbCrLf & "aI(""text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;"");" & vbCrLf)
            End If
            If OpcionReportesPersonalizados Then
                writer.Write(vbCrLf & "aI(""text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;"");" & vbCrLf)
            End If
            ' OpcionBitacora gates a whole block here, not only its own entry. The activation
            ' entry needs both flags, so a user with code 120 but not code 91 sees neither that
            ' entry nor the "Estacion de Servicio" submenu link.
            If OpcionBitacora Then
                Me.WriteUTF8ResourceString(writer, 13350, 530, True)
                If OpcionActivacion Then
                    writer.Write(vbCrLf & "aI(""text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;"");" & vbCrLf)
                End If
                writer.Write(vbCrLf & "aI(""showmenu=estacion;text=Estacion de Servicio;"");" & vbCrLf)
            End If
            ' The slice at offset 13880, length 1242, precedes the dispensary-state entry.
            Me.WriteUTF8ResourceString(writer, 13880, 1242, True)
            If OpcionEstadoDispensarios Then
                writer.Write(vbCrLf & "aI(""text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;"");" & vbCrLf & vbTab)
            End If
            ' The slice at offset 15122, length 285, finishes the menu definitions before the menu
            ' script file is loaded.
            Me.WriteUTF8ResourceString(writer, 15122, 285, True)
            ' The menu script file is included after all menu definitions have been written. The
            ' refresh function reloads the page with reload(false), which can use the cached copy.
            writer.Write(vbCrLf & StrDup(2, vbTab) & "<SCRIPT language=""JavaScript"" src=""/covesR/js/MenuArriba/mmenu.js""></SCRIPT>" & vbCrLf & StrDup(2, vbTab) & "<script>" & vbCrLf & StrDup(2, vbTab) & "function refresh()" & vbCrLf & StrDup(2, vbTab) & "{" & vbCrLf & StrDup(3, vbTab) & "window.location.reload( false );" & vbCrLf & StrDup(2, vbTab) & "}" & vbCrLf & vbCrLf & StrDup(2, vbTab) & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & vbCrLf & StrDup(2, vbTab))
            ' The logo div is absolutely positioned at 60px from the top, so it sits over the page
            ' regardless of where the form flows.
            writer.Write("<br>" & vbCrLf & "<br>" & vbCrLf & "<br>" & vbCrLf & "<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 60px""><img src=""/covesR/design/coves.gif"" width=""130""></div>")
            ' This is the form added in BuildControlTree. Its contents come from RenderForma.
            parameterContainer.Controls(0).RenderControl(writer)
            ' The tank image is absolutely positioned at fixed pixel offsets after the form, and
            ' then the document is closed.
            writer.Write(vbCrLf & StrDup(2, vbTab) & "<div style=""POSITION: absolute; TOP: 385px; LEFT: 317px""><IMG src=""/covesR/design/tanquearriba.gif"" border=""0"" width=""626"" height=""263""></div>" & vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        ''' <summary>
        ''' The order matters. The resource pointer is set before the tree is built so both render
        ''' delegates can read slices from it, and the dependencies are attached once the tree
        ''' exists.
        ''' </summary>
        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(stringResource, 0)
            BuildControlTree(Me)
            AddWrappedFileDependencies(fileDependencies)
            ' Turns on request validation. Suspicious markup in form, query string or cookie
            ' values then raises an exception when a value is first read, for example by the
            ' Request lookups in RenderForma.
            Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a fixed value that the page framework uses to tie view state to this page type.
        ''' Changing it makes view state posted from earlier pages fail validation.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 2069943239
        End Function

        ''' <summary>
        ''' Starts the request through the AspCompat path that AspCompatMode in the constructor
        ''' requires, so page processing runs on a single-threaded apartment thread.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As AsyncCallback, ByVal data As Object) As IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
            Return AspCompatBeginProcessRequest(context, cb, data)
        End Function

        <DebuggerNonUserCode()>
        Public Overridable Sub EndProcessRequest(ByVal ar As IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
            ' Completes the AspCompat request begun above. It must receive the IAsyncResult
            ' returned by BeginProcessRequest.
            AspCompatEndProcessRequest(ar)
        End Sub

        ''' <summary>
        ''' The synchronous entry point only forwards to the base page. It is used when the runtime
        ''' calls the handler synchronously instead of through the begin/end pair.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
