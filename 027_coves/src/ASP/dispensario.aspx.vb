' Builds and renders a form for editing one dispenser record: number, description, IP, MAC and
' type fields with validators, hidden carry-over text boxes, Accept and Cancel buttons, a grid of
' loading positions and an add button. The constructor reads a shared string resource and a
' dependency list once per application domain, and FrameworkInitialize then points the page at
' that resource, builds the control tree and turns on request validation. BuildControlTree gives
' the page a single form, and BuildControlforma adds the form's children in a fixed order that
' RenderForma relies on, because it renders them by position between hand-written HTML. RenderPage
' writes the head, queries the current user's menu options from the database to decide which menu
' entries to emit, and then renders the form. Requests run through the ASP compatibility path
' enabled in the constructor.
Imports coves
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports BunnyBear

Namespace Global.ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class gasolinera_configdispensarios_dispensario_aspx
        Inherits coves.dispensario
        Implements System.Web.IHttpAsyncHandler

        ''' <summary>
        ''' Set once the first instance has filled the two shared fields below. Every later instance
        ''' reuses them, so the resource read and the dependency wrapping happen once per
        ''' application domain.
        ''' </summary>
        Private Shared initialized As Boolean
        ''' <summary>
        ''' Holds the page's string resource. FrameworkInitialize hands it to
        ''' SetStringResourcePointer so that each WriteUTF8ResourceString call can copy a slice of
        ''' it by offset and length.
        ''' </summary>
        Private Shared stringResource As Object
        ''' <summary>
        ''' Wrapped form of the six dependency paths, registered again on every instance in
        ''' FrameworkInitialize.
        ''' </summary>
        Private Shared fileDependencies As Object

        ''' <summary>
        ''' Runs for each request instance. The shared block inside runs only while initialized is
        ''' False, so only the first instance pays for reading the resource.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/gasolinera/configdispensarios/dispensario.aspx"
            If Not initialized Then
                stringResource = Me.ReadStringResource()
                ' Dim dependencies(5) gives six slots, indices 0 to 5. A change to the page or to
                ' any of the included files listed here invalidates the page.
                Dim dependencies(5) As String
                dependencies(0) = "~/gasolinera/configdispensarios/dispensario.aspx"
                dependencies(1) = "~/gasolinera/configdispensarios/dispensario.aspx.vb"
                dependencies(2) = "~/comunes/title.asp"
                dependencies(3) = "~/comunes/menu_arriba.aspx"
                dependencies(4) = "~/comunes/arriba.asp"
                dependencies(5) = "~/comunes/session_coves.asp"
                fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
            ' ScriptTimeout is in seconds, so 30000000 allows about 347 days (30000000 / 86400)
            ' before the request times out.
            Me.Server.ScriptTimeout = 30000000
            ' Required by BeginProcessRequest and EndProcessRequest, which go through the ASP
            ' compatibility path that runs the request on a single-threaded apartment thread.
            Me.AspCompatMode = True
        End Sub

        ''' <summary>
        ''' With automatic event wiring off, handlers such as Page_Load run only when they are
        ''' hooked explicitly, for example with Handles. A method that is merely named after the
        ''' event will not run.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Each BuildControl method creates one control and stores it in the field of the same name
        ''' so page code can reach it. It applies the theme skin before setting properties, so the
        ''' explicit values that follow win over the skin, and it returns the control for
        ''' BuildControlforma to add.
        ''' </summary>
        Private Function BuildControlMensaje() As BunnyBear.msgBox
            Dim ctrl As BunnyBear.msgBox = New BunnyBear.msgBox()
            Mensaje = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Mensaje"
            Return ctrl
        End Function

        Private Function BuildControlTitulo() As Label
            Dim ctrl As Label = New Label()
            Titulo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Titulo"
            Dim parser As IParserAccessor = ctrl
            ' The literal becomes the label's initial text; page code can replace it through the
            ' Titulo field.
            parser.AddParsedSubObject(New LiteralControl("Modificación de Dispensario"))
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden carrier: with Visible False the box is not rendered to the browser, so its Text
        ''' survives postbacks only through view state, never through form input. The next three
        ''' boxes work the same way.
        ''' </summary>
        Private Function BuildControlCNumDispensarioAnt() As TextBox
            Dim ctrl As TextBox = New TextBox()
            CNumDispensarioAnt = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumDispensarioAnt"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        Private Function BuildControlCNumUsuario() As TextBox
            Dim ctrl As TextBox = New TextBox()
            CNumUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumUsuario"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        Private Function BuildControlCNumEs() As TextBox
            Dim ctrl As TextBox = New TextBox()
            CNumEs = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumEs"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        Private Function BuildControlCNumPosCarga() As TextBox
            Dim ctrl As TextBox = New TextBox()
            CNumPosCarga = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumPosCarga"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        Private Function BuildControlLUsuario() As Label
            Dim ctrl As Label = New Label()
            LUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LUsuario"
            ctrl.CssClass = "Labels"
            Dim parser As IParserAccessor = ctrl
            ' Only the starting text. RenderForma places the label in the header row of the data
            ' table, next to "Usuario:".
            parser.AddParsedSubObject(New LiteralControl("Undefined"))
            Return ctrl
        End Function

        ''' <summary>
        ''' Required by VNumDispensario and range-checked by RENumDispensario. MaxLength 60 only
        ''' limits typing; the range validator decides which values are accepted.
        ''' </summary>
        Private Function BuildControlCNumDispensario() As TextBox
            Dim ctrl As TextBox = New TextBox()
            CNumDispensario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumDispensario"
            ctrl.Columns = 40
            ctrl.MaxLength = 60
            Return ctrl
        End Function

        Private Function BuildControlVNumDispensario() As RequiredFieldValidator
            Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
            VNumDispensario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VNumDispensario"
            ctrl.ControlToValidate = "CNumDispensario"
            ctrl.ErrorMessage = "*"
            Return ctrl
        End Function

        ''' <summary>
        ''' Validators other than RequiredFieldValidator pass an empty box, so this one judges only
        ''' non-empty input. For example, "0" and "101" fail, "1" and "100" pass, and "12a" fails
        ''' because it is not an Integer.
        ''' </summary>
        Private Function BuildControlRENumDispensario() As RangeValidator
            Dim ctrl As RangeValidator = New RangeValidator()
            RENumDispensario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RENumDispensario"
            ctrl.ControlToValidate = "CNumDispensario"
            ctrl.ErrorMessage = "Error"
            ctrl.Type = ValidationDataType.Integer
            ctrl.MinimumValue = "1"
            ctrl.MaximumValue = "100"
            Return ctrl
        End Function

        ''' <summary>
        ''' Bold label shown beside "No. ES". It has no initial text here, so it stays empty unless
        ''' page code sets it.
        ''' </summary>
        Private Function BuildControlLNumEs() As Label
            Dim ctrl As Label = New Label()
            LNumEs = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LNumEs"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        ''' <summary>
        ''' MaxLength 20 caps typed input. The field is required and also pattern-checked.
        ''' </summary>
        Private Function BuildControlCDescripcion() As TextBox
            Dim ctrl As TextBox = New TextBox()
            CDescripcion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CDescripcion"
            ctrl.Columns = 40
            ctrl.MaxLength = 20
            Return ctrl
        End Function

        Private Function BuildControlVDescripcion() As RequiredFieldValidator
            Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
            VDescripcion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VDescripcion"
            ctrl.ControlToValidate = "CDescripcion"
            ctrl.ErrorMessage = "*"
            Return ctrl
        End Function

        ''' <summary>
        ''' The pattern must match the whole value. Its bracket class allows, in any number
        ''' including none, letters, ñ and Ñ, accented vowels, digits, whitespace, the symbols _ . -
        ''' # @ + and a literal "[". For example, "Isla 3 #2" passes and "a/b" fails on "/".
        ''' </summary>
        Private Function BuildControlREDescripcion() As RegularExpressionValidator
            Dim ctrl As RegularExpressionValidator = New RegularExpressionValidator()
            REDescripcion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "REDescripcion"
            ctrl.ControlToValidate = "CDescripcion"
            ctrl.ErrorMessage = "Error"
            ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"
            Return ctrl
        End Function

        ''' <summary>
        ''' No RequiredFieldValidator targets this box, so an empty address is accepted and only the
        ''' character check in REDireccionIP applies. Columns keeps its default.
        ''' </summary>
        Private Function BuildControlCDireccionIP() As TextBox
            Dim ctrl As TextBox = New TextBox()
            CDireccionIP = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CDireccionIP"
            ctrl.MaxLength = 20
            Return ctrl
        End Function

        Private Function BuildControlREDireccionIP() As RegularExpressionValidator
            Dim ctrl As RegularExpressionValidator = New RegularExpressionValidator()
            REDireccionIP = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "REDireccionIP"
            ctrl.ControlToValidate = "CDireccionIP"
            ctrl.ErrorMessage = "Error"
            ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"
            Return ctrl
        End Function

        ''' <summary>
        ''' MaxLength 12 bounds input. The field is required by VMAC and character-checked by REMAC.
        ''' </summary>
        Private Function BuildControlCMAC() As TextBox
            Dim ctrl As TextBox = New TextBox()
            CMAC = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CMAC"
            ctrl.Columns = 40
            ctrl.MaxLength = 12
            Return ctrl
        End Function

        Private Function BuildControlVMAC() As RequiredFieldValidator
            Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
            VMAC = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VMAC"
            ctrl.ControlToValidate = "CMAC"
            ctrl.ErrorMessage = "*"
            Return ctrl
        End Function

        Private Function BuildControlREMAC() As RegularExpressionValidator
            Dim ctrl As RegularExpressionValidator = New RegularExpressionValidator()
            REMAC = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "REMAC"
            ctrl.ControlToValidate = "CMAC"
            ctrl.ErrorMessage = "Error"
            ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"
            Return ctrl
        End Function

        ''' <summary>
        ''' Items come from data binding done by page code: each row's TipoDisp becomes an item
        ''' value and Descripcion its shown text. Nothing is added here, so the list stays empty
        ''' until it is bound.
        ''' </summary>
        Private Function BuildControlCTipoDisp() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            CTipoDisp = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CTipoDisp"
            ctrl.DataValueField = "TipoDisp"
            ctrl.DataTextField = "Descripcion"
            Return ctrl
        End Function

        ''' <summary>
        ''' Validation stays on, so the required, range and pattern validators run on this postback.
        ''' A Click handler still runs, but Page.IsValid is False if any validator fails.
        ''' </summary>
        Private Function BuildControlBtnAceptar() As Button
            Dim ctrl As Button = New Button()
            BtnAceptar = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnAceptar"
            ctrl.Text = "Aceptar"
            ctrl.Width = New Unit(70.0, UnitType.Pixel)
            Return ctrl
        End Function

        Private Function BuildControlBtnCancelar() As Button
            Dim ctrl As Button = New Button()
            BtnCancelar = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnCancelar"
            ctrl.Text = "Cancelar"
            ctrl.Width = New Unit(70.0, UnitType.Pixel)
            ' Cancel skips validation, so it posts back even when the required fields are empty or
            ' invalid.
            ctrl.CausesValidation = False
            Return ctrl
        End Function

        ''' <summary>
        ''' Turning off wrapping in body cells keeps each grid row on one line.
        ''' </summary>
        Private Sub BuildGridItemStyle(ByVal style As TableItemStyle)
            style.Wrap = False
        End Sub

        ''' <summary>
        ''' Header cells use bold white Verdana on RGB(0, 0, 153). That is the same colour as the
        ''' #000099 header row that RenderForma writes for the "Datos Generales" table, since 153 is
        ''' hex 99.
        ''' </summary>
        Private Sub BuildGridHeaderStyle(ByVal style As TableItemStyle)
            Dim fontNames(0) As String
            fontNames(0) = "Verdana"
            style.Font.Names = fontNames
            style.Font.Bold = True
            style.Wrap = False
            style.HorizontalAlign = HorizontalAlign.Center
            style.ForeColor = System.Drawing.Color.White
            style.BackColor = System.Drawing.Color.FromArgb(0, 0, 153)
        End Sub

        ''' <summary>
        ''' Every visible data column centres its cells; Descripcion also makes its cells bold.
        ''' </summary>
        Private Sub BuildNumEsItemStyle(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        ''' <summary>
        ''' Each BuildColumn method makes one column bound to a field of the grid's data source. The
        ''' field name must exist in whatever data is bound, or binding fails.
        ''' </summary>
        Private Function BuildColumnNumEs() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            column.DataField = "NumEs"
            column.HeaderText = "No. ES"
            BuildNumEsItemStyle(column.ItemStyle)
            Return column
        End Function

        Private Sub BuildNumDispensarioItemStyle(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        Private Function BuildColumnNumDispensario() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            column.DataField = "NumDispensario"
            column.HeaderText = "Dispensario"
            BuildNumDispensarioItemStyle(column.ItemStyle)
            Return column
        End Function

        Private Sub BuildNumPosCargaItemStyle(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        Private Function BuildColumnNumPosCarga() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            column.DataField = "NumPosCarga"
            column.HeaderText = "Pos Carga"
            BuildNumPosCargaItemStyle(column.ItemStyle)
            Return column
        End Function

        Private Sub BuildManguerasItemStyle(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        Private Function BuildColumnMangueras() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            column.DataField = "Mangueras"
            column.HeaderText = "Mangueras"
            BuildManguerasItemStyle(column.ItemStyle)
            Return column
        End Function

        Private Sub BuildDescripcionItemStyle(ByVal style As TableItemStyle)
            style.Font.Bold = True
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        Private Function BuildColumnDescripcion() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            column.DataField = "Descripcion"
            column.HeaderText = "Descripcion"
            BuildDescripcionItemStyle(column.ItemStyle)
            Return column
        End Function

        Private Sub BuildImpresoraItemStyle(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        Private Function BuildColumnImpresora() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            column.DataField = "Impresora"
            column.HeaderText = "Impresora"
            BuildImpresoraItemStyle(column.ItemStyle)
            Return column
        End Function

        Private Sub BuildEliminarItemStyle(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        ''' <summary>
        ''' Clicking this link posts back with CommandName "Delete", which the DataGrid raises as
        ''' its DeleteCommand event for the clicked row.
        ''' </summary>
        Private Function BuildColumnEliminar() As ButtonColumn
            Dim column As ButtonColumn = New ButtonColumn()
            column.Text = "Eliminar"
            column.HeaderText = "Eliminar"
            column.CommandName = "Delete"
            BuildEliminarItemStyle(column.ItemStyle)
            Return column
        End Function

        ''' <summary>
        ''' Only Modificar sets its own header style. The other headers take the grid-wide header
        ''' style from BuildGridHeaderStyle.
        ''' </summary>
        Private Sub BuildModificarHeaderStyle(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        Private Sub BuildModificarItemStyle(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        ''' <summary>
        ''' CommandName "Edit" makes the DataGrid raise EditCommand for the clicked row.
        ''' </summary>
        Private Function BuildColumnModificar() As ButtonColumn
            Dim column As ButtonColumn = New ButtonColumn()
            column.Text = "Modificar"
            column.HeaderText = "Modificar"
            column.CommandName = "Edit"
            BuildModificarHeaderStyle(column.HeaderStyle)
            BuildModificarItemStyle(column.ItemStyle)
            Return column
        End Function

        ''' <summary>
        ''' Hidden columns render nothing because Visible is False, but their cells are still
        ''' created and filled on binding. Handlers can therefore read these values by cell index
        ''' without showing them. The next six columns work the same way.
        ''' </summary>
        Private Function BuildColumnProducto1() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            column.Visible = False
            column.DataField = "Producto1"
            Return column
        End Function

        Private Function BuildColumnProducto2() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            column.Visible = False
            column.DataField = "Producto2"
            Return column
        End Function

        Private Function BuildColumnProducto3() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            column.Visible = False
            column.DataField = "Producto3"
            Return column
        End Function

        Private Function BuildColumnNumManguera1() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            column.Visible = False
            column.DataField = "NumManguera1"
            Return column
        End Function

        Private Function BuildColumnNumManguera2() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            column.Visible = False
            column.DataField = "NumManguera2"
            Return column
        End Function

        Private Function BuildColumnNumManguera3() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            column.Visible = False
            column.DataField = "NumManguera3"
            Return column
        End Function

        Private Function BuildColumnFechaMov() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            column.Visible = False
            column.DataField = "FechaMov"
            Return column
        End Function

        ''' <summary>
        ''' This order fixes the cell indices: 0 NumEs, 1 NumDispensario, 2 NumPosCarga, 3
        ''' Mangueras, 4 Descripcion, 5 Impresora, 6 Eliminar, 7 Modificar, 8 to 10 Producto1 to 3,
        ''' 11 to 13 NumManguera1 to 3, and 14 FechaMov. Inserting or moving a column shifts every
        ''' later index.
        ''' </summary>
        Private Sub BuildGridColumns(ByVal columns As DataGridColumnCollection)
            columns.Add(BuildColumnNumEs())
            columns.Add(BuildColumnNumDispensario())
            columns.Add(BuildColumnNumPosCarga())
            columns.Add(BuildColumnMangueras())
            columns.Add(BuildColumnDescripcion())
            columns.Add(BuildColumnImpresora())
            columns.Add(BuildColumnEliminar())
            columns.Add(BuildColumnModificar())
            columns.Add(BuildColumnProducto1())
            columns.Add(BuildColumnProducto2())
            columns.Add(BuildColumnProducto3())
            columns.Add(BuildColumnNumManguera1())
            columns.Add(BuildColumnNumManguera2())
            columns.Add(BuildColumnNumManguera3())
            columns.Add(BuildColumnFechaMov())
        End Sub

        ''' <summary>
        ''' Numbered page links appear only when paging is turned on for the grid; AllowPaging is
        ''' not set in this class.
        ''' </summary>
        Private Sub BuildGridPagerStyle(ByVal style As DataGridPagerStyle)
            style.Mode = PagerMode.NumericPages
        End Sub

        ''' <summary>
        ''' With AutoGenerateColumns False, only the columns from BuildGridColumns appear. The grid
        ''' spans the full width, shows a footer row, and stays empty until page code binds data to
        ''' it.
        ''' </summary>
        Private Function BuildControlDatosPosCarga() As DataGrid
            Dim ctrl As DataGrid = New DataGrid()
            DatosPosCarga = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "DatosPosCarga"
            ctrl.Font.Size = FontUnit.XSmall
            Dim fontNames(0) As String
            fontNames(0) = "Verdana"
            ctrl.Font.Names = fontNames
            ctrl.HorizontalAlign = HorizontalAlign.Center
            ctrl.AutoGenerateColumns = False
            ctrl.Width = New Unit(100.0, UnitType.Percentage)
            ctrl.ShowFooter = True
            BuildGridItemStyle(ctrl.ItemStyle)
            BuildGridHeaderStyle(ctrl.HeaderStyle)
            BuildGridColumns(ctrl.Columns)
            BuildGridPagerStyle(ctrl.PagerStyle)
            Return ctrl
        End Function

        ''' <summary>
        ''' CausesValidation is left on, so this button's postback triggers the same form validation
        ''' as Aceptar.
        ''' </summary>
        Private Function BuildControlBtnAlta() As Button
            Dim ctrl As Button = New Button()
            BtnAlta = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnAlta"
            ctrl.Text = "Agregar Posicion de Carga"
            Return ctrl
        End Function

        ''' <summary>
        ''' Children are added in a fixed order, and RenderForma renders them by position, from
        ''' index 0 (Mensaje) through index 23 (BtnAlta). Adding, removing or reordering a line
        ''' below shifts those indices and puts controls in the wrong table cells.
        ''' </summary>
        Private Function BuildControlforma() As HtmlForm
            Dim ctrl As HtmlForm = New HtmlForm()
            forma = ctrl
            ctrl.ID = "forma"
            ctrl.Name = "forma"
            Dim attributes As IAttributeAccessor = ctrl
            ' The onsubmit handler calls subm(), which RenderPage writes as an empty script
            ' function.
            attributes.SetAttribute("onsubmit", "subm();")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(BuildControlMensaje())
            parser.AddParsedSubObject(BuildControlTitulo())
            parser.AddParsedSubObject(BuildControlCNumDispensarioAnt())
            parser.AddParsedSubObject(BuildControlCNumUsuario())
            parser.AddParsedSubObject(BuildControlCNumEs())
            parser.AddParsedSubObject(BuildControlCNumPosCarga())
            parser.AddParsedSubObject(BuildControlLUsuario())
            parser.AddParsedSubObject(BuildControlCNumDispensario())
            parser.AddParsedSubObject(BuildControlVNumDispensario())
            parser.AddParsedSubObject(BuildControlRENumDispensario())
            parser.AddParsedSubObject(BuildControlLNumEs())
            parser.AddParsedSubObject(BuildControlCDescripcion())
            parser.AddParsedSubObject(BuildControlVDescripcion())
            parser.AddParsedSubObject(BuildControlREDescripcion())
            parser.AddParsedSubObject(BuildControlCDireccionIP())
            parser.AddParsedSubObject(BuildControlREDireccionIP())
            parser.AddParsedSubObject(BuildControlCMAC())
            parser.AddParsedSubObject(BuildControlVMAC())
            parser.AddParsedSubObject(BuildControlREMAC())
            parser.AddParsedSubObject(BuildControlCTipoDisp())
            parser.AddParsedSubObject(BuildControlBtnAceptar())
            parser.AddParsedSubObject(BuildControlBtnCancelar())
            parser.AddParsedSubObject(BuildControlDatosPosCarga())
            parser.AddParsedSubObject(BuildControlBtnAlta())
            ' The delegate replaces the form's default child rendering, so only what RenderForma
            ' writes appears inside the form tag.
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderForma))
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes the form's inner markup by hand and drops each child into place through
        ''' container.Controls(n), where n matches the add order in BuildControlforma. Fixed text
        ''' comes either from string literals or from WriteUTF8ResourceString slices of the shared
        ''' resource.
        ''' </summary>
        Private Sub RenderForma(ByVal output As HtmlTextWriter, ByVal container As Control)
            output.Write(vbCrLf & "            ")
            container.Controls(0).RenderControl(output)
            output.Write(vbCrLf & StrDup(3, vbTab))
            ' Request(...) looks the name up in the query string, form, cookies and server
            ' variables in turn. Each of these three values is carried forward into the next post
            ' as a hidden field, HTML-encoded before it goes into the value attribute. A missing
            ' value leaves the attribute empty.
            output.Write("<input type=""hidden"" name=""CSobreNombre"" value=""")
            output.Write(Server.HtmlEncode(Request("CSobreNombre")))
            output.Write(""" /> " & vbCrLf & "<input type=""hidden"" name=""CClave"" value=""")
            output.Write(Server.HtmlEncode(Request("CClave")))
            output.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""NumEs"" value=""")
            output.Write(Server.HtmlEncode(Request("NumEs")))
            output.Write(""" />" & vbCrLf)
            ' The comparison is late-bound, so a missing session value compares as zero. Both a
            ' missing user and a number of 0 or less take this branch and write the extra script,
            ' while a positive number skips it.
            If Session("Usuario_COVES") <= 0 Then
                ' Writes the resource slice at offset 0, length 729. The slices used by both
                ' render methods follow each other with no gaps: 0+729=729, 729+415=1144,
                ' 1144+337=1481, and so on up to 6336+285=6621.
                Me.WriteUTF8ResourceString(output, 0, 729, True)
                ' The Action session value is written directly after the resource slice. The
                ' literal that follows appends "&Bandera=1" to it and ends with a closing script
                ' tag.
                output.Write(Session("Action"))
                output.Write("&Bandera=1""" & vbTab & vbCrLf & StrDup(2, vbTab) & "document.forma.submit();" & StrDup(2, vbTab) & vbCrLf & vbTab & "}" & vbCrLf & vbTab & "else" & vbCrLf & vbTab & "{" & vbCrLf & StrDup(2, vbTab) & "location='/covesR/comunes/salir.aspx';" & vbCrLf & vbTab & "}*/" & vbCrLf & vbTab & "</script>" & vbCrLf)
            End If
            output.Write(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">")
            ' Index 1 is Titulo, centred in the first row of the main table.
            container.Controls(1).RenderControl(output)
            output.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<hr>" & vbCrLf & StrDup(6, vbTab))
            ' Indices 2 to 5 are the four hidden carrier boxes. Because Visible is False they
            ' write nothing, so this row shows only the horizontal rule.
            container.Controls(2).RenderControl(output)
            container.Controls(3).RenderControl(output)
            container.Controls(4).RenderControl(output)
            output.Write(vbCrLf & StrDup(6, vbTab))
            container.Controls(5).RenderControl(output)
            output.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf & StrDup(7, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & StrDup(8, vbTab) & "<td>Datos Generales</td>" & vbCrLf & StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(9, vbTab))
            ' Index 6 is LUsuario, placed in the header row after "Usuario:".
            container.Controls(6).RenderControl(output)
            output.Write("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "<tr>" & vbCrLf & StrDup(8, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(9, vbTab) & "<table class=""TablaAncha"" id=""T1"" align=""center"">" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>No. Dispensario</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            ' Indices 7 to 9 are the number box followed by its required and range validators, so
            ' their error text appears right after the box.
            container.Controls(7).RenderControl(output)
            container.Controls(8).RenderControl(output)
            container.Controls(9).RenderControl(output)
            output.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>No. ES</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>")
            ' Index 10 is LNumEs.
            container.Controls(10).RenderControl(output)
            output.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<td>Descripcion</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            ' Indices 11 to 13 are the description box with its required and pattern validators.
            container.Controls(11).RenderControl(output)
            container.Controls(12).RenderControl(output)
            container.Controls(13).RenderControl(output)
            output.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>Direccion IP</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>")
            ' Indices 14 and 15 are the IP box and its pattern validator; no required validator
            ' exists for this field.
            container.Controls(14).RenderControl(output)
            container.Controls(15).RenderControl(output)
            output.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<td>MAC</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            ' Indices 16 to 18 are the MAC box with its required and pattern validators.
            container.Controls(16).RenderControl(output)
            container.Controls(17).RenderControl(output)
            container.Controls(18).RenderControl(output)
            output.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD align=""middle"" colSpan=""2"">&nbsp;</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<td>Tipo Dispensario</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            ' Index 19 is the type drop-down.
            container.Controls(19).RenderControl(output)
            output.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD align=""middle"" colSpan=""2"">&nbsp;</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<td></td>" & vbCrLf & StrDup(11, vbTab) & "<td></td>" & vbCrLf & StrDup(11, vbTab) & "<TD align=""middle"" colSpan=""2"">")
            ' Indices 20 and 21 are Aceptar and Cancelar, separated by a non-breaking space.
            container.Controls(20).RenderControl(output)
            output.Write("&nbsp;")
            container.Controls(21).RenderControl(output)
            ' The resource slice at offset 729, length 415, sits between the buttons and the grid,
            ' which is index 22.
            Me.WriteUTF8ResourceString(output, 729, 415, True)
            container.Controls(22).RenderControl(output)
            output.Write("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(6, vbTab) & "</table>" & vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">")
            ' Index 23, BtnAlta, is centred in the last row of the main table.
            container.Controls(23).RenderControl(output)
            output.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(3, vbTab) & "</table>" & vbCrLf & StrDup(2, vbTab))
        End Sub

        ''' <summary>
        ''' Culture is set up before any control exists. The page then gets exactly one parsed
        ''' child, the form, which is why RenderPage renders container.Controls(0).
        ''' </summary>
        Private Sub BuildControlTree(ByVal page As gasolinera_configdispensarios_dispensario_aspx)
            InitializeCulture()
            Dim form As HtmlForm = BuildControlforma()
            Dim parser As IParserAccessor = page
            parser.AddParsedSubObject(form)
            ' RenderPage takes over the page's child rendering, so all markup outside the form
            ' comes from it.
            page.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderPage))
        End Sub

        ''' <summary>
        ''' Writes the document head, builds the top menu script from the current user's
        ''' permissions, and then renders the form in the body. Every permission flag starts False
        ''' and only a database row can set it, so a visitor without a numeric session user sees
        ''' only the entries written unconditionally.
        ''' </summary>
        Private Sub RenderPage(ByVal output As HtmlTextWriter, ByVal container As Control)
            output.Write(vbCrLf & "<html>" & vbCrLf & vbTab & "<head>" & vbCrLf & StrDup(2, vbTab) & "<LINK href=""/covesR/css/Estilo1.css"" rel=""stylesheet""></LINK>" & vbCrLf & StrDup(2, vbTab))
            output.Write("<title>.:Control Volumetrico:.</title>")
            ' Resource slice at offset 1144, length 337; the offsets continue from where
            ' RenderForma's slices end (729+415=1144).
            Me.WriteUTF8ResourceString(output, 1144, 337, True)
            Dim Opcion120, Opcion67, Opcion55, Opcion110, Opcion109, Opcion13 As Boolean
            Dim cmd As SqlCommand
            Dim conn As SqlConnection = Nothing
            cmd = New SqlCommand()
            Dim Opcion91, Opcion14, Opcion43, Opcion53, Opcion51, Opcion12, Opcion42, Opcion11, Opcion41, Opcion107, Opcion103, Opcion69, Opcion71, Opcion73 As Boolean
            Dim PumpNumberEnabler As Integer
            Dim Opcion105 As Boolean
            Dim reader As SqlDataReader = Nothing
            Dim Opcion101, Opcion57, Opcion63 As Boolean
            Dim strSql As String
            ' The connection string comes from application state, which every request shares.
            Dim conexion As String = CStr(Application("Conexion"))
            strSql = ""
            Opcion11 = False
            Opcion12 = False
            Opcion13 = False
            Opcion14 = False
            Opcion41 = False
            Opcion42 = False
            Opcion43 = False
            Opcion69 = False
            Opcion53 = False
            Opcion55 = False
            Opcion71 = False
            Opcion73 = False
            Opcion51 = False
            Opcion91 = False
            Opcion120 = False
            Opcion101 = False
            Opcion67 = False
            Opcion57 = False
            Opcion63 = False
            Opcion103 = False
            Opcion105 = False
            Opcion107 = False
            Opcion110 = False
            Opcion109 = False
            ' IsNumeric guards the CDbl call below. For a missing or non-numeric session value, no
            ' connection is opened, every flag stays False and PumpNumberEnabler stays 0.
            If IsNumeric(Session("Usuario_COVES")) Then
                conn = New SqlConnection(conexion)
                Try
                conn.Open()
                cmd.Connection = conn
                ' Returns one row per option granted to the user. The WHERE on TOpcionesCovesAut
                ' keeps only users that have at least one option row. Each row also carries the
                ' same count of TPosCarga rows whose PumpNumberEnabler is above 0.
                strSql = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) From TUsuariosCoves left outer join TOpcionesCovesAut on TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves Where TOpcionesCovesAut.NumUsuarioCoves = @NumUsuarioCoves"
                cmd.CommandText = strSql
                ' The session value is passed as a Double parameter, so "17" becomes 17.0. The
                ' value is bound as a parameter rather than joined into the SQL text.
                cmd.Parameters.AddWithValue("@NumUsuarioCoves", CDbl(Session("Usuario_COVES")))
                reader = cmd.ExecuteReader()
                While reader.Read()
                    ' Every row carries the same count, so the value left after the last row
                    ' equals the first row's value. With no rows it stays 0.
                    PumpNumberEnabler = CInt(reader("PumpNumberEnabler"))
                    ' Late-bound comparison against the string cases. An option value not in this
                    ' list sets nothing, and a repeated option just sets the same flag again.
                    Select Case reader("opcion")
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
                            Opcion43 = True
                        Case "51"
                            Opcion51 = True
                        Case "53"
                            Opcion53 = True
                        Case "55"
                            Opcion55 = True
                        Case "57"
                            Opcion57 = True
                        Case "63"
                            Opcion63 = True
                        Case "67"
                            Opcion67 = True
                        Case "69"
                            Opcion69 = True
                        Case "71"
                            Opcion71 = True
                        Case "73"
                            Opcion73 = True
                        Case "91"
                            Opcion91 = True
                        Case "101"
                            Opcion101 = True
                        Case "103"
                            Opcion103 = True
                        Case "105"
                            Opcion105 = True
                        Case "107"
                            Opcion107 = True
                        Case "109"
                            Opcion109 = True
                        Case "110"
                            Opcion110 = True
                        Case "120"
                            Opcion120 = True
                    End Select
                End While
                Finally
                    ' Runs whether or not the query succeeds. The reader is closed before the
                    ' connection, and reader is still Nothing if Open or ExecuteReader threw.
                    ' After cleanup, any exception still ends the rendering.
                    If reader IsNot Nothing Then reader.Close()
                    conn.Close()
                End Try
            End If
            ' Resource slice at offset 1481, length 2180. The optional entries below sit between
            ' fixed slices, so moving a block changes which menu it lands in.
            Me.WriteUTF8ResourceString(output, 1481, 2180, True)
            ' Besides Opcion67, the Autoservicio entry also requires PumpNumberEnabler to be 0.
            If PumpNumberEnabler = 0 And Opcion67 Then
                output.Write(vbCrLf & "aI(""showmenu=Autoservicio;text=Autoservicio;"");" & vbCrLf)
            End If
            ' Resource slice at offset 3661, length 274, written before the optional entries that
            ' follow.
            Me.WriteUTF8ResourceString(output, 3661, 274, False)
            ' Opcion103 adds two entries at once.
            If Opcion103 Then
                output.Write(vbCrLf & "aI(""text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;"");" & vbCrLf & "aI(""text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;"");" & vbCrLf)
            End If
            If Opcion105 Then
                output.Write(vbCrLf & "aI(""text=Recepciones;url=/covesR/tanques/recepciones/recepcion.aspx;"");" & vbCrLf)
            End If
            ' Fixed trailer for the current menu: a separator, close-session and exit entries, and
            ' a closing brace. It then starts a new menu named "Reportes", so the next two
            ' optional entries go into that menu.
            output.Write(vbCrLf & "aI(""text=---------;url=;"");" & vbCrLf & "aI(""text=Cerrar Session;url=/covesR/coves.aspx?abandon=1;"");" & vbCrLf & "aI(""text=Salir;url=/covesR/comunes/salir.asp;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Reportes"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If Opcion57 Then
                output.Write(vbCrLf & "aI(""text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;"");" & vbCrLf)
            End If
            ' Opcion63 is used twice: here for the report viewer entry, and again further down for
            ' the report format list.
            If Opcion63 Then
                output.Write(vbCrLf & "aI(""text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf)
            End If
            ' Resource slice at offset 3935, length 361. The four optional entries after it land
            ' in the menu that this slice leaves open.
            Me.WriteUTF8ResourceString(output, 3935, 361, True)
            If Opcion110 Then
                output.Write(vbCrLf & "aI(""text=Capturar Recepciones;url=/covesR/tanques/adminrecepciones/admin_recep.aspx;"");" & vbCrLf)
            End If
            If Opcion55 Then
                output.Write(vbCrLf & "aI(""text=Cambio de Precios;url=/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx;"");" & vbCrLf)
            End If
            If Opcion43 Then
                output.Write(vbCrLf & "aI(""text=Usuarios;url=/covesR/usuarios/listar_usuarios.aspx;"");" & vbCrLf)
            End If
            ' Opcion91 also gates a whole block further down.
            If Opcion91 Then
                output.Write(vbCrLf & "aI(""text=Registro Bitacora;url=/covesR/gasolinera/registrobitacora/reg_bitacora.aspx;"");" & vbCrLf)
            End If
            ' Resource slice at offset 4296, length 268, followed by two more optional entries.
            Me.WriteUTF8ResourceString(output, 4296, 268, True)
            If Opcion109 Then
                output.Write(vbCrLf & "aI(""text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;"");" & vbCrLf)
            End If
            If Opcion63 Then
                output.Write(vbCrLf & "aI(""text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;"");" & vbCrLf)
            End If
            ' Only users with Opcion91 get this resource slice and the "Estacion de Servicio"
            ' entry. Opcion120 is nested inside, so it has no effect without Opcion91.
            If Opcion91 Then
                Me.WriteUTF8ResourceString(output, 4564, 530, True)
                If Opcion120 Then
                    output.Write(vbCrLf & "aI(""text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;"");" & vbCrLf)
                End If
                output.Write(vbCrLf & "aI(""showmenu=estacion;text=Estacion de Servicio;"");" & vbCrLf)
            End If
            ' Resource slice at offset 5094, length 1242.
            Me.WriteUTF8ResourceString(output, 5094, 1242, True)
            If Opcion107 Then
                output.Write(vbCrLf & "aI(""text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;"");" & vbCrLf & vbTab)
            End If
            ' Last resource slice, at offset 6336, length 285, ending at 6621.
            Me.WriteUTF8ResourceString(output, 6336, 285, True)
            ' Loads the menu script library and defines subm(), the empty function the form's
            ' onsubmit calls. It then closes the head and opens the body.
            output.Write(vbCrLf & StrDup(2, vbTab) & "<SCRIPT language=""JavaScript"" src=""/covesR/js/MenuArriba/mmenu.js""></SCRIPT>" & vbCrLf & StrDup(2, vbTab) & "<script>" & vbCrLf & StrDup(2, vbTab) & "function subm()" & vbCrLf & StrDup(2, vbTab) & "{" & vbCrLf & StrDup(3, vbTab) & vbCrLf & StrDup(2, vbTab) & "}" & vbCrLf & StrDup(2, vbTab) & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & StrDup(2, vbTab) & vbCrLf & StrDup(2, vbTab))
            output.Write("<br>" & vbCrLf & "<br>" & vbCrLf & "<br>" & vbCrLf & "<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 60px""><img src=""/covesR/design/coves.gif"" width=""130""></div>")
            ' The page's only child is the form added in BuildControlTree; its content comes from
            ' RenderForma.
            container.Controls(0).RenderControl(output)
            output.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        ''' <summary>
        ''' The order matters. The resource pointer must be set before any render method calls
        ''' WriteUTF8ResourceString, and the control tree must exist before the page lifecycle
        ''' starts. ValidateInput makes later reads of form, query-string and cookie values throw
        ''' when they hold markup-like text, which covers the Request(...) reads in RenderForma.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(stringResource, 0)
            BuildControlTree(Me)
            Me.AddWrappedFileDependencies(fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Fixed value that identifies this page type when view state is written and checked on
        ''' postback.
        ''' </summary>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -941973667
        End Function

        ''' <summary>
        ''' Async entry point. Because AspCompatMode is True, the request goes to the ASP
        ''' compatibility processing, which runs it on a single-threaded apartment thread and
        ''' invokes cb when it finishes.
        ''' </summary>
        Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As AsyncCallback, ByVal data As Object) As IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
            Return Me.AspCompatBeginProcessRequest(context, cb, data)
        End Function

        ''' <summary>
        ''' Completes the request that BeginProcessRequest started, and must receive the
        ''' IAsyncResult that call returned.
        ''' </summary>
        Public Overridable Sub EndProcessRequest(ByVal ar As IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
            Me.AspCompatEndProcessRequest(ar)
        End Sub

        ''' <summary>
        ''' Synchronous path, passed to the base page unchanged.
        ''' </summary>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
