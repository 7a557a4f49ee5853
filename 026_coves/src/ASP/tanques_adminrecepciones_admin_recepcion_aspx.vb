' Builds and renders the reception data-capture page as a page class over coves.admin_recepcion,
' creating every server control in code, storing each in the matching base-class field and writing
' the surrounding HTML through two render delegates. Call order matters: the constructor loads
' shared state once, FrameworkInitialize points at the string resource and then builds the control
' tree, and rendering later addresses the form's children purely by position. The order of the
' AddParsedSubObject calls in __BuildControlforma therefore fixes the Controls indices that
' __Renderforma relies on. While writing the page head, the outer render method queries the
' database for the session user's option codes and emits a script menu whose entries depend on
' those codes.
Imports coves
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace Global.ASP

    ''' <summary>
    ''' Page class for admin_recepcion.aspx. It inherits the code-behind type coves.admin_recepcion,
    ''' whose fields (Mensaje, Titulo, the two grids, the inputs, validators and buttons) are filled
    ''' by the builder methods below. It also implements IHttpAsyncHandler, so requests enter
    ''' through the AspCompat begin/end pair further down.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class tanques_adminrecepciones_admin_recepcion_aspx
        Inherits coves.admin_recepcion
        Implements System.Web.IHttpAsyncHandler

        ''' <summary>
        ''' Shared by every instance in the application domain. It becomes True after the first
        ''' constructor has loaded the string resource and the dependency list, so later instances
        ''' skip that work and reuse the two shared fields below.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the page's stored static markup. FrameworkInitialize hands it to
        ''' SetStringResourcePointer, and every WriteUTF8ResourceString call then copies a slice of
        ''' it by offset and length. Those offsets must stay in step with the resource contents.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped list of the six files this page depends on. FrameworkInitialize registers it on
        ''' each instance, so a change to any listed file invalidates the compiled page.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            ' Set on every instance, unlike the shared fields, because the framework reads this
            ' virtual path per page object.
            Me.AppRelativeVirtualPath = "~/tanques/adminrecepciones/admin_recepcion.aspx"
            ' One-time setup. The first instance reads the resource and wraps the dependency list,
            ' and later instances only reuse the shared values. There is no lock around this
            ' check.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' An upper bound of 5 gives six slots, indices 0 to 5, one per dependency assigned
                ' below. Adding a dependency means raising the bound as well, or the extra
                ' assignment throws IndexOutOfRangeException.
                Dim dependencies(5) As String
                dependencies(0) = "~/tanques/adminrecepciones/admin_recepcion.aspx"
                dependencies(1) = "~/tanques/adminrecepciones/admin_recepcion.aspx.vb"
                dependencies(2) = "~/comunes/title.asp"
                dependencies(3) = "~/comunes/menu_arriba.aspx"
                dependencies(4) = "~/comunes/arriba.asp"
                dependencies(5) = "~/comunes/session_coves.asp"
                ' The wrapped form is what AddWrappedFileDependencies expects in
                ' FrameworkInitialize. It is built once and shared, not rebuilt per request.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is measured in seconds. It is assigned on every construction, so each
            ' request served by a new page instance gets this limit.
            Me.Server.ScriptTimeout = 30000000
            ' Puts the page in ASP compatibility mode. BeginProcessRequest relies on this because
            ' it goes through AspCompatBeginProcessRequest rather than the ordinary synchronous
            ' path.
            Me.AspCompatMode = True
        End Sub

        ''' <summary>
        ''' Returning False turns off automatic wiring of Page_Load-style methods by name. Page
        ''' events therefore reach only handlers that are attached explicitly, for example through
        ''' Handles clauses in the base class.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Every builder follows the same pattern: create the control, store it in the base-class
        ''' field so code-behind can reach it, apply the theme skin, then set the ID and the
        ''' attributes from the markup. Mensaje is the first child added to the form, so it becomes
        ''' index 0 and is rendered above the main table.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlMensaje() As BunnyBear.msgBox
            Dim __ctrl As New BunnyBear.msgBox()
            Me.Mensaje = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Mensaje"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlTitulo() As Label
            Dim __ctrl As New Label()
            Me.Titulo = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Titulo"
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl("Captura de Datos de Recepcion"))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumRecepcion() As TextBox
            Dim __ctrl As New TextBox()
            Me.CNumRecepcion = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumRecepcion"
            __ctrl.Visible = False
            __ctrl.Columns = 1
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCRecepcionManual() As TextBox
            Dim __ctrl As New TextBox()
            Me.CRecepcionManual = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CRecepcionManual"
            __ctrl.Visible = False
            __ctrl.Columns = 1
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumRecepcionBorrar() As TextBox
            Dim __ctrl As New TextBox()
            Me.CNumRecepcionBorrar = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumRecepcionBorrar"
            __ctrl.Visible = False
            __ctrl.Columns = 1
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnOperacion() As HiddenField
            Dim __ctrl As New HiddenField()
            Me.hdnOperacion = __ctrl
            __ctrl.ID = "hdnOperacion"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLUsuario() As Label
            Dim __ctrl As New Label()
            Me.LUsuario = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LUsuario"
            __ctrl.CssClass = "Labels"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLRazonSocial() As Label
            Dim __ctrl As New Label()
            Me.LRazonSocial = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LRazonSocial"
            ' Of these labels, only LUsuario uses a CSS class; the data labels are rendered bold
            ' instead.
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLSiglas() As Label
            Dim __ctrl As New Label()
            Me.LSiglas = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LSiglas"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLRFC() As Label
            Dim __ctrl As New Label()
            Me.LRFC = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LRFC"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLClavePemex() As Label
            Dim __ctrl As New Label()
            Me.LClavePemex = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LClavePemex"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLNumRecepcion() As Label
            Dim __ctrl As New Label()
            Me.LNumRecepcion = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LNumRecepcion"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLVolumenRecepcion() As Label
            Dim __ctrl As New Label()
            Me.LVolumenRecepcion = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LVolumenRecepcion"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLProducto() As Label
            Dim __ctrl As New Label()
            Me.LProducto = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LProducto"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLFechaRegistro() As Label
            Dim __ctrl As New Label()
            Me.LFechaRegistro = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LFechaRegistro"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As TableItemStyle)
            __ctrl.Wrap = False
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal __ctrl As TableItemStyle)
            ' Header style for the receptions grid: bold Verdana, centred, white text on the dark
            ' blue given as RGB 0, 0, 153.
            __ctrl.Font.Names = New String() {"Verdana"}
            __ctrl.Font.Bold = True
            __ctrl.Wrap = False
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            __ctrl.ForeColor = System.Drawing.Color.White
            __ctrl.BackColor = System.Drawing.Color.FromArgb(0, 0, 153)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control6(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As BoundColumn
            Dim __ctrl As New BoundColumn()
            __ctrl.DataField = "NumRelacion"
            __ctrl.HeaderText = "No. Rec"
            Me.__BuildControl__control6(__ctrl.ItemStyle)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control8(ByVal __ctrl As TableItemStyle)
            ' Only the Tanque column's cells are bold as well as centred.
            __ctrl.Font.Bold = True
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As BoundColumn
            Dim __ctrl As New BoundColumn()
            __ctrl.DataField = "Tanque"
            __ctrl.HeaderText = "Tanque"
            Me.__BuildControl__control8(__ctrl.ItemStyle)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control10(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As BoundColumn
            Dim __ctrl As New BoundColumn()
            __ctrl.DataField = "Producto"
            __ctrl.HeaderText = "Producto"
            Me.__BuildControl__control10(__ctrl.ItemStyle)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control12(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As BoundColumn
            Dim __ctrl As New BoundColumn()
            __ctrl.DataField = "VolumenRecepcion"
            __ctrl.HeaderText = "Volumen Recepcion"
            ' The format string {0:n} prints the number with group separators and two decimals in
            ' the current culture. For example, 12345.5 shows as 12,345.50 under an English
            ' culture.
            __ctrl.DataFormatString = "{0:n}"
            Me.__BuildControl__control12(__ctrl.ItemStyle)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control14(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As BoundColumn
            Dim __ctrl As New BoundColumn()
            ' No format string is given here, so the date column shows the bound value's default
            ' string form for the current culture.
            __ctrl.DataField = "FechaRecepcion"
            __ctrl.HeaderText = "Fecha Recepcion"
            Me.__BuildControl__control14(__ctrl.ItemStyle)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control4(ByVal __ctrl As DataGridColumnCollection)
            __ctrl.Add(Me.__BuildControl__control5())
            __ctrl.Add(Me.__BuildControl__control7())
            __ctrl.Add(Me.__BuildControl__control9())
            __ctrl.Add(Me.__BuildControl__control11())
            __ctrl.Add(Me.__BuildControl__control13())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control15(ByVal __ctrl As DataGridPagerStyle)
            ' NumericPages shows numbered page links instead of next and previous arrows when
            ' paging is enabled on the grid.
            __ctrl.Mode = PagerMode.NumericPages
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDatosRecepciones() As DataGrid
            Dim __ctrl As New DataGrid()
            Me.DatosRecepciones = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "DatosRecepciones"
            ' The width is 95 percent of the containing cell, so the grid scales with the page
            ' rather than using a fixed pixel size.
            __ctrl.Width = New Unit(95, UnitType.Percentage)
            __ctrl.ShowFooter = True
            __ctrl.AutoGenerateColumns = False
            __ctrl.Font.Size = FontUnit.XSmall
            __ctrl.Font.Names = New String() {"Verdana"}
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            Me.__BuildControl__control2(__ctrl.ItemStyle)
            Me.__BuildControl__control3(__ctrl.HeaderStyle)
            Me.__BuildControl__control4(__ctrl.Columns)
            Me.__BuildControl__control15(__ctrl.PagerStyle)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control16(ByVal __ctrl As TableItemStyle)
            __ctrl.Wrap = False
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control17(ByVal __ctrl As TableItemStyle)
            __ctrl.Font.Names = New String() {"Verdana"}
            __ctrl.Font.Bold = True
            __ctrl.Wrap = False
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            __ctrl.ForeColor = System.Drawing.Color.White
            __ctrl.BackColor = System.Drawing.Color.FromArgb(0, 0, 153)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control20(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As BoundColumn
            Dim __ctrl As New BoundColumn()
            ' Columns of the documents grid: NumRelacion, TerminalAlmacenamiento, FechaDocumento,
            ' FolioDocumento, VolumenDocumentado and ClaveVehiculo, followed by a delete button
            ' and two hidden fields.
            __ctrl.DataField = "NumRelacion"
            __ctrl.HeaderText = "No. Rec"
            Me.__BuildControl__control20(__ctrl.ItemStyle)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control22(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As BoundColumn
            Dim __ctrl As New BoundColumn()
            __ctrl.DataField = "TerminalAlmacenamiento"
            ' The terminal column uses the short heading TA, which keeps the non-wrapping header
            ' narrow.
            __ctrl.HeaderText = "TA"
            Me.__BuildControl__control22(__ctrl.ItemStyle)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control24(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control23() As BoundColumn
            Dim __ctrl As New BoundColumn()
            __ctrl.DataField = "FechaDocumento"
            __ctrl.HeaderText = "Fecha Documento"
            Me.__BuildControl__control24(__ctrl.ItemStyle)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control26(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control25() As BoundColumn
            Dim __ctrl As New BoundColumn()
            __ctrl.DataField = "FolioDocumento"
            __ctrl.HeaderText = "Folio"
            Me.__BuildControl__control26(__ctrl.ItemStyle)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control28(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control27() As BoundColumn
            Dim __ctrl As New BoundColumn()
            __ctrl.DataField = "VolumenDocumentado"
            __ctrl.HeaderText = "Volumen Documentado"
            ' Same {0:n} formatting as the reception volume, so documented and received volumes
            ' display in the same style and can be compared side by side.
            __ctrl.DataFormatString = "{0:n}"
            Me.__BuildControl__control28(__ctrl.ItemStyle)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control30(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control29() As BoundColumn
            Dim __ctrl As New BoundColumn()
            __ctrl.DataField = "ClaveVehiculo"
            __ctrl.HeaderText = "Clave Vehiculo"
            Me.__BuildControl__control30(__ctrl.ItemStyle)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control31() As ButtonColumn
            Dim __ctrl As New ButtonColumn()
            __ctrl.Text = "X"
            __ctrl.CommandName = "Delete"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control32() As BoundColumn
            Dim __ctrl As New BoundColumn()
            __ctrl.Visible = False
            __ctrl.DataField = "Enviado"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control33() As BoundColumn
            Dim __ctrl As New BoundColumn()
            __ctrl.Visible = False
            __ctrl.DataField = "NumRecepcion"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control18(ByVal __ctrl As DataGridColumnCollection)
            __ctrl.Add(Me.__BuildControl__control19())
            __ctrl.Add(Me.__BuildControl__control21())
            __ctrl.Add(Me.__BuildControl__control23())
            __ctrl.Add(Me.__BuildControl__control25())
            __ctrl.Add(Me.__BuildControl__control27())
            __ctrl.Add(Me.__BuildControl__control29())
            __ctrl.Add(Me.__BuildControl__control31())
            __ctrl.Add(Me.__BuildControl__control32())
            __ctrl.Add(Me.__BuildControl__control33())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control34(ByVal __ctrl As DataGridPagerStyle)
            __ctrl.Mode = PagerMode.NumericPages
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDatosDocumentos() As DataGrid
            Dim __ctrl As New DataGrid()
            Me.DatosDocumentos = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "DatosDocumentos"
            __ctrl.Width = New Unit(95, UnitType.Percentage)
            __ctrl.ShowFooter = True
            __ctrl.AutoGenerateColumns = False
            __ctrl.Font.Size = FontUnit.XSmall
            __ctrl.Font.Names = New String() {"Verdana"}
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            Me.__BuildControl__control16(__ctrl.ItemStyle)
            Me.__BuildControl__control17(__ctrl.HeaderStyle)
            Me.__BuildControl__control18(__ctrl.Columns)
            Me.__BuildControl__control34(__ctrl.PagerStyle)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCTerminalAlmacenamiento() As TextBox
            Dim __ctrl As New TextBox()
            Me.CTerminalAlmacenamiento = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CTerminalAlmacenamiento"
            ' Accepts at most 3 characters, matching the 1 to 999 range check that follows.
            ' Columns 8 only sets the display width.
            __ctrl.Columns = 8
            __ctrl.MaxLength = 3
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRequiredfieldvalidator2() As RequiredFieldValidator
            Dim __ctrl As New RequiredFieldValidator()
            Me.Requiredfieldvalidator2 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Requiredfieldvalidator2"
            __ctrl.ControlToValidate = "CTerminalAlmacenamiento"
            __ctrl.ErrorMessage = "*"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRangevalidator1() As RangeValidator
            Dim __ctrl As New RangeValidator()
            Me.Rangevalidator1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Rangevalidator1"
            __ctrl.ControlToValidate = "CTerminalAlmacenamiento"
            __ctrl.ErrorMessage = "Error"
            __ctrl.Type = ValidationDataType.Integer
            __ctrl.MinimumValue = "1"
            __ctrl.MaximumValue = "999"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCFolioDocumento() As TextBox
            Dim __ctrl As New TextBox()
            Me.CFolioDocumento = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CFolioDocumento"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRequiredfieldvalidator3() As RequiredFieldValidator
            Dim __ctrl As New RequiredFieldValidator()
            Me.Requiredfieldvalidator3 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Requiredfieldvalidator3"
            __ctrl.ControlToValidate = "CFolioDocumento"
            __ctrl.ErrorMessage = "*"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRangevalidator2() As RangeValidator
            Dim __ctrl As New RangeValidator()
            Me.Rangevalidator2 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Rangevalidator2"
            __ctrl.ControlToValidate = "CFolioDocumento"
            __ctrl.ErrorMessage = "Error"
            __ctrl.Type = ValidationDataType.Integer
            __ctrl.MinimumValue = "1"
            __ctrl.MaximumValue = "999999999"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control36() As ListItem
            Dim __ctrl As New ListItem()
            __ctrl.Value = "CP"
            __ctrl.Text = "CP-Comprobante"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control37() As ListItem
            Dim __ctrl As New ListItem()
            __ctrl.Value = "RP"
            __ctrl.Selected = True
            __ctrl.Text = "RP-Remision"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control35(ByVal __ctrl As ListItemCollection)
            __ctrl.Add(Me.__BuildControl__control36())
            __ctrl.Add(Me.__BuildControl__control37())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCTipoDocumento() As DropDownList
            Dim __ctrl As New DropDownList()
            Me.CTipoDocumento = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CTipoDocumento"
            Me.__BuildControl__control35(__ctrl.Items)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCTipoDocumento1() As TextBox
            Dim __ctrl As New TextBox()
            Me.CTipoDocumento1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CTipoDocumento1"
            __ctrl.Visible = False
            __ctrl.Columns = 1
            __ctrl.MaxLength = 2
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRequiredfieldvalidator4() As RequiredFieldValidator
            Dim __ctrl As New RequiredFieldValidator()
            Me.Requiredfieldvalidator4 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Requiredfieldvalidator4"
            __ctrl.ControlToValidate = "CTipoDocumento1"
            __ctrl.ErrorMessage = "*"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRegularexpressionvalidator2() As RegularExpressionValidator
            Dim __ctrl As New RegularExpressionValidator()
            Me.Regularexpressionvalidator2 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Regularexpressionvalidator2"
            __ctrl.ControlToValidate = "CTipoDocumento1"
            __ctrl.ErrorMessage = "Error"
            __ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCVolumenDocumentado() As TextBox
            Dim __ctrl As New TextBox()
            Me.CVolumenDocumentado = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CVolumenDocumentado"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRequiredfieldvalidator5() As RequiredFieldValidator
            Dim __ctrl As New RequiredFieldValidator()
            Me.Requiredfieldvalidator5 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Requiredfieldvalidator5"
            __ctrl.ControlToValidate = "CVolumenDocumentado"
            __ctrl.ErrorMessage = "*"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRangevalidator3() As RangeValidator
            Dim __ctrl As New RangeValidator()
            Me.Rangevalidator3 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Rangevalidator3"
            __ctrl.ControlToValidate = "CVolumenDocumentado"
            __ctrl.ErrorMessage = "Error"
            __ctrl.Type = ValidationDataType.Double
            __ctrl.MinimumValue = "1"
            __ctrl.MaximumValue = "9999999"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCFechaDocumento() As TextBox
            Dim __ctrl As New TextBox()
            Me.CFechaDocumento = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CFechaDocumento"
            __ctrl.Columns = 8
            ' MaxLength 10 fits a day-month-year date with two-digit day and month and a
            ' four-digit year, the form shown in the compare validator's message.
            __ctrl.MaxLength = 10
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRequiredfieldvalidator6() As RequiredFieldValidator
            Dim __ctrl As New RequiredFieldValidator()
            Me.Requiredfieldvalidator6 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Requiredfieldvalidator6"
            __ctrl.ControlToValidate = "CFechaDocumento"
            __ctrl.ErrorMessage = "*"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlComparevalidator1() As CompareValidator
            Dim __ctrl As New CompareValidator()
            Me.Comparevalidator1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Comparevalidator1"
            __ctrl.ControlToValidate = "CFechaDocumento"
            __ctrl.ErrorMessage = "dd-mm-aaaa"
            __ctrl.Type = ValidationDataType.Date
            __ctrl.[Operator] = ValidationCompareOperator.GreaterThan
            __ctrl.ValueToCompare = "01-01-2003"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCClaveVehiculo() As TextBox
            Dim __ctrl As New TextBox()
            Me.CClaveVehiculo = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CClaveVehiculo"
            ' Vehicle keys are capped at 10 characters, and two validators follow: a required
            ' check and a pattern check.
            __ctrl.MaxLength = 10
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRequiredfieldvalidator7() As RequiredFieldValidator
            Dim __ctrl As New RequiredFieldValidator()
            Me.Requiredfieldvalidator7 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Requiredfieldvalidator7"
            __ctrl.ControlToValidate = "CClaveVehiculo"
            __ctrl.ErrorMessage = "*"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRegularexpressionvalidator3() As RegularExpressionValidator
            Dim __ctrl As New RegularExpressionValidator()
            Me.Regularexpressionvalidator3 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Regularexpressionvalidator3"
            __ctrl.ControlToValidate = "CClaveVehiculo"
            __ctrl.ErrorMessage = "Error"
            __ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#&@+0-9\d\s]*"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnFinalizarDocumentacion() As Button
            Dim __ctrl As New Button()
            Me.BtnFinalizarDocumentacion = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "BtnFinalizarDocumentacion"
            __ctrl.Width = New Unit(170, UnitType.Pixel)
            __ctrl.CausesValidation = False
            __ctrl.Text = "Finalizar Documentacion"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnAgregarDocumento() As Button
            Dim __ctrl As New Button()
            Me.BtnAgregarDocumento = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "BtnAgregarDocumento"
            __ctrl.Width = New Unit(170, UnitType.Pixel)
            __ctrl.Text = "Agregar Documento"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnSalir() As Button
            Dim __ctrl As New Button()
            Me.BtnSalir = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "BtnSalir"
            __ctrl.Width = New Unit(170, UnitType.Pixel)
            __ctrl.CausesValidation = False
            __ctrl.Text = "Salir"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlforma() As HtmlForm
            Dim __ctrl As New HtmlForm()
            Me.forma = __ctrl
            __ctrl.ID = "forma"
            __ctrl.Name = "forma"
            __ctrl.Method = "post"
            Dim mensajeControl As BunnyBear.msgBox = Me.__BuildControlMensaje()
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(mensajeControl)
            __parser.AddParsedSubObject(Me.__BuildControlTitulo())
            __parser.AddParsedSubObject(Me.__BuildControlCNumRecepcion())
            __parser.AddParsedSubObject(Me.__BuildControlCRecepcionManual())
            __parser.AddParsedSubObject(Me.__BuildControlCNumRecepcionBorrar())
            __parser.AddParsedSubObject(Me.__BuildControlhdnOperacion())
            __parser.AddParsedSubObject(Me.__BuildControlLUsuario())
            __parser.AddParsedSubObject(Me.__BuildControlLRazonSocial())
            __parser.AddParsedSubObject(Me.__BuildControlLSiglas())
            __parser.AddParsedSubObject(Me.__BuildControlLRFC())
            __parser.AddParsedSubObject(Me.__BuildControlLClavePemex())
            __parser.AddParsedSubObject(Me.__BuildControlLNumRecepcion())
            __parser.AddParsedSubObject(Me.__BuildControlLVolumenRecepcion())
            __parser.AddParsedSubObject(Me.__BuildControlLProducto())
            __parser.AddParsedSubObject(Me.__BuildControlLFechaRegistro())
            __parser.AddParsedSubObject(Me.__BuildControlDatosRecepciones())
            __parser.AddParsedSubObject(Me.__BuildControlDatosDocumentos())
            __parser.AddParsedSubObject(Me.__BuildControlCTerminalAlmacenamiento())
            __parser.AddParsedSubObject(Me.__BuildControlRequiredfieldvalidator2())
            __parser.AddParsedSubObject(Me.__BuildControlRangevalidator1())
            __parser.AddParsedSubObject(Me.__BuildControlCFolioDocumento())
            __parser.AddParsedSubObject(Me.__BuildControlRequiredfieldvalidator3())
            __parser.AddParsedSubObject(Me.__BuildControlRangevalidator2())
            __parser.AddParsedSubObject(Me.__BuildControlCTipoDocumento())
            __parser.AddParsedSubObject(Me.__BuildControlCTipoDocumento1())
            __parser.AddParsedSubObject(Me.__BuildControlRequiredfieldvalidator4())
            __parser.AddParsedSubObject(Me.__BuildControlRegularexpressionvalidator2())
            __parser.AddParsedSubObject(Me.__BuildControlCVolumenDocumentado())
            __parser.AddParsedSubObject(Me.__BuildControlRequiredfieldvalidator5())
            __parser.AddParsedSubObject(Me.__BuildControlRangevalidator3())
            __parser.AddParsedSubObject(Me.__BuildControlCFechaDocumento())
            __parser.AddParsedSubObject(Me.__BuildControlRequiredfieldvalidator6())
            __parser.AddParsedSubObject(Me.__BuildControlComparevalidator1())
            __parser.AddParsedSubObject(Me.__BuildControlCClaveVehiculo())
            __parser.AddParsedSubObject(Me.__BuildControlRequiredfieldvalidator7())
            __parser.AddParsedSubObject(Me.__BuildControlRegularexpressionvalidator3())
            __parser.AddParsedSubObject(Me.__BuildControlBtnFinalizarDocumentacion())
            __parser.AddParsedSubObject(Me.__BuildControlBtnAgregarDocumento())
            __parser.AddParsedSubObject(Me.__BuildControlBtnSalir())
            ' This replaces normal child rendering with __Renderforma. Children appear only where
            ' that method renders them by index, so a child added here without a matching
            ' RenderControl call is never written out.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Renderforma))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Writes the inside of the form. It echoes three request values into hidden inputs,
        ''' optionally writes a script block for users without a positive session id, then lays out
        ''' the nested tables and renders each child at its fixed index.
        ''' </summary>
        Private Sub __Renderforma(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & StrDup(3, vbTab))
            ' Request looks up the name across the query string, form, cookies and server
            ' variables. HtmlAttributeEncode turns double quotes into entities, so a value cannot
            ' close the value attribute early.
            __w.Write("<input type=""hidden"" name=""CSobreNombre"" value=""")
            __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(Me.Request("CSobreNombre")))
            __w.Write(""" /> " & vbCrLf & "<input type=""hidden"" name=""CClave"" value=""")
            __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(Me.Request("CClave")))
            __w.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""NumEs"" value=""")
            __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(Me.Request("NumEs")))
            __w.Write(""" />" & vbCrLf)
            ' When the session user value is zero or less, this writes a stored markup slice
            ' (offset 0, length 729), then Session("Action") unencoded, then the literal that ends
            ' with a closing script tag. Otherwise nothing extra is written here.
            If Me.Session("Usuario_COVES") <= 0 Then
                Me.WriteUTF8ResourceString(__w, 0, 729, True)
                __w.Write(Me.Session("Action"))
                __w.Write("&Bandera=1""" & vbTab & vbCrLf & StrDup(2, vbTab) & "document.forma.submit();" & StrDup(2, vbTab) & vbCrLf &
                          vbTab & "}" & vbCrLf & vbTab & "else" & vbCrLf & vbTab & "{" & vbCrLf &
                          StrDup(2, vbTab) & "location='/covesR/comunes/salir.aspx';" & vbCrLf &
                          vbTab & "}*/" & vbCrLf & vbTab & "</script>" & vbCrLf)
            End If
            ' Index 0 is Mensaje, rendered before the main table so its output comes first inside
            ' the form.
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf &
                      StrDup(4, vbTab) & "<tr>" & vbCrLf &
                      StrDup(5, vbTab) & "<td align=""middle"">")
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write("</td>" & vbCrLf &
                      StrDup(4, vbTab) & "</tr>" & vbCrLf &
                      StrDup(4, vbTab) & "<tr>" & vbCrLf &
                      StrDup(5, vbTab) & "<td>")
            ' Indices 2 to 5 share one cell. The three invisible text boxes produce no markup, so
            ' only hdnOperacion at index 5 adds an element.
            parameterContainer.Controls(2).RenderControl(__w)
            __w.Write(vbCrLf & "                        ")
            parameterContainer.Controls(3).RenderControl(__w)
            __w.Write(vbCrLf & "                        ")
            parameterContainer.Controls(4).RenderControl(__w)
            __w.Write(vbCrLf & "                        ")
            parameterContainer.Controls(5).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf &
                      StrDup(4, vbTab) & "<tr>" & vbCrLf &
                      StrDup(5, vbTab) & "<td>" & vbCrLf &
                      StrDup(6, vbTab) & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf &
                      StrDup(7, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf &
                      StrDup(8, vbTab) & "<td>Datos Estacion de Servicio</td>" & vbCrLf &
                      StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf &
                      StrDup(9, vbTab))
            ' Index 6 is LUsuario, written into the blue header row next to the section title.
            parameterContainer.Controls(6).RenderControl(__w)
            __w.Write("</td>" & vbCrLf &
                      StrDup(7, vbTab) & "</tr>" & vbCrLf &
                      StrDup(7, vbTab) & "<tr>" & vbCrLf &
                      StrDup(8, vbTab) & "<td colSpan=""2"">" & vbCrLf &
                      StrDup(9, vbTab) & "<table class=""TablaAncha"" id=""T1"" align=""center"">" & vbCrLf &
                      StrDup(10, vbTab) & "<tr>" & vbCrLf &
                      StrDup(11, vbTab) & "<td>Razon Social</td>" & vbCrLf &
                      StrDup(11, vbTab) & "<td>")
            parameterContainer.Controls(7).RenderControl(__w)
            __w.Write("</td>" & vbCrLf &
                      StrDup(11, vbTab) & "<TD>Siglas</TD>" & vbCrLf &
                      StrDup(11, vbTab) & "<TD>")
            parameterContainer.Controls(8).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf &
                      StrDup(10, vbTab) & "</tr>" & vbCrLf &
                      StrDup(10, vbTab) & "<TR>" & vbCrLf &
                      StrDup(11, vbTab) & "<td>RFC</td>" & vbCrLf &
                      StrDup(11, vbTab) & "<td>")
            parameterContainer.Controls(9).RenderControl(__w)
            __w.Write("</td>" & vbCrLf &
                      StrDup(11, vbTab) & "<TD>Cliente Pemex</TD>" & vbCrLf &
                      StrDup(11, vbTab) & "<TD>")
            parameterContainer.Controls(10).RenderControl(__w)
            ' A stored markup slice (offset 729, length 476) sits between the labels at indices 10
            ' and 11. Editing the surrounding literals without the resource would misalign the
            ' table.
            Me.WriteUTF8ResourceString(__w, 729, 476, True)
            parameterContainer.Controls(11).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf &
                      StrDup(11, vbTab) & "<TD width=""20%"">Volumen Recepcion</TD>" & vbCrLf &
                      StrDup(11, vbTab) & "<TD width=""40%"">")
            ' Index 12 is the reception volume label, in the 40 percent-wide cell defined by the
            ' literal above it.
            parameterContainer.Controls(12).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf &
                      StrDup(10, vbTab) & "</TR>" & vbCrLf &
                      StrDup(10, vbTab) & "<TR>" & vbCrLf &
                      StrDup(11, vbTab) & "<TD>Producto</TD>" & vbCrLf &
                      StrDup(11, vbTab) & "<TD>")
            parameterContainer.Controls(13).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf &
                      StrDup(11, vbTab) & "<TD>Fecha</TD>" & vbCrLf &
                      StrDup(11, vbTab) & "<TD>")
            parameterContainer.Controls(14).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf &
                      StrDup(10, vbTab) & "</TR>" & vbCrLf &
                      StrDup(9, vbTab) & "</TABLE>" & vbCrLf &
                      StrDup(8, vbTab) & "</TD>" & vbCrLf &
                      StrDup(7, vbTab) & "</TR>" & vbCrLf &
                      StrDup(6, vbTab) & "</TABLE>" & vbCrLf &
                      StrDup(5, vbTab) & "</td>" & vbCrLf &
                      StrDup(4, vbTab) & "</tr>" & vbCrLf &
                      StrDup(4, vbTab) & "<tr>" & vbCrLf &
                      StrDup(5, vbTab) & "<td>" & vbCrLf &
                      StrDup(6, vbTab) & "<hr>" & vbCrLf &
                      StrDup(5, vbTab) & "</td>" & vbCrLf &
                      StrDup(4, vbTab) & "</tr>" & vbCrLf &
                      StrDup(4, vbTab) & "<tr>" & vbCrLf &
                      StrDup(5, vbTab) & "<td align=""middle""><STRONG>Detalle de Recepciones </STRONG>" & vbCrLf &
                      StrDup(6, vbTab))
            ' Index 15 is the receptions grid, placed under its bold heading.
            parameterContainer.Controls(15).RenderControl(__w)
            __w.Write("</td>" & vbCrLf &
                      StrDup(4, vbTab) & "</tr>" & vbCrLf &
                      StrDup(4, vbTab) & "<tr>" & vbCrLf &
                      StrDup(5, vbTab) & "<td>" & vbCrLf &
                      StrDup(6, vbTab) & "<hr>" & vbCrLf &
                      StrDup(5, vbTab) & "</td>" & vbCrLf &
                      StrDup(4, vbTab) & "</tr>" & vbCrLf &
                      StrDup(4, vbTab) & "<tr>" & vbCrLf &
                      StrDup(5, vbTab) & "<td align=""middle""><STRONG>Detalle de Documentos </STRONG>" & vbCrLf &
                      StrDup(6, vbTab))
            ' Index 16 is the documents grid. The stored slice after it (offset 1205, length 355)
            ' supplies the markup that comes before the data-entry fields.
            parameterContainer.Controls(16).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 1205, 355, True)
            ' Each input is rendered directly followed by its validators in the same cell, so
            ' error markers appear right after the field. Here the terminal box at index 17 is
            ' followed by its required validator at 18 and its range validator at 19.
            parameterContainer.Controls(17).RenderControl(__w)
            parameterContainer.Controls(18).RenderControl(__w)
            parameterContainer.Controls(19).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf &
                      StrDup(11, vbTab) & "<TD>Folio Documento</TD>" & vbCrLf &
                      StrDup(11, vbTab) & "<TD>")
            parameterContainer.Controls(20).RenderControl(__w)
            parameterContainer.Controls(21).RenderControl(__w)
            parameterContainer.Controls(22).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf &
                      StrDup(10, vbTab) & "</TR>" & vbCrLf &
                      StrDup(10, vbTab) & "<TR>" & vbCrLf &
                      StrDup(11, vbTab) & "<TD>Tipo Documento</TD>" & vbCrLf &
                      StrDup(11, vbTab) & "<TD>")
            ' Index 23 is the type dropdown. The hidden type text box at 24 renders nothing, while
            ' its validators at 25 and 26 are still rendered in this cell.
            parameterContainer.Controls(23).RenderControl(__w)
            parameterContainer.Controls(24).RenderControl(__w)
            parameterContainer.Controls(25).RenderControl(__w)
            parameterContainer.Controls(26).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf &
                      StrDup(11, vbTab) & "<TD>Volumen Documentado</TD>" & vbCrLf &
                      StrDup(11, vbTab) & "<TD>")
            parameterContainer.Controls(27).RenderControl(__w)
            parameterContainer.Controls(28).RenderControl(__w)
            parameterContainer.Controls(29).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf &
                      StrDup(10, vbTab) & "</TR>" & vbCrLf &
                      StrDup(10, vbTab) & "<TR>" & vbCrLf &
                      StrDup(11, vbTab) & "<TD>Fecha Documento</TD>" & vbCrLf &
                      StrDup(11, vbTab) & "<TD>")
            ' Index 30 is the document date box, followed by its required validator and the date
            ' comparison at 31 and 32.
            parameterContainer.Controls(30).RenderControl(__w)
            parameterContainer.Controls(31).RenderControl(__w)
            parameterContainer.Controls(32).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf &
                      StrDup(11, vbTab) & "<TD>Clave Vehiculo</TD>" & vbCrLf &
                      StrDup(11, vbTab) & "<TD>")
            parameterContainer.Controls(33).RenderControl(__w)
            parameterContainer.Controls(34).RenderControl(__w)
            parameterContainer.Controls(35).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf &
                      StrDup(10, vbTab) & "</TR>" & vbCrLf &
                      StrDup(10, vbTab) & "<TR>" & vbCrLf &
                      StrDup(11, vbTab) & "<TD colSpan=""4""></TD>" & vbCrLf &
                      StrDup(10, vbTab) & "</TR>" & vbCrLf &
                      StrDup(10, vbTab) & "<TR>" & vbCrLf &
                      StrDup(11, vbTab) & "<TD align=""right"" colSpan=""4"">")
            ' The three buttons at indices 36 to 38 are right-aligned and separated by
            ' non-breaking spaces.
            parameterContainer.Controls(36).RenderControl(__w)
            __w.Write("&nbsp;")
            parameterContainer.Controls(37).RenderControl(__w)
            __w.Write("&nbsp;")
            parameterContainer.Controls(38).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf &
                      StrDup(10, vbTab) & "</TR>" & vbCrLf &
                      StrDup(9, vbTab) & "</TABLE>" & vbCrLf &
                      StrDup(8, vbTab) & "</td>" & vbCrLf &
                      StrDup(7, vbTab) & "</tr>" & vbCrLf &
                      StrDup(6, vbTab) & "</table>" & vbCrLf &
                      StrDup(5, vbTab) & "</td>" & vbCrLf &
                      StrDup(4, vbTab) & "</tr>" & vbCrLf &
                      StrDup(3, vbTab) & "</table>" & vbCrLf &
                      StrDup(2, vbTab))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As tanques_adminrecepciones_admin_recepcion_aspx)
            Me.InitializeCulture()
            Dim formaControl As HtmlForm = Me.__BuildControlforma()
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(formaControl)
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        ''' <summary>
        ''' Writes everything outside the form: the head with stylesheet and title, a menu script
        ''' assembled from stored slices and per-user entries, then the body with the logo image and
        ''' the form. The database query runs inside this method, during rendering.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & "<html>" & vbCrLf & vbTab & "<head>" & vbCrLf &
                      StrDup(2, vbTab) & "<LINK href=""/covesR/css/Estilo1.css"" rel=""stylesheet""></LINK>" & vbCrLf &
                      StrDup(2, vbTab))
            __w.Write("<title>.:Control Volumetrico:.</title>")
            Me.WriteUTF8ResourceString(__w, 1560, 337, True)

            ' Database work happens here, during rendering, so any connection or query error stops
            ' the page output part-way through.
            Dim comando As New SqlCommand()
            Dim conexion As SqlConnection
            Dim lector As SqlDataReader
            Dim PumpNumberEnabler As Integer
            Dim cadenaSql As String
            ' The connection string comes from application state under the key Conexion, which
            ' must be set before this page renders.
            Dim conexionADO As String = Application("Conexion")

            ' One flag per handled option code, all starting False. Codes returned by the query
            ' that are not in the Select Case below are ignored.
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

            cadenaSql = ""

            ' The query runs only when the session user value is numeric. Otherwise every flag
            ' stays False and PumpNumberEnabler stays 0, so the menu gets only its unconditional
            ' entries.
            If IsNumeric(Session("Usuario_COVES")) Then
              Try
                conexion = New SqlConnection(conexionADO)
                conexion.Open()
                comando.Connection = conexion
                ' Returns one row per option stored for the user. The PumpNumberEnabler subquery
                ' counts TPosCarga rows whose PumpNumberEnabler is above 0 and does not depend on
                ' the user, so every row carries the same count.
                cadenaSql = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) From TUsuariosCoves left outer join TOpcionesCovesAut on TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves Where TOpcionesCovesAut.NumUsuarioCoves = @NumUsuarioCoves"
                comando.CommandText = cadenaSql
                ' The session value is passed as a parameter instead of being concatenated into
                ' the SQL text.
                comando.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES"))
                lector = comando.ExecuteReader()
                While lector.Read()
                    ' Overwritten with the same count on each row. If the user has no option rows,
                    ' it keeps its initial value of 0.
                    PumpNumberEnabler = CInt(lector("PumpNumberEnabler"))
                    ' The option value is compared late-bound against string literals, so a
                    ' numeric column value such as 67 is converted and matches Case "67".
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
                ' Runs even when opening the connection or reading fails. It closes the reader
                ' before the connection, and skips either one that was never assigned. Any
                ' exception still propagates afterwards and aborts rendering.
                If lector IsNot Nothing Then lector.Close()
                If conexion IsNot Nothing Then conexion.Close()
              End Try
            End If

            ' Stored menu script slice (offset 1897, length 2180). The conditional entries that
            ' follow are spliced into it.
            Me.WriteUTF8ResourceString(__w, 1897, 2180, True)
            ' The Autoservicio submenu is added only when no row has PumpNumberEnabler set and
            ' option 67 is granted. For example, a count of 2 with option 67 omits it, and a count
            ' of 0 with option 67 shows it.
            If PumpNumberEnabler = 0 And opcion67 Then
                __w.Write(vbCrLf & "aI(""showmenu=Autoservicio;text=Autoservicio;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 4077, 274, False)
            ' Option 103 adds both stock entries, and option 105 adds the receptions entry, in
            ' that order within the same menu.
            If opcion103 Then
                __w.Write(vbCrLf & "aI(""text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;"");" & vbCrLf &
                          "aI(""text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;"");" & vbCrLf)
            End If
            If opcion105 Then
                __w.Write(vbCrLf & "aI(""text=Recepciones;url=/covesR/tanques/recepciones/recepcion.aspx;"");" & vbCrLf)
            End If
            ' Always written: a separator, the close-session entry and the exit entry. The closing
            ' brace then ends the current menu definition and opens the Reportes menu, so report
            ' entries written next belong to it.
            __w.Write(vbCrLf & "aI(""text=---------;url=;"");" & vbCrLf &
                      "aI(""text=Cerrar Session;url=/covesR/coves.aspx?abandon=1;"");" & vbCrLf &
                      "aI(""text=Salir;url=/covesR/comunes/salir.asp;"");" & vbCrLf &
                      "}" & vbCrLf & vbCrLf &
                      "with(milonic=new menuname(""Reportes"")){" & vbCrLf &
                      "margin=3;" & vbCrLf &
                      "style=vertStyle;" & vbCrLf &
                      "top=""offset=2"";" & vbCrLf)
            ' Option 57 adds the general reports entry and option 63 the custom reports entry.
            ' Both are optional, so this menu can be left with only what the next stored slice
            ' supplies.
            If opcion57 Then
                __w.Write(vbCrLf & "aI(""text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;"");" & vbCrLf)
            End If
            If opcion63 Then
                __w.Write(vbCrLf & "aI(""text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 4351, 361, True)
            ' Between stored slices, options 110, 55, 43 and 91 each add one entry. The order of
            ' these writes is the order the entries appear in the menu.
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
            Me.WriteUTF8ResourceString(__w, 4712, 268, True)
            If opcion109 Then
                __w.Write(vbCrLf & "aI(""text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;"");" & vbCrLf)
            End If
            ' Option 63 also adds this second reports entry, to a different menu from the one at
            ' the earlier option 63 check, so the user sees both.
            If opcion63 Then
                __w.Write(vbCrLf & "aI(""text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;"");" & vbCrLf)
            End If
            ' Option 91 gates a stored block and the station submenu entry. Option 120 is checked
            ' only inside this block, so granting 120 without 91 writes nothing.
            If opcion91 Then
                Me.WriteUTF8ResourceString(__w, 4980, 530, True)
                If opcion120 Then
                    __w.Write(vbCrLf & "aI(""text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;"");" & vbCrLf)
                End If
                __w.Write(vbCrLf & "aI(""showmenu=estacion;text=Estacion de Servicio;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 5510, 1242, True)
            ' Option 107 adds the dispenser status entry, ending with a tab that keeps the
            ' following stored slice indented.
            If opcion107 Then
                __w.Write(vbCrLf & "aI(""text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;"");" & vbCrLf & vbTab)
            End If
            Me.WriteUTF8ResourceString(__w, 6752, 285, True)
            ' The menu library script is included after the menu definitions have been written,
            ' then the head is closed and the body opened.
            __w.Write(vbCrLf & StrDup(2, vbTab) & "<SCRIPT language=""JavaScript"" src=""/covesR/js/MenuArriba/mmenu.js""></SCRIPT>" & vbCrLf &
                      vbTab & "</head>" & vbCrLf &
                      vbTab & "<body>" & vbCrLf &
                      StrDup(2, vbTab))
            __w.Write("<br>" & vbCrLf & "<br>" & vbCrLf & "<br>" & vbCrLf &
                      "<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 60px""><img src=""/covesR/design/coves.gif"" width=""130""></div>")
            ' The form, which is the page's only child.
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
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
            Return 1515696796
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
            Return Me.AspCompatBeginProcessRequest(context, cb, data)
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
            ' Completes the AspCompat request begun in BeginProcessRequest, finishing the same
            ' asynchronous operation.
            Me.AspCompatEndProcessRequest(ar)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' The synchronous entry point passes the request to the base page unchanged.
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
