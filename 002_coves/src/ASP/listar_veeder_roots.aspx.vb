' Builds and renders a page that lists tank telemetry consoles in a grid, with a top menu filtered
' by the signed-in user's permissions. The constructor loads the page's string resource and file
' dependencies once into shared fields. FrameworkInitialize then builds the control tree: a posted
' form holding a message box, a title, hidden text boxes, a user label, the console grid and an
' add button. It also wires two render delegates. RenderPage writes the head, queries the user's
' granted options to decide which menu entries to emit, and then renders the form. RenderForma
' lays out the form's children by their position in the form's Controls collection, so the build
' order and the render indices must stay in step.
Imports coves
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Partial Public Class veeder_root_listar_veeder_roots_aspx
        Inherits Global.coves.veeder_root_listar_veeder_roots
        Implements System.Web.IHttpAsyncHandler

        ''' <summary>
        ''' Shared by every instance of this page in the application domain; once it is True, later
        ''' constructors skip the resource and dependency loading and reuse the two shared fields
        ''' below.
        ''' </summary>
        Private Shared initialized As Boolean
        ''' <summary>
        ''' Holds the resource block read on first construction; FrameworkInitialize points each
        ''' instance at it so WriteUTF8ResourceString can copy slices of it by offset and length
        ''' during rendering.
        ''' </summary>
        Private Shared stringResource As Object
        ''' <summary>
        ''' Wrapped list of the files this page depends on, built once and attached to every
        ''' instance in FrameworkInitialize.
        ''' </summary>
        Private Shared fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            ' Set on every construction, before the one-time block, because each instance needs
            ' its own virtual path.
            Me.AppRelativeVirtualPath = "~/veeder-root/listar_veeder_roots.aspx"
            ' Only the first instance does this work; any later one finds initialized already
            ' True.
            If Not initialized Then
                stringResource = Me.ReadStringResource()
                ' Declaring the upper bound as 5 gives six slots, indices 0 through 5, one per
                ' dependency listed below.
                Dim dependencies(5) As String
                dependencies(0) = "~/veeder-root/listar_veeder_roots.aspx"
                dependencies(1) = "~/veeder-root/listar_veeder_roots.aspx.vb"
                dependencies(2) = "~/comunes/title.asp"
                dependencies(3) = "~/comunes/menu_arriba.aspx"
                dependencies(4) = "~/comunes/arriba.asp"
                dependencies(5) = "~/comunes/session_coves.asp"
                fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
            ' ScriptTimeout is measured in seconds and is set on the server object, so this very
            ' large value effectively stops long requests from timing out.
            Me.Server.ScriptTimeout = 30000000
            ' Makes the request run through the ASP-compatible path used by BeginProcessRequest
            ' and EndProcessRequest below.
            Me.AspCompatMode = True
        End Sub

        ''' <summary>
        ''' Returning False turns off automatic wiring of handlers by method name, so page events
        ''' fire only for handlers attached explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function BuildControlMensaje() As BunnyBear.msgBox
            ' Each builder follows the same order: create the control, store it in the page field
            ' so other code can reach it, apply the skin, then set the ID.
            Dim ctrl As New BunnyBear.msgBox()
            ' The field is assigned before anything else so it refers to this exact instance once
            ' the control is added to the form.
            Me.Mensaje = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Mensaje"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlTitulo() As Label
            Dim ctrl As New Label()
            Me.Titulo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Titulo"
            ' The literal added here becomes the label's child content, which is what the label
            ' renders as its title text.
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Listado de Consolas de Telemedicion de Tanques"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCNumControladorTanque() As TextBox
            Dim ctrl As New TextBox()
            Me.CNumControladorTanque = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumControladorTanque"
            ' A control with Visible set to False renders no HTML at all, so this box never
            ' reaches the browser; any Text value set on the server persists only through view
            ' state.
            ctrl.Visible = False
            ctrl.Columns = 1
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCDescripcion() As TextBox
            Dim ctrl As New TextBox()
            Me.CDescripcion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CDescripcion"
            ctrl.Visible = False
            ctrl.Columns = 1
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCNumUsuario() As TextBox
            Dim ctrl As New TextBox()
            Me.CNumUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumUsuario"
            ' Hidden like the other C-prefixed boxes, so Columns has no visible effect while
            ' Visible stays False.
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCNumEs() As TextBox
            Dim ctrl As New TextBox()
            Me.CNumEs = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumEs"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlLUsuario() As Label
            Dim ctrl As New Label()
            Me.LUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LUsuario"
            ' Uses the stylesheet class "Labels", taken from the CSS file linked in RenderPage's
            ' head.
            ctrl.CssClass = "Labels"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildControlDatosConsolasItemStyle(ByVal style As TableItemStyle)
            ' Stops text wrapping in every data row of the grid; a column's own ItemStyle can
            ' still add alignment or bolding on top of this.
            style.Wrap = False
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildControlDatosConsolasHeaderStyle(ByVal style As TableItemStyle)
            Dim fontNames(0) As String
            fontNames(0) = "Verdana"
            style.Font.Names = fontNames
            style.Font.Bold = True
            style.Wrap = False
            style.HorizontalAlign = HorizontalAlign.Center
            style.ForeColor = Color.White
            ' Header text is bold white Verdana, centred, on a dark blue background made from RGB
            ' 0, 0, 153.
            style.BackColor = Color.FromArgb(0, 0, 153)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildControlNumControladorTanquesHeaderStyle(ByVal style As TableItemStyle)
            ' Percent widths across the visible columns are Descripcion 35, Puerto 12, Tipo 5,
            ' Modificar 10 and Eliminar 8, which totals 70. That leaves about 30 percent for the
            ' six columns without a width. This column's 10 percent does not count, because the
            ' column is hidden.
            style.Width = New Unit(10.0R, UnitType.Percentage)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildControlNumControladorTanquesItemStyle(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildControlNumControladorTanquesColumn() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "NumControladorTanques"
            column.HeaderText = "No. Consola"
            ' The column is hidden yet still bound, so it keeps cell index 0 in every grid item,
            ' and code can read the console number from there without showing it.
            column.Visible = False
            Me.BuildControlNumControladorTanquesHeaderStyle(column.HeaderStyle)
            Me.BuildControlNumControladorTanquesItemStyle(column.ItemStyle)
            Return column
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildControlDescripcionHeaderStyle(ByVal style As TableItemStyle)
            style.Width = New Unit(35.0R, UnitType.Percentage)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildControlDescripcionItemStyle(ByVal style As TableItemStyle)
            ' Descripcion is the only data column shown in bold, which makes it the main label of
            ' each row.
            style.Font.Bold = True
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildControlDescripcionColumn() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "Descripcion"
            column.HeaderText = "Descripcion"
            Me.BuildControlDescripcionHeaderStyle(column.HeaderStyle)
            Me.BuildControlDescripcionItemStyle(column.ItemStyle)
            Return column
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildControlPuertoHeaderStyle(ByVal style As TableItemStyle)
            style.Width = New Unit(12.0R, UnitType.Percentage)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildControlPuertoItemStyle(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildControlPuertoColumn() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "Puerto"
            column.HeaderText = "Puerto"
            Me.BuildControlPuertoHeaderStyle(column.HeaderStyle)
            Me.BuildControlPuertoItemStyle(column.ItemStyle)
            Return column
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlVelocidadColumn() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "Velocidad"
            ' No header or item style is set here, so this column takes only the grid-wide styles,
            ' which means no wrapping in rows and the blue bold centred header.
            column.HeaderText = "Velocidad"
            Return column
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildControlParidadItemStyle(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildControlParidadColumn() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "Paridad"
            column.HeaderText = "Paridad"
            ' Only the cell alignment is set; the width is left for the browser to share among the
            ' unsized columns.
            Me.BuildControlParidadItemStyle(column.ItemStyle)
            Return column
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlBitsDatosColumn() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "BitsDatos"
            column.HeaderText = "BitsDatos"
            Return column
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlBitsStopColumn() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "BitsStop"
            column.HeaderText = "BitsStop"
            Return column
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlTimeOutRXColumn() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "TimeOutRX"
            column.HeaderText = "TimeOutRX"
            Return column
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlTimeOutTXColumn() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "TimeOutTX"
            column.HeaderText = "TimeOutTX"
            Return column
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildControlTipoHeaderStyle(ByVal style As TableItemStyle)
            style.Width = New Unit(5.0R, UnitType.Percentage)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildControlTipoItemStyle(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildControlTipoColumn() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "Tipo"
            column.HeaderText = "Tipo"
            Me.BuildControlTipoHeaderStyle(column.HeaderStyle)
            Me.BuildControlTipoItemStyle(column.ItemStyle)
            Return column
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildControlModificarHeaderStyle(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
            style.Width = New Unit(10.0R, UnitType.Percentage)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildControlModificarItemStyle(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        ''' <summary>
        ''' A ButtonColumn renders one button per data row carrying the row's item, and pressing it
        ''' raises the grid's command events.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildControlModificarColumn() As ButtonColumn
            Dim column As New ButtonColumn()
            column.Text = "Modificar"
            column.HeaderText = "Modificar"
            ' The command name "Edit" makes the grid raise EditCommand as well as ItemCommand, so
            ' an edit handler receives the pressed row.
            column.CommandName = "Edit"
            Me.BuildControlModificarHeaderStyle(column.HeaderStyle)
            Me.BuildControlModificarItemStyle(column.ItemStyle)
            Return column
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildControlEliminarHeaderStyle(ByVal style As TableItemStyle)
            style.Width = New Unit(8.0R, UnitType.Percentage)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildControlEliminarItemStyle(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildControlEliminarColumn() As ButtonColumn
            Dim column As New ButtonColumn()
            column.Text = "Eliminar"
            column.HeaderText = "Eliminar"
            ' The command name "Delete" makes the grid raise DeleteCommand as well as ItemCommand
            ' for the row whose button was pressed.
            column.CommandName = "Delete"
            Me.BuildControlEliminarHeaderStyle(column.HeaderStyle)
            Me.BuildControlEliminarItemStyle(column.ItemStyle)
            Return column
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildControlDatosConsolasColumns(ByVal columns As DataGridColumnCollection)
            Dim numControladorColumn As BoundColumn = Me.BuildControlNumControladorTanquesColumn()
            columns.Add(numControladorColumn)
            Dim descripcionColumn As BoundColumn = Me.BuildControlDescripcionColumn()
            columns.Add(descripcionColumn)
            Dim puertoColumn As BoundColumn = Me.BuildControlPuertoColumn()
            columns.Add(puertoColumn)
            Dim velocidadColumn As BoundColumn = Me.BuildControlVelocidadColumn()
            columns.Add(velocidadColumn)
            Dim paridadColumn As BoundColumn = Me.BuildControlParidadColumn()
            columns.Add(paridadColumn)
            Dim bitsDatosColumn As BoundColumn = Me.BuildControlBitsDatosColumn()
            columns.Add(bitsDatosColumn)
            Dim bitsStopColumn As BoundColumn = Me.BuildControlBitsStopColumn()
            columns.Add(bitsStopColumn)
            Dim timeOutRXColumn As BoundColumn = Me.BuildControlTimeOutRXColumn()
            columns.Add(timeOutRXColumn)
            Dim timeOutTXColumn As BoundColumn = Me.BuildControlTimeOutTXColumn()
            columns.Add(timeOutTXColumn)
            Dim tipoColumn As BoundColumn = Me.BuildControlTipoColumn()
            columns.Add(tipoColumn)
            Dim modificarColumn As ButtonColumn = Me.BuildControlModificarColumn()
            columns.Add(modificarColumn)
            Dim eliminarColumn As ButtonColumn = Me.BuildControlEliminarColumn()
            columns.Add(eliminarColumn)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildControlDatosConsolasPagerStyle(ByVal style As DataGridPagerStyle)
            ' Numeric page links are shown only when paging is turned on for the grid; this
            ' builder leaves AllowPaging at its default.
            style.Mode = PagerMode.NumericPages
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildControlDatosConsolas() As DataGrid
            Dim ctrl As New DataGrid()
            Me.DatosConsolas = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "DatosConsolas"
            ' A footer row is rendered under the data even though no column sets footer text, so
            ' it shows as an empty styled row.
            ctrl.ShowFooter = True
            ctrl.Width = New Unit(100.0R, UnitType.Percentage)
            ' With automatic columns off, only the twelve columns added below appear; extra fields
            ' in the bound data are ignored, and a DataField missing from the data makes binding
            ' fail.
            ctrl.AutoGenerateColumns = False
            ctrl.Font.Size = FontUnit.XSmall
            Dim fontNames(0) As String
            fontNames(0) = "Verdana"
            ctrl.Font.Names = fontNames
            ctrl.HorizontalAlign = HorizontalAlign.Center
            ' Grid-wide styles are applied before the columns are added; column-level styles then
            ' refine individual columns.
            Me.BuildControlDatosConsolasItemStyle(ctrl.ItemStyle)
            Me.BuildControlDatosConsolasHeaderStyle(ctrl.HeaderStyle)
            Me.BuildControlDatosConsolasColumns(ctrl.Columns)
            Me.BuildControlDatosConsolasPagerStyle(ctrl.PagerStyle)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlBtnAlta() As Button
            Dim ctrl As New Button()
            Me.BtnAlta = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnAlta"
            ctrl.Text = "Agregar Consola"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlforma() As HtmlForm
            Dim ctrl As New HtmlForm()
            Me.forma = ctrl
            ctrl.ID = "forma"
            ctrl.Name = "forma"
            Dim attributes As IAttributeAccessor = ctrl
            ' The submit handler calls subm(), which RenderPage defines as an empty script
            ' function, so submission is not blocked.
            attributes.SetAttribute("onsubmit", "subm();")
            ctrl.Method = "post"
            ' The order of the AddParsedSubObject calls below sets the form's Controls indices: 0
            ' Mensaje, 1 Titulo, 2 CNumControladorTanque, 3 CDescripcion, 4 CNumUsuario, 5 CNumEs,
            ' 6 LUsuario, 7 DatosConsolas and 8 BtnAlta. RenderForma depends on exactly these
            ' positions.
            Dim mensajeControl As BunnyBear.msgBox = Me.BuildControlMensaje()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(mensajeControl)
            Dim tituloControl As Label = Me.BuildControlTitulo()
            parser.AddParsedSubObject(tituloControl)
            Dim numControladorTanqueControl As TextBox = Me.BuildControlCNumControladorTanque()
            parser.AddParsedSubObject(numControladorTanqueControl)
            Dim descripcionControl As TextBox = Me.BuildControlCDescripcion()
            parser.AddParsedSubObject(descripcionControl)
            Dim numUsuarioControl As TextBox = Me.BuildControlCNumUsuario()
            parser.AddParsedSubObject(numUsuarioControl)
            Dim numEsControl As TextBox = Me.BuildControlCNumEs()
            parser.AddParsedSubObject(numEsControl)
            Dim usuarioControl As Label = Me.BuildControlLUsuario()
            parser.AddParsedSubObject(usuarioControl)
            Dim datosConsolasControl As DataGrid = Me.BuildControlDatosConsolas()
            parser.AddParsedSubObject(datosConsolasControl)
            Dim altaControl As Button = Me.BuildControlBtnAlta()
            parser.AddParsedSubObject(altaControl)
            ' From here on the form renders through RenderForma instead of rendering its children
            ' in sequence, so every child shows only where RenderForma explicitly renders it.
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.RenderForma))
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes three hidden inputs echoing request values, an optional script block when no user
        ''' is signed in, and then the children placed inside a centred table. Each child is
        ''' rendered by its position in parameterContainer.Controls.
        ''' </summary>
        Private Sub RenderForma(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
            writer.Write(vbCrLf & vbTab & vbTab & vbTab)
            writer.Write("<input type=""hidden"" name=""CSobreNombre"" value=""")
            ' Request(...) searches the query string, form, cookies and server variables in turn.
            ' A missing key yields Nothing, which encodes to an empty value, and the encoding
            ' keeps quotes and angle brackets from breaking the attribute.
            writer.Write(HttpUtility.HtmlAttributeEncode(Request("CSobreNombre")))
            writer.Write(""" /> " & vbCrLf & "<input type=""hidden"" name=""CClave"" value=""")
            writer.Write(HttpUtility.HtmlAttributeEncode(Request("CClave")))
            writer.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""NumEs"" value=""")
            writer.Write(HttpUtility.HtmlAttributeEncode(Request("NumEs")))
            writer.Write(""" />" & vbCrLf)
            ' The session value is compared with 0 through late binding: a missing value converts
            ' to 0 and takes this branch, a numeric string such as "5" is compared as a number,
            ' and a non-numeric string raises a cast exception.
            If Session("Usuario_COVES") <= 0 Then
                ' A resource slice is written first, then the session's Action value, then fixed
                ' script text that completes the block opened by that slice; the three writes only
                ' form valid markup together.
                Me.WriteUTF8ResourceString(writer, 6769, 729, True)
                writer.Write(Session("Action"))
                writer.Write("&Bandera=1""" & vbTab & vbCrLf & vbTab & vbTab & "document.forma.submit();" & vbTab & vbTab & vbCrLf & vbTab & "}" & vbCrLf & vbTab & "else" & vbCrLf & vbTab & "{" & vbCrLf & vbTab & vbTab & "location='/covesR/comunes/salir.aspx';" & vbCrLf & vbTab & "}*/" & vbCrLf & vbTab & "</script>" & vbCrLf)
            End If
            ' Index 0 is the message box, rendered above the main table.
            parameterContainer.Controls(0).RenderControl(writer)
            writer.Write(vbCrLf & vbTab & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & vbTab & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(1).RenderControl(writer)
            writer.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<hr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            ' Indices 2 and 3 are both hidden text boxes, so rendering them back to back writes
            ' nothing visible.
            parameterContainer.Controls(2).RenderControl(writer)
            parameterContainer.Controls(3).RenderControl(writer)
            writer.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(4).RenderControl(writer)
            writer.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(5).RenderControl(writer)
            writer.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table class=""TablaSecVerde"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr bgColor=""#006600"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""80%"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "Consolas de Telemedicion de Tanques</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""20%"">Usuario:" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            ' Index 6 is the user label, placed in the header cell of the green table next to the
            ' caption.
            parameterContainer.Controls(6).RenderControl(writer)
            writer.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""2"" align=""middle"">&nbsp;" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""2"" align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            ' Index 7 is the console grid, which spans both columns of the inner table.
            parameterContainer.Controls(7).RenderControl(writer)
            writer.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">&nbsp;" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            ' Index 8 is the add button, placed in the last row below the grid table.
            parameterContainer.Controls(8).RenderControl(writer)
            writer.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildControlTree(ByVal ctrl As veeder_root_listar_veeder_roots_aspx)
            ' Culture is set before the controls are built so any culture-dependent formatting
            ' during construction uses it.
            Me.InitializeCulture()
            Dim pageForm As HtmlForm = Me.BuildControlforma()
            Dim parser As IParserAccessor = ctrl
            ' The form becomes the page's only parsed child, which is why RenderPage renders
            ' Controls(0).
            parser.AddParsedSubObject(pageForm)
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.RenderPage))
        End Sub

        ''' <summary>
        ''' Writes the document head and a menu script whose entries depend on the user's granted
        ''' options. It then opens the body and renders the form. Menu text is assembled from
        ''' resource slices interleaved with conditional item lines, so the order of the writes is
        ''' what keeps the script well formed.
        ''' </summary>
        Private Sub RenderPage(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
            writer.Write(vbCrLf & "<html>" & vbCrLf & vbTab & "<head>" & vbCrLf & vbTab & vbTab & "<LINK href=""/covesR/css/Estilo1.css"" rel=""stylesheet""></LINK>" & vbCrLf & vbTab & vbTab)
            writer.Write("<title>.:Control Volumetrico:.</title>")
            Me.WriteUTF8ResourceString(writer, 7498, 337, True)
            ' Every permission flag starts False; when the session has no numeric user, the query
            ' is skipped and the menu keeps only the fixed entries.
            Dim MenuActivacion, MenuRecepcionNueva, MenuAutoservicio, MenuCambioPrecios, MenuCapturaRecepciones, boolPOSPump As Boolean
            Dim cm As SqlCommand
            Dim cn As SqlConnection = Nothing
            cm = New SqlCommand()
            Dim MenuEstacion, PumpNumberEnabler, MenuUsuarios, MenuRecepcionManual, MenuRecepcionesAdmin, AutoServicio, Tanques, MenuVentas, MenuTanques, MenuEstadoDispensarios, MenuExistencias, MenuPrecios, MenuGasolinera, MenuSeguridad As Boolean
            Dim opcion As Integer
            Dim MenuRecepciones As Boolean
            Dim dr As SqlDataReader = Nothing
            Dim MenuRegBitacora, MenuDispensarios, MenuReportes As Boolean
            Dim sql As String
            Dim Conn As String = CStr(Application("Conexion"))
            sql = ""
            MenuVentas = False
            AutoServicio = False
            boolPOSPump = False
            PumpNumberEnabler = False
            MenuTanques = False
            Tanques = False
            MenuUsuarios = False
            MenuPrecios = False
            MenuRecepcionManual = False
            MenuCambioPrecios = False
            MenuGasolinera = False
            MenuSeguridad = False
            MenuRecepcionesAdmin = False
            MenuEstacion = False
            MenuActivacion = False
            MenuRegBitacora = False
            MenuAutoservicio = False
            MenuDispensarios = False
            MenuReportes = False
            MenuExistencias = False
            MenuRecepciones = False
            MenuEstadoDispensarios = False
            MenuCapturaRecepciones = False
            MenuRecepcionNueva = False
            ' Without a numeric user ID no connection is opened, so opcion stays 0 and every flag
            ' stays False.
            If IsNumeric(Session("Usuario_COVES")) Then
                cn = New SqlConnection(Conn)
                Try
                cn.Open()
                cm.Connection = cn
                ' Returns one row per option granted to the user. The PumpNumberEnabler column is
                ' a subquery count of TPosCarga rows with a positive PumpNumberEnabler, so it has
                ' the same value on every row.
                sql = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) From TUsuariosCoves left outer join TOpcionesCovesAut on TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves Where TOpcionesCovesAut.NumUsuarioCoves = @NumUsuarioCoves"
                cm.CommandText = sql
                ' The user ID is passed as a parameter rather than joined into the SQL text.
                cm.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES"))
                dr = cm.ExecuteReader()
                While dr.Read()
                    ' Each row overwrites opcion, but the count is the same on every row. For
                    ' example, with 2 qualifying rows opcion ends as 2, which later hides the
                    ' Autoservicio entry.
                    opcion = CInt(dr("PumpNumberEnabler"))
                    ' The option code is matched against the listed values, and each match sets
                    ' one flag. Codes not listed are ignored, and a repeated code only sets the
                    ' same flag again.
                    Select Case dr("opcion")
                        Case "11"
                            MenuVentas = True
                        Case "12"
                            AutoServicio = True
                        Case "13"
                            boolPOSPump = True
                        Case "14"
                            PumpNumberEnabler = True
                        Case "41"
                            MenuTanques = True
                        Case "42"
                            Tanques = True
                        Case "43"
                            MenuUsuarios = True
                        Case "51"
                            MenuRecepcionesAdmin = True
                        Case "53"
                            MenuRecepcionManual = True
                        Case "55"
                            MenuCambioPrecios = True
                        Case "57"
                            MenuDispensarios = True
                        Case "63"
                            MenuReportes = True
                        Case "67"
                            MenuAutoservicio = True
                        Case "69"
                            MenuPrecios = True
                        Case "71"
                            MenuGasolinera = True
                        Case "73"
                            MenuSeguridad = True
                        Case "91"
                            MenuEstacion = True
                        Case "101"
                            MenuRegBitacora = True
                        Case "103"
                            MenuExistencias = True
                        Case "105"
                            MenuRecepciones = True
                        Case "107"
                            MenuEstadoDispensarios = True
                        Case "109"
                            MenuRecepcionNueva = True
                        Case "110"
                            MenuCapturaRecepciones = True
                        Case "120"
                            MenuActivacion = True
                    End Select
                End While
                Finally
                    ' The reader and connection are closed even when the query throws; the
                    ' exception still propagates and stops rendering.
                    If dr IsNot Nothing Then dr.Close()
                    cn.Close()
                End Try
            End If
            Me.WriteUTF8ResourceString(writer, 7835, 2180, True)
            ' The Autoservicio entry needs both a zero pump-enabler count and option 67. For
            ' example, a count of 0 with 67 granted writes it, while a count of 1 with 67 granted
            ' does not.
            If (opcion = 0 And MenuAutoservicio) Then
                writer.Write(vbCrLf & "aI(""showmenu=Autoservicio;text=Autoservicio;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(writer, 10015, 274, False)
            If MenuExistencias Then
                writer.Write(vbCrLf & "aI(""text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;"");" & vbCrLf & "aI(""text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;"");" & vbCrLf)
            End If
            If MenuRecepciones Then
                writer.Write(vbCrLf & "aI(""text=Recepciones;url=/covesR/tanques/recepciones/recepcion.aspx;"");" & vbCrLf)
            End If
            ' Writes the fixed closing entries of the current menu, then opens the definition of
            ' the Reportes menu that the next two conditions fill.
            writer.Write(vbCrLf & "aI(""text=---------;url=;"");" & vbCrLf & "aI(""text=Cerrar Session;url=/covesR/coves.aspx?abandon=1;"");" & vbCrLf & "aI(""text=Salir;url=/covesR/comunes/salir.asp;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Reportes"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If MenuDispensarios Then
                writer.Write(vbCrLf & "aI(""text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;"");" & vbCrLf)
            End If
            If MenuReportes Then
                writer.Write(vbCrLf & "aI(""text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(writer, 10289, 361, True)
            If MenuCapturaRecepciones Then
                writer.Write(vbCrLf & "aI(""text=Capturar Recepciones;url=/covesR/tanques/adminrecepciones/admin_recep.aspx;"");" & vbCrLf)
            End If
            If MenuCambioPrecios Then
                writer.Write(vbCrLf & "aI(""text=Cambio de Precios;url=/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx;"");" & vbCrLf)
            End If
            If MenuUsuarios Then
                writer.Write(vbCrLf & "aI(""text=Usuarios;url=/covesR/usuarios/listar_usuarios.aspx;"");" & vbCrLf)
            End If
            If MenuEstacion Then
                writer.Write(vbCrLf & "aI(""text=Registro Bitacora;url=/covesR/gasolinera/registrobitacora/reg_bitacora.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(writer, 10650, 268, True)
            If MenuRecepcionNueva Then
                writer.Write(vbCrLf & "aI(""text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;"");" & vbCrLf)
            End If
            ' Option 63 adds entries to two different menus, this one and the Reportes menu filled
            ' earlier.
            If MenuReportes Then
                writer.Write(vbCrLf & "aI(""text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;"");" & vbCrLf)
            End If
            ' The station submenu block is written only with option 91; its activation entry
            ' additionally needs option 120, so option 120 alone adds nothing.
            If MenuEstacion Then
                Me.WriteUTF8ResourceString(writer, 10918, 530, True)
                If MenuActivacion Then
                    writer.Write(vbCrLf & "aI(""text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;"");" & vbCrLf)
                End If
                writer.Write(vbCrLf & "aI(""showmenu=estacion;text=Estacion de Servicio;"");" & vbCrLf)
            End If
            ' This resource slice is written for every user, whatever flags are set.
            Me.WriteUTF8ResourceString(writer, 11448, 1242, True)
            If MenuEstadoDispensarios Then
                writer.Write(vbCrLf & "aI(""text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;"");" & vbCrLf & vbTab)
            End If
            Me.WriteUTF8ResourceString(writer, 12690, 285, True)
            ' Loads the menu script and defines subm(), the empty function that the form's
            ' onsubmit handler calls.
            writer.Write(vbCrLf & vbTab & vbTab & "<SCRIPT language=""JavaScript"" src=""/covesR/js/MenuArriba/mmenu.js""></SCRIPT>" & vbCrLf & vbTab & vbTab & "<script>" & vbCrLf & vbTab & vbTab & "function subm()" & vbCrLf & vbTab & vbTab & "{" & vbCrLf & vbCrLf & vbTab & vbTab & "}" & vbCrLf & vbTab & vbTab & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<BODY>" & vbCrLf & vbTab & vbTab)
            writer.Write("<br>" & vbCrLf & "<br>" & vbCrLf & "<br>" & vbCrLf & "<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 60px""><img src=""/covesR/design/coves.gif"" width=""130""></div>")
            ' Controls(0) is the form added in BuildControlTree, so all page controls render here,
            ' inside the body.
            parameterContainer.Controls(0).RenderControl(writer)
            writer.Write(vbCrLf & vbTab & "</BODY>" & vbCrLf & "</html>")
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base setup runs first; the steps below then depend on the page object being
            ' initialised.
            MyBase.FrameworkInitialize()
            ' The resource pointer has to be set before any render runs, since both render methods
            ' copy slices from it.
            Me.SetStringResourcePointer(stringResource, 0)
            Me.BuildControlTree(Me)
            ' The shared dependency list, built once in the constructor, is attached to this
            ' instance.
            Me.AddWrappedFileDependencies(fileDependencies)
            ' Marks the request collections for validation, so reading a value that looks like
            ' markup, as RenderForma does through Request(...), throws a validation exception at
            ' that read.
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 312842641
        End Function

        <DebuggerNonUserCode()>
        Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As AsyncCallback, ByVal data As Object) As IAsyncResult Implements IHttpAsyncHandler.BeginProcessRequest
            ' Starts processing through the ASP-compatible path selected by AspCompatMode in the
            ' constructor; EndProcessRequest must be called with the returned result to finish it.
            Return Me.AspCompatBeginProcessRequest(context, cb, data)
        End Function

        <DebuggerNonUserCode()>
        Public Overridable Sub EndProcessRequest(ByVal ar As IAsyncResult) Implements IHttpAsyncHandler.EndProcessRequest
            Me.AspCompatEndProcessRequest(ar)
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            ' Synchronous processing is passed straight to the base page.
            MyBase.ProcessRequest(context)
        End Sub

    End Class
End Namespace
