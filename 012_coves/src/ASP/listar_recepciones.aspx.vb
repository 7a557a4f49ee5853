' Builds and renders the page that lists fuel receptions for a date and time range. The page holds
' detail labels, start and end date/time inputs with their validators, a search button and a paged
' grid of receptions. FrameworkInitialize points the page at its shared string resource, builds
' the control tree and registers file dependencies. At render time RenderPage writes the HTML
' shell and a menu script whose entries depend on the user's option codes read from the database,
' then renders the form through RenderForma. RenderForma places the form's twenty children into
' HTML tables by their index in the Controls collection, so it depends on the exact order in which
' BuildControlforma adds them. Stored markup is written as consecutive slices of one UTF-8
' resource, given by offset and length, between literal text.
Imports coves
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient
Imports System.Drawing

Namespace Global.ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class tanques_recepciones_listar_recepciones_aspx
    Inherits coves.recepciones
    Implements System.Web.IHttpAsyncHandler

    ''' <summary>
    ''' Set after the first instance has loaded the shared resource and dependency list; later
    ''' instances see True and skip that work, reusing the shared values.
    ''' </summary>
    Private Shared initialized As Boolean
    ''' <summary>
    ''' Shared handle to the page's UTF-8 string resource, passed to SetStringResourcePointer in
    ''' FrameworkInitialize; every WriteUTF8ResourceString call in the render methods reads its
    ''' slices from it.
    ''' </summary>
    Private Shared stringResource As Object
    ''' <summary>
    ''' Wrapped form of the six dependency paths, built once and registered for every request in
    ''' FrameworkInitialize.
    ''' </summary>
    Private Shared fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/tanques/recepciones/listar_recepciones.aspx"
        If Not initialized Then
            stringResource = Me.ReadStringResource()
            ' An upper bound of 5 gives six slots, indexes 0 through 5, one per path below.
            Dim dependencies(5) As String
            dependencies(0) = "~/tanques/recepciones/listar_recepciones.aspx"
            dependencies(1) = "~/tanques/recepciones/listar_recepciones.aspx.vb"
            dependencies(2) = "~/comunes/title.asp"
            dependencies(3) = "~/comunes/menu_arriba.aspx"
            dependencies(4) = "~/comunes/arriba.asp"
            dependencies(5) = "~/comunes/session_coves.asp"
            fileDependencies = GetWrappedFileDependencies(dependencies)
            initialized = True
        End If
        ' ScriptTimeout is measured in seconds and is set on every construction, not only inside
        ' the first-time block.
        Server.ScriptTimeout = 30000000
        ' AspCompatMode works together with BeginProcessRequest and EndProcessRequest below, which
        ' send each request through the ASP compatibility begin/end calls.
        AspCompatMode = True
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            ' Returning False means page events are not bound to handlers by method name; any
            ' handler must be attached explicitly.
            Return False
        End Get
    End Property

    <DebuggerNonUserCode()>
    Private Function BuildControlTitulo() As Label
        Dim control As New Label()
        ' Each Build method stores the new control in its field before configuring it, so other
        ' page code reaches the control through that field rather than by searching for its ID.
        Titulo = control
        control.ApplyStyleSheetSkin(Me)
        control.ID = "Titulo"
        Dim parser As IParserAccessor = control
        ' The title text is added as a literal child, so the label renders it as its content.
        parser.AddParsedSubObject(New LiteralControl("Recepciones de Combustible"))
        Return control
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlLUsuario() As Label
        Dim control As New Label()
        LUsuario = control
        control.ApplyStyleSheetSkin(Me)
        control.ID = "LUsuario"
        control.CssClass = "Labels"
        Return control
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlLRazonSocial() As Label
        Dim control As New Label()
        LRazonSocial = control
        control.ApplyStyleSheetSkin(Me)
        control.ID = "LRazonSocial"
        control.Font.Bold = True
        Return control
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlLSiglas() As Label
        Dim control As New Label()
        LSiglas = control
        control.ApplyStyleSheetSkin(Me)
        control.ID = "LSiglas"
        control.Font.Bold = True
        Return control
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlLRFC() As Label
        Dim control As New Label()
        LRFC = control
        control.ApplyStyleSheetSkin(Me)
        control.ID = "LRFC"
        control.Font.Bold = True
        Return control
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlLClavePemex() As Label
        Dim control As New Label()
        LClavePemex = control
        control.ApplyStyleSheetSkin(Me)
        control.ID = "LClavePemex"
        control.Font.Bold = True
        Return control
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlCFechaInicial() As TextBox
        Dim control As New TextBox()
        CFechaInicial = control
        control.ApplyStyleSheetSkin(Me)
        control.ID = "CFechaInicial"
        ' MaxLength 10 fits a dd-mm-yyyy value such as 15-03-2010; Columns only sets the visible
        ' width.
        control.MaxLength = 10
        control.Columns = 8
        Return control
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlCHoraInicial() As TextBox
        Dim control As New TextBox()
        CHoraInicial = control
        control.ApplyStyleSheetSkin(Me)
        control.ID = "CHoraInicial"
        ' Four characters hold an hhmm value, the form REHoraInicial's pattern expects.
        control.MaxLength = 4
        control.Columns = 1
        Return control
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlVFechaInicial() As RequiredFieldValidator
        ' Shows an asterisk when the box is empty; the compare and regular expression validators
        ' on the same box let empty text pass, so this validator is the one that rejects it.
        Dim control As New RequiredFieldValidator()
        VFechaInicial = control
        control.ApplyStyleSheetSkin(Me)
        control.ID = "VFechaInicial"
        control.ErrorMessage = "*"
        control.ControlToValidate = "CFechaInicial"
        Return control
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlVHoraInicial() As RequiredFieldValidator
        Dim control As New RequiredFieldValidator()
        VHoraInicial = control
        control.ApplyStyleSheetSkin(Me)
        control.ID = "VHoraInicial"
        control.ErrorMessage = "*"
        control.ControlToValidate = "CHoraInicial"
        Return control
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlREFechaInicial() As CompareValidator
        Dim control As New CompareValidator()
        REFechaInicial = control
        control.ApplyStyleSheetSkin(Me)
        control.ID = "REFechaInicial"
        control.ErrorMessage = "dd-mm-aaaa"
        control.ControlToValidate = "CFechaInicial"
        ' The entered text must convert to a Date and be later than the comparison date; text that
        ' cannot be read as a date fails as well, and the date format is read under the current
        ' culture.
        control.Operator = ValidationCompareOperator.GreaterThan
        control.ValueToCompare = "01-01-2003"
        control.Type = ValidationDataType.Date
        Return control
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlREHoraInicial() As RegularExpressionValidator
        Dim control As New RegularExpressionValidator()
        REHoraInicial = control
        control.ApplyStyleSheetSkin(Me)
        control.ID = "REHoraInicial"
        control.ErrorMessage = "hhmm"
        control.ControlToValidate = "CHoraInicial"
        ' The first group allows hours 00 through 23 and the second minutes 00 through 59; the
        ' whole text must match, so 0930 and 2359 pass while 2400, 930 and 09:30 fail.
        control.ValidationExpression = "(0[0-9]|1[0-9]|2[0-3])(0[0-9]|1[0-9]|2[0-9]|3[0-9]|4[0-9]|5[0-9])"
        Return control
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlBtnBuscar() As Button
        Dim control As New Button()
        BtnBuscar = control
        control.ApplyStyleSheetSkin(Me)
        control.ID = "BtnBuscar"
        control.Text = "Buscar Recepciones"
        Return control
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlCFechaFinal() As TextBox
        Dim control As New TextBox()
        CFechaFinal = control
        control.ApplyStyleSheetSkin(Me)
        control.ID = "CFechaFinal"
        control.MaxLength = 10
        control.Columns = 8
        Return control
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlCHoraFinal() As TextBox
        Dim control As New TextBox()
        CHoraFinal = control
        control.ApplyStyleSheetSkin(Me)
        control.ID = "CHoraFinal"
        control.MaxLength = 4
        control.Columns = 1
        Return control
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlVFechaFinal() As RequiredFieldValidator
        Dim control As New RequiredFieldValidator()
        VFechaFinal = control
        control.ApplyStyleSheetSkin(Me)
        control.ID = "VFechaFinal"
        control.ErrorMessage = "*"
        control.ControlToValidate = "CFechaFinal"
        Return control
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlVHoraFinal() As RequiredFieldValidator
        Dim control As New RequiredFieldValidator()
        VHoraFinal = control
        control.ApplyStyleSheetSkin(Me)
        control.ID = "VHoraFinal"
        control.ErrorMessage = "*"
        control.ControlToValidate = "CHoraFinal"
        Return control
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlREFechaFinal() As CompareValidator
        Dim control As New CompareValidator()
        REFechaFinal = control
        control.ApplyStyleSheetSkin(Me)
        control.ID = "REFechaFinal"
        control.ErrorMessage = "dd-mm-aaaa"
        control.ControlToValidate = "CFechaFinal"
        control.Operator = ValidationCompareOperator.GreaterThan
        control.ValueToCompare = "01-01-2003"
        control.Type = ValidationDataType.Date
        Return control
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlREHoraFinal() As RegularExpressionValidator
        Dim control As New RegularExpressionValidator()
        REHoraFinal = control
        control.ApplyStyleSheetSkin(Me)
        control.ID = "REHoraFinal"
        control.ErrorMessage = "hhmm"
        control.ControlToValidate = "CHoraFinal"
        control.ValidationExpression = "(0[0-9]|1[0-9]|2[0-3])(0[0-9]|1[0-9]|2[0-9]|3[0-9]|4[0-9]|5[0-9])"
        Return control
    End Function

    <DebuggerNonUserCode()>
    Private Sub BuildGridItemStyle(ByVal style As TableItemStyle)
        ' Grid item cells do not wrap, so long values widen their column instead of breaking onto
        ' a second line.
        style.Wrap = False
    End Sub

    <DebuggerNonUserCode()>
    Private Sub BuildGridHeaderStyle(ByVal style As TableItemStyle)
        style.Font.Names = New String() {"Verdana"}
        style.Font.Bold = True
        style.Wrap = False
        style.HorizontalAlign = HorizontalAlign.Center
        style.ForeColor = Color.White
        ' RGB 0, 0, 153 is #000099, the same blue that RenderForma writes as bgColor on its header
        ' row.
        style.BackColor = Color.FromArgb(0, 0, 153)
    End Sub

    <DebuggerNonUserCode()>
    Private Function BuildColumnNumRecepcion() As BoundColumn
        Dim column As New BoundColumn()
        ' NumRecepcion is bound to the data but not displayed; it stays at column index 0 of the
        ' grid.
        column.Visible = False
        column.DataField = "NumRecepcion"
        Return column
    End Function

    <DebuggerNonUserCode()>
    Private Sub BuildNumEsHeaderStyle(ByVal style As TableItemStyle)
        ' The header widths of the visible columns add up to 100 percent: 10 here, 40 for Tanque,
        ' 10 for Producto, 15 and 15 for the two volumes and 10 for Elegir.
        style.Width = New Unit(10.0, UnitType.Percentage)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub BuildNumEsItemStyle(ByVal style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function BuildColumnNumEs() As BoundColumn
        Dim column As New BoundColumn()
        column.DataField = "NumEs"
        column.HeaderText = "No. ES"
        BuildNumEsHeaderStyle(column.HeaderStyle)
        BuildNumEsItemStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()>
    Private Sub BuildTanqueHeaderStyle(ByVal style As TableItemStyle)
        style.Width = New Unit(40.0, UnitType.Percentage)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub BuildTanqueItemStyle(ByVal style As TableItemStyle)
        style.Font.Bold = True
        style.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function BuildColumnTanque() As BoundColumn
        Dim column As New BoundColumn()
        column.DataField = "Tanque"
        column.HeaderText = "Tanque"
        BuildTanqueHeaderStyle(column.HeaderStyle)
        BuildTanqueItemStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()>
    Private Sub BuildProductoHeaderStyle(ByVal style As TableItemStyle)
        style.Width = New Unit(10.0, UnitType.Percentage)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub BuildProductoItemStyle(ByVal style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function BuildColumnProducto() As BoundColumn
        Dim column As New BoundColumn()
        column.DataField = "Producto"
        column.HeaderText = "Producto"
        BuildProductoHeaderStyle(column.HeaderStyle)
        BuildProductoItemStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()>
    Private Sub BuildVolumenRecepcionHeaderStyle(ByVal style As TableItemStyle)
        style.Width = New Unit(15.0, UnitType.Percentage)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub BuildVolumenRecepcionItemStyle(ByVal style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function BuildColumnVolumenRecepcion() As BoundColumn
        Dim column As New BoundColumn()
        column.DataField = "VolumenRecepcion"
        column.HeaderText = "Volumen Recepcion"
        ' The n format writes group separators and two decimals in the current culture, for
        ' example 12345.5 becomes 12,345.50 under an English culture.
        column.DataFormatString = "{0:n}"
        BuildVolumenRecepcionHeaderStyle(column.HeaderStyle)
        BuildVolumenRecepcionItemStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()>
    Private Sub BuildVolumenDocumentadoHeaderStyle(ByVal style As TableItemStyle)
        style.Width = New Unit(15.0, UnitType.Percentage)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub BuildVolumenDocumentadoItemStyle(ByVal style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function BuildColumnVolumenDocumentado() As BoundColumn
        Dim column As New BoundColumn()
        column.DataField = "VolumenDocumentado"
        column.HeaderText = "Volumen Documentado"
        column.DataFormatString = "{0:n}"
        BuildVolumenDocumentadoHeaderStyle(column.HeaderStyle)
        BuildVolumenDocumentadoItemStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()>
    Private Sub BuildElegirHeaderStyle(ByVal style As TableItemStyle)
        style.Width = New Unit(10.0, UnitType.Percentage)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub BuildElegirItemStyle(ByVal style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function BuildColumnElegir() As ButtonColumn
        Dim column As New ButtonColumn()
        column.Text = "Elegir"
        column.ButtonType = ButtonColumnType.PushButton
        column.HeaderText = "Aceptar"
        ' CommandName Edit makes each row's button raise the grid's EditCommand event for that
        ' row.
        column.CommandName = "Edit"
        BuildElegirHeaderStyle(column.HeaderStyle)
        BuildElegirItemStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()>
    Private Sub BuildGridColumns(ByVal columns As DataGridColumnCollection)
        columns.Add(BuildColumnNumRecepcion())
        columns.Add(BuildColumnNumEs())
        columns.Add(BuildColumnTanque())
        columns.Add(BuildColumnProducto())
        columns.Add(BuildColumnVolumenRecepcion())
        columns.Add(BuildColumnVolumenDocumentado())
        columns.Add(BuildColumnElegir())
    End Sub

    <DebuggerNonUserCode()>
    Private Sub BuildGridPagerStyle(ByVal style As DataGridPagerStyle)
        ' Numeric page links let the user jump to any page of results.
        style.Mode = PagerMode.NumericPages
    End Sub

    <DebuggerNonUserCode()>
    Private Function BuildControlDatosRecepciones() As DataGrid
        Dim control As New DataGrid()
        DatosRecepciones = control
        control.ApplyStyleSheetSkin(Me)
        control.ID = "DatosRecepciones"
        control.HorizontalAlign = HorizontalAlign.Center
        control.Font.Names = New String() {"Verdana"}
        control.Font.Size = FontUnit.XSmall
        ' Paging is on, so only the current page of bound rows is shown; with auto generation off,
        ' the grid shows only the columns built in BuildGridColumns.
        control.AllowPaging = True
        control.AutoGenerateColumns = False
        control.Width = New Unit(95.0, UnitType.Percentage)
        control.ShowFooter = True
        BuildGridItemStyle(control.ItemStyle)
        BuildGridHeaderStyle(control.HeaderStyle)
        BuildGridColumns(control.Columns)
        BuildGridPagerStyle(control.PagerStyle)
        Return control
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlforma() As HtmlForm
        Dim form As New HtmlForm()
        ' The form is stored in the forma field; the render code for the page reaches it as the
        ' page's Controls(0).
        forma = form
        form.ID = "forma"
        form.Name = "forma"
        form.Method = "post"
        ' The order of these AddParsedSubObject calls fixes each child's index in forma.Controls,
        ' and RenderForma renders children by those indexes: 0 Titulo, 1 LUsuario, 2 to 5 the
        ' detail labels, 6 to 11 the start fields and validators, 12 BtnBuscar, 13 to 18 the end
        ' fields and validators, 19 the grid. Inserting or moving a child shifts every later
        ' index.
        Dim tituloLabel As Label = BuildControlTitulo()
        Dim parser As IParserAccessor = form
        parser.AddParsedSubObject(tituloLabel)
        parser.AddParsedSubObject(BuildControlLUsuario())
        parser.AddParsedSubObject(BuildControlLRazonSocial())
        parser.AddParsedSubObject(BuildControlLSiglas())
        parser.AddParsedSubObject(BuildControlLRFC())
        parser.AddParsedSubObject(BuildControlLClavePemex())
        parser.AddParsedSubObject(BuildControlCFechaInicial())
        parser.AddParsedSubObject(BuildControlCHoraInicial())
        parser.AddParsedSubObject(BuildControlVFechaInicial())
        parser.AddParsedSubObject(BuildControlVHoraInicial())
        parser.AddParsedSubObject(BuildControlREFechaInicial())
        parser.AddParsedSubObject(BuildControlREHoraInicial())
        parser.AddParsedSubObject(BuildControlBtnBuscar())
        parser.AddParsedSubObject(BuildControlCFechaFinal())
        parser.AddParsedSubObject(BuildControlCHoraFinal())
        parser.AddParsedSubObject(BuildControlVFechaFinal())
        parser.AddParsedSubObject(BuildControlVHoraFinal())
        parser.AddParsedSubObject(BuildControlREFechaFinal())
        parser.AddParsedSubObject(BuildControlREHoraFinal())
        parser.AddParsedSubObject(BuildControlDatosRecepciones())
        ' Once this render delegate is set, the form's markup comes from RenderForma instead of
        ' the default rendering of its children in order.
        form.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderForma))
        Return form
    End Function

    ''' <summary>
    ''' Writes the body of the form: hidden inputs that echo three request values, a script block
    ''' for sessions whose user value is zero or less, and a nested layout table that renders each
    ''' child control in its slot by index, ending with a script that focuses the start date box.
    ''' </summary>
    Private Sub RenderForma(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
        writer.Write(vbCrLf & vbTab & vbTab & vbTab)
        writer.Write("<input type=""hidden"" name=""CSobreNombre"" value=""")
        ' HtmlAttributeEncode escapes quotes, ampersands and angle brackets in each echoed value
        ' before it goes inside the value attribute; a missing request value comes back as Nothing
        ' and the attribute is left empty.
        writer.Write(HttpUtility.HtmlAttributeEncode(Request("CSobreNombre")))
        writer.Write(""" /> " & vbCrLf & "<input type=""hidden"" name=""CClave"" value=""")
        writer.Write(HttpUtility.HtmlAttributeEncode(Request("CClave")))
        writer.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""NumEs"" value=""")
        writer.Write(HttpUtility.HtmlAttributeEncode(Request("NumEs")))
        writer.Write(""" />" & vbCrLf)
        ' When the session user value compares as zero or less, a stored script slice and the
        ' session's Action value are written, followed by literal script text that closes it.
        If Session("Usuario_COVES") <= 0 Then
            ' Slice at offset 0 with length 729; the next slice starts at 729, and 729 + 488 =
            ' 1217 is where the first slice in RenderPage begins, so the slices follow one another
            ' through the resource.
            Me.WriteUTF8ResourceString(writer, 0, 729, True)
            writer.Write(Session("Action"))
            writer.Write("&Bandera=1""" & vbTab & vbCrLf & vbTab & vbTab & "document.forma.submit();" & vbTab & vbTab & vbCrLf & vbTab & "}" & vbCrLf & vbTab & "else" & vbCrLf & vbTab & "{" & vbCrLf & vbTab & vbTab & "location='/covesR/comunes/salir.aspx';" & vbCrLf & vbTab & "}*/" & vbCrLf & vbTab & "</script>" & vbCrLf)
        End If
        writer.Write(vbCrLf & vbTab & vbTab & vbTab & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
        ' Index 0 is the Titulo label, rendered in the top row of the main table.
        parameterContainer.Controls(0).RenderControl(writer)
        writer.Write("</td>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & "<td></td>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr bgColor=""#000099"">" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Recepciones</td>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""20%"">Usuario:" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        ' Index 1 is LUsuario, placed in the header row next to the Usuario caption.
        parameterContainer.Controls(1).RenderControl(writer)
        writer.Write("</td>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""2"">" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table class=""TablaAncha"" id=""T1"" align=""center"">" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Razon Social</td>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
        ' Indexes 2 to 5 are the four bold detail labels, laid out two per row with their
        ' captions.
        parameterContainer.Controls(2).RenderControl(writer)
        writer.Write("</td>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD>Siglas</TD>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD>")
        parameterContainer.Controls(3).RenderControl(writer)
        writer.Write("</TD>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TR>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>RFC</td>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
        parameterContainer.Controls(4).RenderControl(writer)
        writer.Write("</td>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD>Cliente Pemex</TD>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD>")
        parameterContainer.Controls(5).RenderControl(writer)
        ' The 729-to-1217 slice sits between the sixth label and the start fields; the start date
        ' box, the hour box and their four validators then follow as indexes 6 to 11, so validator
        ' messages appear right after the boxes.
        Me.WriteUTF8ResourceString(writer, 729, 488, True)
        parameterContainer.Controls(6).RenderControl(writer)
        parameterContainer.Controls(7).RenderControl(writer)
        parameterContainer.Controls(8).RenderControl(writer)
        parameterContainer.Controls(9).RenderControl(writer)
        parameterContainer.Controls(10).RenderControl(writer)
        parameterContainer.Controls(11).RenderControl(writer)
        writer.Write("</td>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD align=""middle"" rowSpan=""2"">")
        ' Index 12 is the search button, in a cell spanning the start and end rows.
        parameterContainer.Controls(12).RenderControl(writer)
        writer.Write("</TD>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TR>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Fecha Final</td>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
        ' Indexes 13 to 18 repeat the start layout for the end date, end hour and their four
        ' validators.
        parameterContainer.Controls(13).RenderControl(writer)
        parameterContainer.Controls(14).RenderControl(writer)
        parameterContainer.Controls(15).RenderControl(writer)
        parameterContainer.Controls(16).RenderControl(writer)
        parameterContainer.Controls(17).RenderControl(writer)
        parameterContainer.Controls(18).RenderControl(writer)
        writer.Write("</td>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</TR>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</table>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</table>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<hr>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        ' Index 19 is the results grid, placed below the horizontal rule.
        parameterContainer.Controls(19).RenderControl(writer)
        ' The script at the end runs as the page loads and focuses the start date box, which
        ' therefore must keep the ID CFechaInicial.
        writer.Write(vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & _
            vbTab & vbTab & vbTab & "</table>" & vbCrLf & _
            vbTab & vbTab & vbTab & "<script>" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & "document.forma.CFechaInicial.focus();" & vbCrLf & _
            vbTab & vbTab & vbTab & "</script>" & vbCrLf & _
            vbTab & vbTab)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub BuildControlTree(ByVal page As tanques_recepciones_listar_recepciones_aspx)
        ' InitializeCulture runs first, before the form and any of its children are created.
        InitializeCulture()
        Dim form As HtmlForm = BuildControlforma()
        Dim parser As IParserAccessor = page
        parser.AddParsedSubObject(form)
        ' The page's own markup then comes from RenderPage, which renders the form as its only
        ' child at index 0.
        page.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderPage))
    End Sub

    ''' <summary>
    ''' Writes the HTML head and body, then the menu script: stored slices between conditional
    ''' entries that are written only when the user's option code was found in the database,
    ''' followed by the logo and the form.
    ''' </summary>
    Private Sub RenderPage(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
        writer.Write(vbCrLf & "<html>" & vbCrLf & vbTab & "<head>" & vbCrLf & vbTab & vbTab & "<LINK href=""/covesR/css/Estilo1.css"" rel=""stylesheet""></LINK>" & vbCrLf & vbTab & vbTab)
        writer.Write("<title>.:Control Volumetrico:.</title>")
        writer.Write(vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & vbCrLf & vbTab & vbTab)
        ' 1217 + 337 = 1554, the offset of the slice written after the permission query.
        Me.WriteUTF8ResourceString(writer, 1217, 337, True)
        Dim drToCOVES As SqlDataReader
        Dim cmdToCOVES As New SqlCommand
        Dim Opcion_11, Opcion_12, Opcion_13, Opcion_14 As Boolean
        Dim Opcion_41, Opcion_42, Opcion_43 As Boolean
        Dim Opcion_51, Opcion_53, Opcion_55, Opcion_57, Opcion_63 As Boolean
        Dim Opcion_67, Opcion_69, Opcion_71, Opcion_73 As Boolean
        Dim PumpNumberEnabler As Integer
        Dim Opcion_91, Opcion_101, Opcion_103, Opcion_105, Opcion_107, Opcion_109, Opcion_110, Opcion_120 As Boolean
        ' The connection string is read from application state; the connection is opened only when
        ' the session holds a numeric user value.
        Dim CadenaConexion As String = Application("Conexion")
        PumpNumberEnabler = 0
        Dim strCve_Suc As String = ""
        Opcion_11 = False
        Opcion_12 = False
        Opcion_13 = False
        Dim AltasUsus As Boolean = False
        Opcion_14 = False
        Opcion_41 = False
        Opcion_42 = False
        Dim Menu As Boolean = False
        Opcion_43 = False
        Opcion_69 = False
        Opcion_53 = False
        Opcion_55 = False
        Opcion_71 = False
        Opcion_73 = False
        Opcion_51 = False
        Opcion_91 = False
        Opcion_120 = False
        Opcion_101 = False
        Opcion_67 = False
        Opcion_57 = False
        Opcion_63 = False
        Opcion_103 = False
        Opcion_105 = False
        Opcion_107 = False
        Opcion_110 = False
        Opcion_109 = False
        ' When the session user value is missing or not numeric, the query is skipped, every flag
        ' stays False and PumpNumberEnabler stays 0, so only the unconditional menu entries are
        ' written.
        If IsNumeric(Session("Usuario_COVES")) Then
            Dim ConAdmin As New SqlConnection(CadenaConexion)
            Try
            ConAdmin.Open()
            cmdToCOVES.Connection = ConAdmin
            ' Filtering on TOpcionesCovesAut.NumUsuarioCoves keeps only users that have option
            ' rows, one row per granted option; the subquery returns the same count of load
            ' positions with a positive PumpNumberEnabler on every row.
            strCve_Suc = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) From TUsuariosCoves left outer join TOpcionesCovesAut on TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves Where TOpcionesCovesAut.NumUsuarioCoves = @NumUsuarioCoves"
            cmdToCOVES.CommandText = strCve_Suc
            ' The user value is passed as a parameter rather than joined into the SQL text.
            cmdToCOVES.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES"))
            drToCOVES = cmdToCOVES.ExecuteReader()
            While drToCOVES.Read()
                ' Every row carries the same count, so overwriting it on each row leaves that
                ' count; when the user has no rows it stays 0.
                PumpNumberEnabler = CInt(drToCOVES("PumpNumberEnabler"))
                ' Option codes are matched as text; a code not listed here changes no flag, and a
                ' repeated code only sets the same flag again.
                Select Case drToCOVES("opcion")
                    Case "11"
                        Opcion_11 = True
                    Case "12"
                        Opcion_12 = True
                    Case "13"
                        Opcion_13 = True
                    Case "14"
                        Opcion_14 = True
                    Case "41"
                        Opcion_41 = True
                    Case "42"
                        Opcion_42 = True
                    Case "43"
                        Opcion_43 = True
                    Case "51"
                        Opcion_51 = True
                    Case "53"
                        Opcion_53 = True
                    Case "55"
                        Opcion_55 = True
                    Case "57"
                        Opcion_57 = True
                    Case "63"
                        Opcion_63 = True
                    Case "67"
                        Opcion_67 = True
                    Case "69"
                        Opcion_69 = True
                    Case "71"
                        Opcion_71 = True
                    Case "73"
                        Opcion_73 = True
                    Case "91"
                        Opcion_91 = True
                    Case "101"
                        Opcion_101 = True
                    Case "103"
                        Opcion_103 = True
                    Case "105"
                        Opcion_105 = True
                    Case "107"
                        Opcion_107 = True
                    Case "109"
                        Opcion_109 = True
                    Case "110"
                        Opcion_110 = True
                    Case "120"
                        Opcion_120 = True
                End Select
            End While
            drToCOVES.Close()
            Finally
            ConAdmin.Close()
            End Try
        End If
        ' 1554 + 2180 = 3734, where the next slice starts.
        Me.WriteUTF8ResourceString(writer, 1554, 2180, True)
        ' The Autoservicio submenu link is written only for users with option 67, when no load position has a pump number enabler.
        If PumpNumberEnabler = 0 And Opcion_67 Then
            writer.Write(vbCrLf & "aI(""showmenu=Autoservicio;text=Autoservicio;"");" & vbCrLf)
        End If
        ' 3734 + 274 = 4008, the offset of the slice written after the Reportes entries.
        Me.WriteUTF8ResourceString(writer, 3734, 274, False)
        If Opcion_103 Then
            writer.Write(vbCrLf & "aI(""text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;"");" & vbCrLf & "aI(""text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;"");" & vbCrLf)
        End If
        If Opcion_105 Then
            writer.Write(vbCrLf & "aI(""text=Recepciones;url=/covesR/tanques/recepciones/recepcion.aspx;"");" & vbCrLf)
        End If
        ' These entries are written for every user: a separator, close session and exit; the text
        ' then closes the current menu and opens the Reportes menu, so the aI calls that follow go
        ' into Reportes.
        writer.Write(vbCrLf & "aI(""text=---------;url=;"");" & vbCrLf & _
            "aI(""text=Cerrar Session;url=/covesR/coves.aspx?abandon=1;"");" & vbCrLf & _
            "aI(""text=Salir;url=/covesR/comunes/salir.asp;"");" & vbCrLf & _
            "}" & vbCrLf & vbCrLf & _
            "with(milonic=new menuname(""Reportes"")){" & vbCrLf & _
            "margin=3;" & vbCrLf & _
            "style=vertStyle;" & vbCrLf & _
            "top=""offset=2"";" & vbCrLf)
        If Opcion_57 Then
            writer.Write(vbCrLf & "aI(""text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;"");" & vbCrLf)
        End If
        ' Option 63 adds an entry here and a second one later, after the slice that starts at
        ' 4369.
        If Opcion_63 Then
            writer.Write(vbCrLf & "aI(""text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf)
        End If
        ' 4008 + 361 = 4369, the offset of the next slice.
        Me.WriteUTF8ResourceString(writer, 4008, 361, True)
        If Opcion_110 Then
            writer.Write(vbCrLf & "aI(""text=Capturar Recepciones;url=/covesR/tanques/adminrecepciones/admin_recep.aspx;"");" & vbCrLf)
        End If
        If Opcion_55 Then
            writer.Write(vbCrLf & "aI(""text=Cambio de Precios;url=/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx;"");" & vbCrLf)
        End If
        If Opcion_43 Then
            writer.Write(vbCrLf & "aI(""text=Usuarios;url=/covesR/usuarios/listar_usuarios.aspx;"");" & vbCrLf)
        End If
        If Opcion_91 Then
            writer.Write(vbCrLf & "aI(""text=Registro Bitacora;url=/covesR/gasolinera/registrobitacora/reg_bitacora.aspx;"");" & vbCrLf)
        End If
        ' 4369 + 268 = 4637, the slice written only inside the option 91 branch.
        Me.WriteUTF8ResourceString(writer, 4369, 268, True)
        If Opcion_109 Then
            writer.Write(vbCrLf & "aI(""text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;"");" & vbCrLf)
        End If
        If Opcion_63 Then
            writer.Write(vbCrLf & "aI(""text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;"");" & vbCrLf)
        End If
        ' Option 91 writes both the slice at 4637 with length 530 and the service station submenu
        ' entry; option 120's entry sits inside this branch, so it appears only for users who also
        ' hold option 91.
        If Opcion_91 Then
            Me.WriteUTF8ResourceString(writer, 4637, 530, True)
            If Opcion_120 Then
                writer.Write(vbCrLf & "aI(""text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;"");" & vbCrLf)
            End If
            writer.Write(vbCrLf & "aI(""showmenu=estacion;text=Estacion de Servicio;"");" & vbCrLf)
        End If
        ' With or without the option 91 slice, this call starts at 4637 + 530 = 5167, so the
        ' offsets stay fixed either way.
        Me.WriteUTF8ResourceString(writer, 5167, 1242, True)
        If Opcion_107 Then
            writer.Write(vbCrLf & "aI(""text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;"");" & vbCrLf & vbTab)
        End If
        ' 6409 + 285 = 6694 is the end of the last slice written on the page.
        Me.WriteUTF8ResourceString(writer, 6409, 285, True)
        writer.Write("<br>" & vbCrLf & "<br>" & vbCrLf & "<br>" & vbCrLf & "<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 60px""><img src=""/covesR/design/coves.gif"" width=""130""></div>")
        ' Index 0 of the page is the form added in BuildControlTree, whose markup comes from
        ' RenderForma.
        parameterContainer.Controls(0).RenderControl(writer)
        writer.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' The resource handle is set before the control tree is built and before any rendering,
        ' since every WriteUTF8ResourceString call reads from it.
        Me.SetStringResourcePointer(stringResource, 0)
        BuildControlTree(Me)
        ' Registers the shared dependency list built in the constructor.
        AddWrappedFileDependencies(fileDependencies)
        ' ValidateInput turns on request validation, so later reads of form, query string or
        ' cookie values that look like markup raise an error; the hidden inputs in RenderForma
        ' read their values this way.
        Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return 738715195
    End Function

    <DebuggerNonUserCode()>
    Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As AsyncCallback, ByVal data As Object) As IAsyncResult Implements IHttpAsyncHandler.BeginProcessRequest
        ' The AspCompat begin and end calls run the request in the compatibility mode switched on
        ' in the constructor; EndProcessRequest must receive the IAsyncResult returned here.
        Return AspCompatBeginProcessRequest(context, cb, data)
    End Function

    <DebuggerNonUserCode()>
    Public Overridable Sub EndProcessRequest(ByVal ar As IAsyncResult) Implements IHttpAsyncHandler.EndProcessRequest
        AspCompatEndProcessRequest(ar)
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        ' Synchronous processing goes straight to the base page.
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
