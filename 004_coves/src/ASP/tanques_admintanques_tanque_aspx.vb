Imports coves
Namespace Global.ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class tanques_admintanques_tanque_aspx
        Inherits coves.Migrated_tanque
        Implements System.Web.IHttpAsyncHandler

        ''' <summary>
        ''' Shared by every instance of this page type. The first constructor run sets it to True,
        ''' so the string resource and the dependency list below are loaded once and then reused by
        ''' later instances.
        ''' </summary>
        Private Shared __initialized As Boolean

        ''' <summary>
        ''' Holds the page's string resource. It is read once in the constructor and passed to
        ''' SetStringResourcePointer in FrameworkInitialize. Every CreateResourceBasedLiteralControl
        ''' and WriteUTF8ResourceString call in this class takes markup out of it by offset and
        ''' length, so it must be set before the control tree is built.
        ''' </summary>
        Private Shared __stringResource As Object

        ''' <summary>
        ''' Wrapped form of the eight virtual paths listed in the constructor. FrameworkInitialize
        ''' attaches it to each instance, which tells the framework which files this page's output
        ''' depends on.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' Sets up each new instance. The virtual path is assigned every time. The shared resource
        ''' and dependency data are loaded only on the first construction. The script timeout and
        ''' compat mode are set on every instance. Because AspCompatMode is set here, before any
        ''' request handling, the asynchronous entry points at the end of the class run the page
        ''' through the ASP compatibility path.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/tanques/admintanques/tanque.aspx"
            ' Keeps the one-time work from repeating. A later instance finds __initialized already
            ' True and skips straight to the timeout and compat settings.
            If (tanques_admintanques_tanque_aspx.__initialized = False) Then
                ' Must run before FrameworkInitialize, because that method passes this value to
                ' SetStringResourcePointer for the resource-based literals.
                tanques_admintanques_tanque_aspx.__stringResource = Me.ReadStringResource()
                Dim dependencies() As String
                ' New String(7) allocates indices 0 through 7, which is eight slots and matches
                ' the eight assignments that follow. Adding a dependency means raising this bound
                ' too, or the extra assignment throws an index-out-of-range exception.
                dependencies = New String(7) {}
                dependencies(0) = "~/tanques/admintanques/tanque.aspx"
                dependencies(1) = "~/comunes/salir.aspx"
                dependencies(2) = "~/comunes/salir.aspx.vb"
                dependencies(3) = "~/tanques/admintanques/tanque.aspx.vb"
                dependencies(4) = "~/comunes/title.asp"
                dependencies(5) = "~/comunes/menu_arriba.aspx"
                dependencies(6) = "~/comunes/arriba.asp"
                dependencies(7) = "~/comunes/session_coves.asp"
                ' The wrapped list goes into the shared field and is attached to each page in
                ' FrameworkInitialize. The raw array itself is not kept.
                tanques_admintanques_tanque_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                tanques_admintanques_tanque_aspx.__initialized = True
            End If
            ' ScriptTimeout is measured in seconds. It sits outside the one-time block, so it is
            ' applied to every instance, not just the first.
            Me.Server.ScriptTimeout = 30000000
            ' Marks the page to run in ASP compatibility mode. This is the setting the
            ' AspCompatBeginProcessRequest and AspCompatEndProcessRequest calls at the end of the
            ' class rely on.
            Me.AspCompatMode = True
        End Sub

        ''' <summary>
        ''' Returning False turns off name-based wiring of page events. Handlers in the inherited
        ''' class run only if they are attached explicitly, so renaming a method to Page_Load would
        ''' not hook it up.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Builds the message-box control and stores it in the inherited Mensaje field so code in
        ''' the base class can reach it. __BuildControlforma adds it as the form's first child,
        ''' which is the child __Renderforma draws as Controls(0). As in every builder here, the
        ''' skin is applied before the ID is assigned.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlMensaje() As Global.BunnyBear.msgBox
            Dim __ctrl As Global.BunnyBear.msgBox
            __ctrl = New Global.BunnyBear.msgBox()
            Me.Mensaje = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Mensaje"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the title label and feeds it the heading literal through the parser interface,
        ''' the same way markup content would reach it. It becomes the form's second child, which
        ''' __Renderforma draws as Controls(1) inside the centred top cell.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlTitulo() As System.Web.UI.WebControls.Label
            Dim __ctrl As System.Web.UI.WebControls.Label
            __ctrl = New System.Web.UI.WebControls.Label()
            Me.Titulo = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Titulo"
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("Manejo de Tanques"))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Hidden text box, one column wide, bound to the inherited CNumTanqueRequest field. With
        ''' Visible set to False it renders no markup, so the browser never sees or posts it. Any
        ''' value it holds stays on the server side of the page. It is the form's third child,
        ''' Controls(2).
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlCNumTanqueRequest() As System.Web.UI.WebControls.TextBox
            Dim __ctrl As System.Web.UI.WebControls.TextBox
            __ctrl = New System.Web.UI.WebControls.TextBox()
            Me.CNumTanqueRequest = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumTanqueRequest"
            __ctrl.Visible = False
            __ctrl.Columns = 1
            Return __ctrl
        End Function

        ''' <summary>
        ''' Follows the same hidden single-column pattern as CNumTanqueRequest and is assigned to
        ''' CNumEs. It sits at Controls(3) and shares one table cell with its two hidden neighbours
        ''' in __Renderforma.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlCNumEs() As System.Web.UI.WebControls.TextBox
            Dim __ctrl As System.Web.UI.WebControls.TextBox
            __ctrl = New System.Web.UI.WebControls.TextBox()
            Me.CNumEs = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumEs"
            __ctrl.Columns = 1
            __ctrl.Visible = False
            Return __ctrl
        End Function

        ''' <summary>
        ''' Third hidden box, CEstadoTanqueAUX, at Controls(4). The three hidden boxes are added
        ''' back to back, so __Renderforma's indices 2, 3 and 4 land on them in that order.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlCEstadoTanqueAUX() As System.Web.UI.WebControls.TextBox
            Dim __ctrl As System.Web.UI.WebControls.TextBox
            __ctrl = New System.Web.UI.WebControls.TextBox()
            Me.CEstadoTanqueAUX = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CEstadoTanqueAUX"
            __ctrl.Columns = 1
            __ctrl.Visible = False
            Return __ctrl
        End Function

        ''' <summary>
        ''' The user label is styled through the Labels CSS class rather than made bold.
        ''' __Renderforma places it, as Controls(5), after the "Usuario:" caption in the blue header
        ''' row.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlLUsuario() As System.Web.UI.WebControls.Label
            Dim __ctrl As System.Web.UI.WebControls.Label
            __ctrl = New System.Web.UI.WebControls.Label()
            Me.LUsuario = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LUsuario"
            __ctrl.CssClass = "Labels"
            Return __ctrl
        End Function

        ''' <summary>
        ''' First of the four bold labels (razon social, siglas, RFC, clave) that fill the station
        ''' data table. They are the form's children 6 through 9. __Renderforma looks them up by
        ''' those positions, so swapping two of their builder calls in __BuildControlforma would
        ''' swap the values shown under the captions.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlLRazonSocial() As System.Web.UI.WebControls.Label
            Dim __ctrl As System.Web.UI.WebControls.Label
            __ctrl = New System.Web.UI.WebControls.Label()
            Me.LRazonSocial = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LRazonSocial"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlLSiglas() As System.Web.UI.WebControls.Label
            Dim __ctrl As System.Web.UI.WebControls.Label
            __ctrl = New System.Web.UI.WebControls.Label()
            Me.LSiglas = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LSiglas"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        ''' <summary>
        ''' Bold RFC label, Controls(8) of the form, written into the cell after the "RFC" caption.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlLRFC() As System.Web.UI.WebControls.Label
            Dim __ctrl As System.Web.UI.WebControls.Label
            __ctrl = New System.Web.UI.WebControls.Label()
            Me.LRFC = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LRFC"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        ''' <summary>
        ''' Bold label at Controls(9), written after the "Cliente Pemex" caption. The caption text
        ''' and the field name differ, so match them by position, not by wording.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlLClavePemex() As System.Web.UI.WebControls.Label
            Dim __ctrl As System.Web.UI.WebControls.Label
            __ctrl = New System.Web.UI.WebControls.Label()
            Me.LClavePemex = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LClavePemex"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        ''' <summary>
        ''' From here to LNumConsolaTanques the bold labels form the read-only view of one tank.
        ''' They are children of PanelConsulta, not of the form, so their placement comes from the
        ''' literal table markup in __BuildControlPanelConsulta, not from __Renderforma.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlLNumTanque() As System.Web.UI.WebControls.Label
            Dim __ctrl As System.Web.UI.WebControls.Label
            __ctrl = New System.Web.UI.WebControls.Label()
            Me.LNumTanque = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LNumTanque"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlLNumEs() As System.Web.UI.WebControls.Label
            Dim __ctrl As System.Web.UI.WebControls.Label
            __ctrl = New System.Web.UI.WebControls.Label()
            Me.LNumEs = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LNumEs"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlLDescripcion() As System.Web.UI.WebControls.Label
            Dim __ctrl As System.Web.UI.WebControls.Label
            __ctrl = New System.Web.UI.WebControls.Label()
            Me.LDescripcion = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LDescripcion"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        ''' <summary>
        ''' Tank state shown as read-only text. Its editable counterpart is the CEstadoTanque
        ''' drop-down in PanelModificacion.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlLEstadoTanque() As System.Web.UI.WebControls.Label
            Dim __ctrl As System.Web.UI.WebControls.Label
            __ctrl = New System.Web.UI.WebControls.Label()
            Me.LEstadoTanque = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LEstadoTanque"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlLProducto() As System.Web.UI.WebControls.Label
            Dim __ctrl As System.Web.UI.WebControls.Label
            __ctrl = New System.Web.UI.WebControls.Label()
            Me.LProducto = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LProducto"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlLCapacidad() As System.Web.UI.WebControls.Label
            Dim __ctrl As System.Web.UI.WebControls.Label
            __ctrl = New System.Web.UI.WebControls.Label()
            Me.LCapacidad = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LCapacidad"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        ''' <summary>
        ''' Read-only Veeder Root number. It pairs with the CNumTanqueVeederRoot input in the edit
        ''' panel, which limits that value to whole numbers from 1 to 99.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlLNumTanqueVeederRoot() As System.Web.UI.WebControls.Label
            Dim __ctrl As System.Web.UI.WebControls.Label
            __ctrl = New System.Web.UI.WebControls.Label()
            Me.LNumTanqueVeederRoot = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LNumTanqueVeederRoot"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlLVolumenFondaje() As System.Web.UI.WebControls.Label
            Dim __ctrl As System.Web.UI.WebControls.Label
            __ctrl = New System.Web.UI.WebControls.Label()
            Me.LVolumenFondaje = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LVolumenFondaje"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlLVolumenMinimo() As System.Web.UI.WebControls.Label
            Dim __ctrl As System.Web.UI.WebControls.Label
            __ctrl = New System.Web.UI.WebControls.Label()
            Me.LVolumenMinimo = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LVolumenMinimo"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        ''' <summary>
        ''' Console label. It is the last label in the consult panel, so the closing resource
        ''' literal that follows it also ends its row.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlLNumConsolaTanques() As System.Web.UI.WebControls.Label
            Dim __ctrl As System.Web.UI.WebControls.Label
            __ctrl = New System.Web.UI.WebControls.Label()
            Me.LNumConsolaTanques = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LNumConsolaTanques"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        ''' <summary>
        ''' Modificar keeps the default CausesValidation, so clicking it runs page validation. The
        ''' edit validators live inside PanelModificacion. While that panel is hidden they count as
        ''' not visible and report valid, so they cannot block this click.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlBtnModificar() As System.Web.UI.WebControls.Button
            Dim __ctrl As System.Web.UI.WebControls.Button
            __ctrl = New System.Web.UI.WebControls.Button()
            Me.BtnModificar = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "BtnModificar"
            __ctrl.Width = New System.Web.UI.WebControls.Unit(80.0R, System.Web.UI.WebControls.UnitType.Pixel)
            __ctrl.Text = "Modificar"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Exit button of the consult panel. Like Modificar it validates, for the same reason it is
        ''' not blocked while the edit panel is hidden. Its counterpart in the edit panel,
        ''' BtnSalir2, turns validation off.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlBtnSalir() As System.Web.UI.WebControls.Button
            Dim __ctrl As System.Web.UI.WebControls.Button
            __ctrl = New System.Web.UI.WebControls.Button()
            Me.BtnSalir = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "BtnSalir"
            __ctrl.Width = New System.Web.UI.WebControls.Unit(80.0R, System.Web.UI.WebControls.UnitType.Pixel)
            __ctrl.Text = "Salir"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the consult panel as one flat run of children: a resource literal that opens the
        ''' table, then labels alternating with literal cell markup, then the two buttons and the
        ''' closing tags. Each literal closes the previous cell and opens the next one. Adding or
        ''' removing a label therefore means editing the literals on both sides of it, or the
        ''' table's TD and TR tags no longer pair up.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlPanelConsulta() As System.Web.UI.WebControls.Panel
            Dim __ctrl As System.Web.UI.WebControls.Panel
            __ctrl = New System.Web.UI.WebControls.Panel()
            Me.PanelConsulta = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "PanelConsulta"
            __ctrl.Width = New System.Web.UI.WebControls.Unit(100.0R, System.Web.UI.WebControls.UnitType.Percentage)
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            ' The opening markup is not written inline. It is read from the shared string resource
            ' at the given offset and length, which works only because FrameworkInitialize set the
            ' resource pointer before calling __BuildControlTree.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6206, 273, True))
            Dim __ctrl1 As System.Web.UI.WebControls.Label
            __ctrl1 = Me.__BuildControlLNumTanque()
            __parser.AddParsedSubObject(__ctrl1)
            ' Each literal follows the same pattern: close the previous label's cell, write the
            ' next caption cell, and open a value cell for the label built next. For example,
            ' after LNumTanque this string produces "</TD>", a "No. ES" caption cell, and an open
            ' "<TD>" that LNumEs then fills.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>No. ES</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>" & vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl2 As System.Web.UI.WebControls.Label
            __ctrl2 = Me.__BuildControlLNumEs()
            __parser.AddParsedSubObject(__ctrl2)
            ' Literals that also contain "</TR>" and "<TR>" end a row. So each row holds two
            ' caption-and-value pairs: tank and ES, description and state, product and capacity,
            ' and so on.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</TD>" & vbCrLf & New String(ControlChars.Tab, 11) & "</TR>" & vbCrLf & New String(ControlChars.Tab, 11) & "<TR>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>Descripcion</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>" & vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl3 As System.Web.UI.WebControls.Label
            __ctrl3 = Me.__BuildControlLDescripcion()
            __parser.AddParsedSubObject(__ctrl3)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>Estado Tanque</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>" & vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl4 As System.Web.UI.WebControls.Label
            __ctrl4 = Me.__BuildControlLEstadoTanque()
            __parser.AddParsedSubObject(__ctrl4)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</TD>" & vbCrLf & New String(ControlChars.Tab, 11) & "</TR>" & vbCrLf & New String(ControlChars.Tab, 11) & "<TR>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>Producto</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>" & vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl5 As System.Web.UI.WebControls.Label
            __ctrl5 = Me.__BuildControlLProducto()
            __parser.AddParsedSubObject(__ctrl5)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>Capacidad</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>" & vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl6 As System.Web.UI.WebControls.Label
            __ctrl6 = Me.__BuildControlLCapacidad()
            __parser.AddParsedSubObject(__ctrl6)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</TD>" & vbCrLf & New String(ControlChars.Tab, 11) & "</TR>" & vbCrLf & New String(ControlChars.Tab, 11) & "<TR>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>ID Veeder Root</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>" & vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl7 As System.Web.UI.WebControls.Label
            __ctrl7 = Me.__BuildControlLNumTanqueVeederRoot()
            __parser.AddParsedSubObject(__ctrl7)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>Volumen Fondaje</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>" & vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl8 As System.Web.UI.WebControls.Label
            __ctrl8 = Me.__BuildControlLVolumenFondaje()
            __parser.AddParsedSubObject(__ctrl8)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</TD>" & vbCrLf & New String(ControlChars.Tab, 11) & "</TR>" & vbCrLf & New String(ControlChars.Tab, 11) & "<TR>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>Volumen Min Operacion</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>" & vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl9 As System.Web.UI.WebControls.Label
            __ctrl9 = Me.__BuildControlLVolumenMinimo()
            __parser.AddParsedSubObject(__ctrl9)
            ' Indents with 52 spaces instead of tabs before the console label. Only whitespace
            ' differs; the cell structure matches the other rows.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>Consola</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>" & vbCrLf & New String(" "c, 52)))
            Dim __ctrl10 As System.Web.UI.WebControls.Label
            __ctrl10 = Me.__BuildControlLNumConsolaTanques()
            __parser.AddParsedSubObject(__ctrl10)
            ' Second resource literal. It closes the console row and opens the cell that holds the
            ' two buttons. The "&nbsp;" literal after BtnModificar puts a space between them.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6479, 273, True))
            Dim __ctrl11 As System.Web.UI.WebControls.Button
            __ctrl11 = Me.__BuildControlBtnModificar()
            __parser.AddParsedSubObject(__ctrl11)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("&nbsp;" & vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl12 As System.Web.UI.WebControls.Button
            __ctrl12 = Me.__BuildControlBtnSalir()
            __parser.AddParsedSubObject(__ctrl12)
            ' Closes the button row and both nested tables. The panel's markup is balanced only
            ' when taken together with the opening resource literal.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</TD>" & vbCrLf & New String(ControlChars.Tab, 11) & "</TR>" & vbCrLf & New String(ControlChars.Tab, 10) & "</TABLE>" & vbCrLf & New String(ControlChars.Tab, 9) & "</TD>" & vbCrLf & New String(ControlChars.Tab, 8) & "</TR>" & vbCrLf & New String(ControlChars.Tab, 7) & "</TABLE>" & vbCrLf & New String(ControlChars.Tab, 6)))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Editable tank number. Its two validators point at it by the string ID "CNumTanque", so
        ''' renaming this ID means updating ControlToValidate in both of them.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlCNumTanque() As System.Web.UI.WebControls.TextBox
            Dim __ctrl As System.Web.UI.WebControls.TextBox
            __ctrl = New System.Web.UI.WebControls.TextBox()
            Me.CNumTanque = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumTanque"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Rejects an empty CNumTanque and shows "*". The range validator alone would accept an
        ''' empty box, which is why every field with a range or pattern validator here also gets a
        ''' required-field validator.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlVNumTanque() As System.Web.UI.WebControls.RequiredFieldValidator
            Dim __ctrl As System.Web.UI.WebControls.RequiredFieldValidator
            __ctrl = New System.Web.UI.WebControls.RequiredFieldValidator()
            Me.VNumTanque = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VNumTanque"
            __ctrl.ControlToValidate = "CNumTanque"
            __ctrl.ErrorMessage = "*"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Accepts whole numbers from 1 to 99 inclusive. "7" passes; "0", "100" and "7.5" fail, and
        ''' so does text that does not convert to Integer. The minimum and maximum are strings read
        ''' according to Type, so changing Type also changes how these bounds are interpreted.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlRENumTanque() As System.Web.UI.WebControls.RangeValidator
            Dim __ctrl As System.Web.UI.WebControls.RangeValidator
            __ctrl = New System.Web.UI.WebControls.RangeValidator()
            Me.RENumTanque = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RENumTanque"
            __ctrl.ControlToValidate = "CNumTanque"
            __ctrl.ErrorMessage = "Error"
            __ctrl.MinimumValue = "1"
            __ctrl.MaximumValue = "99"
            __ctrl.Type = System.Web.UI.WebControls.ValidationDataType.Integer
            Return __ctrl
        End Function

        ''' <summary>
        ''' Product list. Whatever binds it must supply rows with Producto and Descripcion columns,
        ''' because the value and text fields name them. SelectedValue then returns the Producto
        ''' value while the user sees the description.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlCProducto() As System.Web.UI.WebControls.DropDownList
            Dim __ctrl As System.Web.UI.WebControls.DropDownList
            __ctrl = New System.Web.UI.WebControls.DropDownList()
            Me.CProducto = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CProducto"
            __ctrl.DataValueField = "Producto"
            __ctrl.DataTextField = "Descripcion"
            Return __ctrl
        End Function

        ''' <summary>
        ''' MaxLength 20 becomes the maxlength attribute of the rendered input, so it limits typing
        ''' in the browser. The validators below judge content, not length.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlCDescripcion() As System.Web.UI.WebControls.TextBox
            Dim __ctrl As System.Web.UI.WebControls.TextBox
            __ctrl = New System.Web.UI.WebControls.TextBox()
            Me.CDescripcion = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CDescripcion"
            __ctrl.MaxLength = 20
            Return __ctrl
        End Function

        ''' <summary>
        ''' Required check for the description. An empty value is caught here, because the pattern
        ''' validator below lets empty input through.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlVDescripcion() As System.Web.UI.WebControls.RequiredFieldValidator
            Dim __ctrl As System.Web.UI.WebControls.RequiredFieldValidator
            __ctrl = New System.Web.UI.WebControls.RequiredFieldValidator()
            Me.VDescripcion = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VDescripcion"
            __ctrl.ControlToValidate = "CDescripcion"
            __ctrl.ErrorMessage = "*"
            Return __ctrl
        End Function

        ''' <summary>
        ''' The whole entry must match the pattern. The character class allows ASCII letters,
        ''' digits, whitespace, underscore, dot, hyphen, #, @, +, the listed accented vowels, ñ and
        ''' Ñ, and also '[' because of the doubled opening bracket. "Tanque #3" passes; "Tanque/3"
        ''' or "Tanque (3)" fails.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlREDescripcion() As System.Web.UI.WebControls.RegularExpressionValidator
            Dim __ctrl As System.Web.UI.WebControls.RegularExpressionValidator
            __ctrl = New System.Web.UI.WebControls.RegularExpressionValidator()
            Me.REDescripcion = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "REDescripcion"
            __ctrl.ControlToValidate = "CDescripcion"
            __ctrl.ErrorMessage = "Error"
            __ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"
            Return __ctrl
        End Function

        ''' <summary>
        ''' State list with AutoPostBack, so changing the selection submits the form at once. List
        ''' controls default CausesValidation to False, so this postback skips the validators and
        ''' half-filled fields do not block it. The selected value comes from the EstadoPemex
        ''' column.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlCEstadoTanque() As System.Web.UI.WebControls.DropDownList
            Dim __ctrl As System.Web.UI.WebControls.DropDownList
            __ctrl = New System.Web.UI.WebControls.DropDownList()
            Me.CEstadoTanque = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CEstadoTanque"
            __ctrl.DataValueField = "EstadoPemex"
            __ctrl.DataTextField = "Descripcion"
            __ctrl.AutoPostBack = True
            Return __ctrl
        End Function

        ''' <summary>
        ''' Veeder Root ID box. It gets the same required plus 1-to-99 integer pair of checks as the
        ''' tank number.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlCNumTanqueVeederRoot() As System.Web.UI.WebControls.TextBox
            Dim __ctrl As System.Web.UI.WebControls.TextBox
            __ctrl = New System.Web.UI.WebControls.TextBox()
            Me.CNumTanqueVeederRoot = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumTanqueVeederRoot"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlVNumTanqueVeederRoot() As System.Web.UI.WebControls.RequiredFieldValidator
            Dim __ctrl As System.Web.UI.WebControls.RequiredFieldValidator
            __ctrl = New System.Web.UI.WebControls.RequiredFieldValidator()
            Me.VNumTanqueVeederRoot = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VNumTanqueVeederRoot"
            __ctrl.ControlToValidate = "CNumTanqueVeederRoot"
            __ctrl.ErrorMessage = "*"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Same integer range as RENumTanque: "12" passes, "0" or "abc" fails. The two fields are
        ''' validated independently, so equal values are accepted.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlRENumTanqueVeederRoot() As System.Web.UI.WebControls.RangeValidator
            Dim __ctrl As System.Web.UI.WebControls.RangeValidator
            __ctrl = New System.Web.UI.WebControls.RangeValidator()
            Me.RENumTanqueVeederRoot = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RENumTanqueVeederRoot"
            __ctrl.ControlToValidate = "CNumTanqueVeederRoot"
            __ctrl.ErrorMessage = "Error"
            __ctrl.MinimumValue = "1"
            __ctrl.MaximumValue = "99"
            __ctrl.Type = System.Web.UI.WebControls.ValidationDataType.Integer
            Return __ctrl
        End Function

        ''' <summary>
        ''' Capacity box. Its range validator below uses Double, so decimals are allowed.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlCCapacidad() As System.Web.UI.WebControls.TextBox
            Dim __ctrl As System.Web.UI.WebControls.TextBox
            __ctrl = New System.Web.UI.WebControls.TextBox()
            Me.CCapacidad = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CCapacidad"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlVCapacidad() As System.Web.UI.WebControls.RequiredFieldValidator
            Dim __ctrl As System.Web.UI.WebControls.RequiredFieldValidator
            __ctrl = New System.Web.UI.WebControls.RequiredFieldValidator()
            Me.VCapacidad = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VCapacidad"
            __ctrl.ControlToValidate = "CCapacidad"
            __ctrl.ErrorMessage = "*"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Accepts decimals from 1 to 9,999,999 inclusive. "1500.75" passes; "0.5" and "10000000"
        ''' fail. The decimal separator follows the thread's current culture, which
        ''' InitializeCulture sets up before the tree is built.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlRECapacidad() As System.Web.UI.WebControls.RangeValidator
            Dim __ctrl As System.Web.UI.WebControls.RangeValidator
            __ctrl = New System.Web.UI.WebControls.RangeValidator()
            Me.RECapacidad = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RECapacidad"
            __ctrl.ControlToValidate = "CCapacidad"
            __ctrl.ErrorMessage = "Error"
            __ctrl.MinimumValue = "1"
            __ctrl.MaximumValue = "9999999"
            __ctrl.Type = System.Web.UI.WebControls.ValidationDataType.Double
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlCVolumenMinimo() As System.Web.UI.WebControls.TextBox
            Dim __ctrl As System.Web.UI.WebControls.TextBox
            __ctrl = New System.Web.UI.WebControls.TextBox()
            Me.CVolumenMinimo = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CVolumenMinimo"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlVVolumenMinimo() As System.Web.UI.WebControls.RequiredFieldValidator
            Dim __ctrl As System.Web.UI.WebControls.RequiredFieldValidator
            __ctrl = New System.Web.UI.WebControls.RequiredFieldValidator()
            Me.VVolumenMinimo = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VVolumenMinimo"
            __ctrl.ControlToValidate = "CVolumenMinimo"
            __ctrl.ErrorMessage = "*"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Same 1-to-9,999,999 Double range as capacity. No validator in this class relates the
        ''' three volume figures to each other, so a minimum of 5000 with a capacity of 1000 passes
        ''' these checks.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlREVolumenMinimo() As System.Web.UI.WebControls.RangeValidator
            Dim __ctrl As System.Web.UI.WebControls.RangeValidator
            __ctrl = New System.Web.UI.WebControls.RangeValidator()
            Me.REVolumenMinimo = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "REVolumenMinimo"
            __ctrl.ControlToValidate = "CVolumenMinimo"
            __ctrl.ErrorMessage = "Error"
            __ctrl.MinimumValue = "1"
            __ctrl.MaximumValue = "9999999"
            __ctrl.Type = System.Web.UI.WebControls.ValidationDataType.Double
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlCVolumenFondaje() As System.Web.UI.WebControls.TextBox
            Dim __ctrl As System.Web.UI.WebControls.TextBox
            __ctrl = New System.Web.UI.WebControls.TextBox()
            Me.CVolumenFondaje = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CVolumenFondaje"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlVVolumenFondaje() As System.Web.UI.WebControls.RequiredFieldValidator
            Dim __ctrl As System.Web.UI.WebControls.RequiredFieldValidator
            __ctrl = New System.Web.UI.WebControls.RequiredFieldValidator()
            Me.VVolumenFondaje = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VVolumenFondaje"
            __ctrl.ControlToValidate = "CVolumenFondaje"
            __ctrl.ErrorMessage = "*"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Fondaje volume uses the same range. Like the others, its validator runs only while
        ''' PanelModificacion is visible.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlREVolumenFondaje() As System.Web.UI.WebControls.RangeValidator
            Dim __ctrl As System.Web.UI.WebControls.RangeValidator
            __ctrl = New System.Web.UI.WebControls.RangeValidator()
            Me.REVolumenFondaje = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "REVolumenFondaje"
            __ctrl.ControlToValidate = "CVolumenFondaje"
            __ctrl.ErrorMessage = "Error"
            __ctrl.MinimumValue = "1"
            __ctrl.MaximumValue = "9999999"
            __ctrl.Type = System.Web.UI.WebControls.ValidationDataType.Double
            Return __ctrl
        End Function

        ''' <summary>
        ''' Label that starts hidden. It acts as the caption of its own row, next to
        ''' CDescripcionEstadoTanque.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlLabelDescripcion() As System.Web.UI.WebControls.Label
            Dim __ctrl As System.Web.UI.WebControls.Label
            __ctrl = New System.Web.UI.WebControls.Label()
            Me.LabelDescripcion = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LabelDescripcion"
            __ctrl.Visible = False
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("Desc. Estado Tanque"))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Hidden state-description box limited to 10 characters. It has its own required and
        ''' pattern validators, which are built next.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlCDescripcionEstadoTanque() As System.Web.UI.WebControls.TextBox
            Dim __ctrl As System.Web.UI.WebControls.TextBox
            __ctrl = New System.Web.UI.WebControls.TextBox()
            Me.CDescripcionEstadoTanque = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CDescripcionEstadoTanque"
            __ctrl.Visible = False
            __ctrl.MaxLength = 10
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlVDescripcionEstadoTanque() As System.Web.UI.WebControls.RequiredFieldValidator
            Dim __ctrl As System.Web.UI.WebControls.RequiredFieldValidator
            __ctrl = New System.Web.UI.WebControls.RequiredFieldValidator()
            Me.VDescripcionEstadoTanque = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VDescripcionEstadoTanque"
            __ctrl.ControlToValidate = "CDescripcionEstadoTanque"
            __ctrl.ErrorMessage = "*"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Same character pattern as REDescripcion. "Activo 2" passes, "Activo/2" fails.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlREDescripcionEstadoTanque() As System.Web.UI.WebControls.RegularExpressionValidator
            Dim __ctrl As System.Web.UI.WebControls.RegularExpressionValidator
            __ctrl = New System.Web.UI.WebControls.RegularExpressionValidator()
            Me.REDescripcionEstadoTanque = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "REDescripcionEstadoTanque"
            __ctrl.ControlToValidate = "CDescripcionEstadoTanque"
            __ctrl.ErrorMessage = "Error"
            __ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Console list. Its rows must supply Descripcion and NumControladorTanques, and
        ''' SelectedValue returns the latter.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlCNumControladorTanques() As System.Web.UI.WebControls.DropDownList
            Dim __ctrl As System.Web.UI.WebControls.DropDownList
            __ctrl = New System.Web.UI.WebControls.DropDownList()
            Me.CNumControladorTanques = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumControladorTanques"
            __ctrl.DataTextField = "Descripcion"
            __ctrl.DataValueField = "NumControladorTanques"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Guardar keeps the default CausesValidation, so every validator inside the visible edit
        ''' panel runs before its click is handled. The server-side result is available through
        ''' Page.IsValid.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlBtnGuardar() As System.Web.UI.WebControls.Button
            Dim __ctrl As System.Web.UI.WebControls.Button
            __ctrl = New System.Web.UI.WebControls.Button()
            Me.BtnGuardar = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "BtnGuardar"
            __ctrl.Width = New System.Web.UI.WebControls.Unit(80.0R, System.Web.UI.WebControls.UnitType.Pixel)
            __ctrl.Text = "Guardar"
            Return __ctrl
        End Function

        ''' <summary>
        ''' CausesValidation False lets the user leave the edit panel with empty or out-of-range
        ''' fields. Without it, the required-field validators would block the exit.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlBtnSalir2() As System.Web.UI.WebControls.Button
            Dim __ctrl As System.Web.UI.WebControls.Button
            __ctrl = New System.Web.UI.WebControls.Button()
            Me.BtnSalir2 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "BtnSalir2"
            __ctrl.Width = New System.Web.UI.WebControls.Unit(80.0R, System.Web.UI.WebControls.UnitType.Pixel)
            __ctrl.Text = "Salir"
            __ctrl.CausesValidation = False
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the edit panel the same way as PanelConsulta, but each input is followed by its
        ''' validators, separated by newline-and-tab literals so their messages render in the same
        ''' cell as the field. The panel starts hidden. A hidden panel renders nothing and its
        ''' validators report valid, so it affects a request only once its Visible is set to True.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlPanelModificacion() As System.Web.UI.WebControls.Panel
            Dim __ctrl As System.Web.UI.WebControls.Panel
            __ctrl = New System.Web.UI.WebControls.Panel()
            Me.PanelModificacion = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "PanelModificacion"
            __ctrl.Width = New System.Web.UI.WebControls.Unit(100.0R, System.Web.UI.WebControls.UnitType.Percentage)
            __ctrl.Visible = False
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            ' Opening markup for the edit table, read from the shared string resource by offset
            ' and length, like the consult panel's.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6752, 271, True))
            Dim __ctrl1 As System.Web.UI.WebControls.TextBox
            __ctrl1 = Me.__BuildControlCNumTanque()
            __parser.AddParsedSubObject(__ctrl1)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl2 As System.Web.UI.WebControls.RequiredFieldValidator
            __ctrl2 = Me.__BuildControlVNumTanque()
            __parser.AddParsedSubObject(__ctrl2)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl3 As System.Web.UI.WebControls.RangeValidator
            __ctrl3 = Me.__BuildControlRENumTanque()
            __parser.AddParsedSubObject(__ctrl3)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>Producto</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>" & vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl4 As System.Web.UI.WebControls.DropDownList
            __ctrl4 = Me.__BuildControlCProducto()
            __parser.AddParsedSubObject(__ctrl4)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</TD>" & vbCrLf & New String(ControlChars.Tab, 11) & "</TR>" & vbCrLf & New String(ControlChars.Tab, 11) & "<TR>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>Descripcion</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>" & vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl5 As System.Web.UI.WebControls.TextBox
            __ctrl5 = Me.__BuildControlCDescripcion()
            __parser.AddParsedSubObject(__ctrl5)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl6 As System.Web.UI.WebControls.RequiredFieldValidator
            __ctrl6 = Me.__BuildControlVDescripcion()
            __parser.AddParsedSubObject(__ctrl6)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl7 As System.Web.UI.WebControls.RegularExpressionValidator
            __ctrl7 = Me.__BuildControlREDescripcion()
            __parser.AddParsedSubObject(__ctrl7)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>Estado Tanque</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>" & vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl8 As System.Web.UI.WebControls.DropDownList
            __ctrl8 = Me.__BuildControlCEstadoTanque()
            __parser.AddParsedSubObject(__ctrl8)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</TD>" & vbCrLf & New String(ControlChars.Tab, 11) & "</TR>" & vbCrLf & New String(ControlChars.Tab, 11) & "<TR>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>ID Veeder Root</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>" & vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl9 As System.Web.UI.WebControls.TextBox
            __ctrl9 = Me.__BuildControlCNumTanqueVeederRoot()
            __parser.AddParsedSubObject(__ctrl9)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl10 As System.Web.UI.WebControls.RequiredFieldValidator
            __ctrl10 = Me.__BuildControlVNumTanqueVeederRoot()
            __parser.AddParsedSubObject(__ctrl10)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl11 As System.Web.UI.WebControls.RangeValidator
            __ctrl11 = Me.__BuildControlRENumTanqueVeederRoot()
            __parser.AddParsedSubObject(__ctrl11)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>Capacidad</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>" & vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl12 As System.Web.UI.WebControls.TextBox
            __ctrl12 = Me.__BuildControlCCapacidad()
            __parser.AddParsedSubObject(__ctrl12)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl13 As System.Web.UI.WebControls.RequiredFieldValidator
            __ctrl13 = Me.__BuildControlVCapacidad()
            __parser.AddParsedSubObject(__ctrl13)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl14 As System.Web.UI.WebControls.RangeValidator
            __ctrl14 = Me.__BuildControlRECapacidad()
            __parser.AddParsedSubObject(__ctrl14)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</TD>" & vbCrLf & New String(ControlChars.Tab, 11) & "</TR>" & vbCrLf & New String(ControlChars.Tab, 11) & "<TR>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>Volumen Min Operacion</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>" & vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl15 As System.Web.UI.WebControls.TextBox
            __ctrl15 = Me.__BuildControlCVolumenMinimo()
            __parser.AddParsedSubObject(__ctrl15)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl16 As System.Web.UI.WebControls.RequiredFieldValidator
            __ctrl16 = Me.__BuildControlVVolumenMinimo()
            __parser.AddParsedSubObject(__ctrl16)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl17 As System.Web.UI.WebControls.RangeValidator
            __ctrl17 = Me.__BuildControlREVolumenMinimo()
            __parser.AddParsedSubObject(__ctrl17)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>Volumen Fondaje</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>" & vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl18 As System.Web.UI.WebControls.TextBox
            __ctrl18 = Me.__BuildControlCVolumenFondaje()
            __parser.AddParsedSubObject(__ctrl18)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl19 As System.Web.UI.WebControls.RequiredFieldValidator
            __ctrl19 = Me.__BuildControlVVolumenFondaje()
            __parser.AddParsedSubObject(__ctrl19)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl20 As System.Web.UI.WebControls.RangeValidator
            __ctrl20 = Me.__BuildControlREVolumenFondaje()
            __parser.AddParsedSubObject(__ctrl20)
            ' This row has no fixed caption cell: LabelDescripcion itself is the caption. The
            ' row's two cells are written even while both the label and the text box are hidden.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</TD>" & vbCrLf & New String(ControlChars.Tab, 11) & "</TR>" & vbCrLf & New String(ControlChars.Tab, 11) & "<TR>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>" & vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl21 As System.Web.UI.WebControls.Label
            __ctrl21 = Me.__BuildControlLabelDescripcion()
            __parser.AddParsedSubObject(__ctrl21)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>" & vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl22 As System.Web.UI.WebControls.TextBox
            __ctrl22 = Me.__BuildControlCDescripcionEstadoTanque()
            __parser.AddParsedSubObject(__ctrl22)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl23 As System.Web.UI.WebControls.RequiredFieldValidator
            __ctrl23 = Me.__BuildControlVDescripcionEstadoTanque()
            __parser.AddParsedSubObject(__ctrl23)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl24 As System.Web.UI.WebControls.RegularExpressionValidator
            __ctrl24 = Me.__BuildControlREDescripcionEstadoTanque()
            __parser.AddParsedSubObject(__ctrl24)
            ' The console row uses 52 spaces of indentation, as in the consult panel. The resource
            ' literal after the drop-down closes the row and opens the button cell.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>Consola</TD>" & vbCrLf & New String(ControlChars.Tab, 12) & "<TD>" & vbCrLf & New String(" "c, 52)))
            Dim __ctrl25 As System.Web.UI.WebControls.DropDownList
            __ctrl25 = Me.__BuildControlCNumControladorTanques()
            __parser.AddParsedSubObject(__ctrl25)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7023, 273, True))
            Dim __ctrl26 As System.Web.UI.WebControls.Button
            __ctrl26 = Me.__BuildControlBtnGuardar()
            __parser.AddParsedSubObject(__ctrl26)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("&nbsp;" & vbCrLf & New String(ControlChars.Tab, 13)))
            Dim __ctrl27 As System.Web.UI.WebControls.Button
            __ctrl27 = Me.__BuildControlBtnSalir2()
            __parser.AddParsedSubObject(__ctrl27)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</TD>" & vbCrLf & New String(ControlChars.Tab, 11) & "</TR>" & vbCrLf & New String(ControlChars.Tab, 10) & "</TABLE>" & vbCrLf & New String(ControlChars.Tab, 9) & "</TD>" & vbCrLf & New String(ControlChars.Tab, 8) & "</TR>" & vbCrLf & New String(ControlChars.Tab, 7) & "</TABLE>" & vbCrLf & New String(ControlChars.Tab, 6)))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the server form that holds the whole page body and posts back with method post.
        ''' Children are added in a fixed order: message box, title, three hidden boxes, user label,
        ''' four station labels, then the two panels. __Renderforma addresses them only by position,
        ''' 0 to 11, so inserting a child anywhere here shifts every later index there.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlforma() As System.Web.UI.HtmlControls.HtmlForm
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlForm
            __ctrl = New System.Web.UI.HtmlControls.HtmlForm()
            Me.forma = __ctrl
            __ctrl.ID = "forma"
            __ctrl.Name = "forma"
            __ctrl.Method = "post"
            Dim __ctrl1 As Global.BunnyBear.msgBox
            __ctrl1 = Me.__BuildControlMensaje()
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(__ctrl1)
            Dim __ctrl2 As System.Web.UI.WebControls.Label
            __ctrl2 = Me.__BuildControlTitulo()
            __parser.AddParsedSubObject(__ctrl2)
            Dim __ctrl3 As System.Web.UI.WebControls.TextBox
            __ctrl3 = Me.__BuildControlCNumTanqueRequest()
            __parser.AddParsedSubObject(__ctrl3)
            Dim __ctrl4 As System.Web.UI.WebControls.TextBox
            __ctrl4 = Me.__BuildControlCNumEs()
            __parser.AddParsedSubObject(__ctrl4)
            Dim __ctrl5 As System.Web.UI.WebControls.TextBox
            __ctrl5 = Me.__BuildControlCEstadoTanqueAUX()
            __parser.AddParsedSubObject(__ctrl5)
            Dim __ctrl6 As System.Web.UI.WebControls.Label
            __ctrl6 = Me.__BuildControlLUsuario()
            __parser.AddParsedSubObject(__ctrl6)
            Dim __ctrl7 As System.Web.UI.WebControls.Label
            __ctrl7 = Me.__BuildControlLRazonSocial()
            __parser.AddParsedSubObject(__ctrl7)
            Dim __ctrl8 As System.Web.UI.WebControls.Label
            __ctrl8 = Me.__BuildControlLSiglas()
            __parser.AddParsedSubObject(__ctrl8)
            Dim __ctrl9 As System.Web.UI.WebControls.Label
            __ctrl9 = Me.__BuildControlLRFC()
            __parser.AddParsedSubObject(__ctrl9)
            Dim __ctrl10 As System.Web.UI.WebControls.Label
            __ctrl10 = Me.__BuildControlLClavePemex()
            __parser.AddParsedSubObject(__ctrl10)
            Dim __ctrl11 As System.Web.UI.WebControls.Panel
            __ctrl11 = Me.__BuildControlPanelConsulta()
            __parser.AddParsedSubObject(__ctrl11)
            Dim __ctrl12 As System.Web.UI.WebControls.Panel
            __ctrl12 = Me.__BuildControlPanelModificacion()
            __parser.AddParsedSubObject(__ctrl12)
            ' Replaces the form's default child rendering with __Renderforma, which writes literal
            ' HTML between the children. Without this delegate the children would be written back
            ' to back, with none of the table layout.
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__Renderforma))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Writes the form's inner content. Three hidden inputs echo the request values
        ''' CSobreNombre, CClave and NumEs, each attribute-encoded so quotes and ampersands come out
        ''' as entities. After an optional script block, it draws the twelve form children by index
        ''' inside nested tables.
        ''' </summary>
        Private Sub __Renderforma(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            __w.Write(vbCrLf & vbTab & vbTab & vbTab)
            __w.Write("<input type=""hidden"" name=""CSobreNombre"" value=""")
            __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(Me.Request("CSobreNombre")))
            __w.Write(""" /> " & vbCrLf & "<input type=""hidden"" name=""CClave"" value=""")
            __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(Me.Request("CClave")))
            __w.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""NumEs"" value=""")
            __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(Me.Request("NumEs")))
            __w.Write(""" />" & vbCrLf)
            ' The session value is compared late-bound. A missing value compares as zero, so an
            ' absent login, like a zero or negative user number, takes this branch.
            If Me.Session("Usuario_COVES") <= 0 Then
                ' The branch writes a script fragment from the resource, then Session("Action") as
                ' it stands, then a tail that appends "&Bandera=1" and ends with "</script>".
                Me.WriteUTF8ResourceString(__w, 7296, 729, True)
                __w.Write(Me.Session("Action"))
                __w.Write("&Bandera=1""" & vbTab & vbCrLf & vbTab & vbTab & "document.forma.submit();" & vbTab & vbTab & vbCrLf & vbTab & "}" & vbCrLf & vbTab & "else" & vbCrLf & vbTab & "{" & vbCrLf & vbTab & vbTab & "location='/covesR/comunes/salir.aspx';" & vbCrLf & vbTab & "}*/" & vbCrLf & vbTab & "</script>" & vbCrLf)
            End If
            ' Controls(0) is the message box. It is drawn before the layout table, so it appears
            ' above the title.
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & New String(ControlChars.Tab, 3) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & New String(ControlChars.Tab, 4) & "<tr>" & vbCrLf & New String(ControlChars.Tab, 5) & "<td align=""middle"">")
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & New String(ControlChars.Tab, 4) & "</tr>" & vbCrLf & New String(ControlChars.Tab, 4) & "<tr>" & vbCrLf & New String(ControlChars.Tab, 5) & "<td>")
            ' Controls(2) through (4) are the hidden text boxes. This cell is written but holds no
            ' visible output.
            parameterContainer.Controls(2).RenderControl(__w)
            __w.Write(vbCrLf & New String(ControlChars.Tab, 6))
            parameterContainer.Controls(3).RenderControl(__w)
            __w.Write(vbCrLf & New String(ControlChars.Tab, 6))
            parameterContainer.Controls(4).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & New String(ControlChars.Tab, 4) & "<tr>" & vbCrLf & New String(ControlChars.Tab, 5) & "<td>" & vbCrLf & New String(ControlChars.Tab, 6) & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf & New String(ControlChars.Tab, 7) & "<tr bgColor=""#000099"">" & vbCrLf & New String(ControlChars.Tab, 8) & "<td>Datos Estacion de Servicio</td>" & vbCrLf & New String(ControlChars.Tab, 8) & "<td width=""20%"">Usuario:" & vbCrLf & New String(ControlChars.Tab, 9))
            parameterContainer.Controls(5).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & New String(ControlChars.Tab, 7) & "</tr>" & vbCrLf & New String(ControlChars.Tab, 7) & "<tr>" & vbCrLf & New String(ControlChars.Tab, 8) & "<td colSpan=""2"">" & vbCrLf & New String(ControlChars.Tab, 9) & "<table class=""TablaAncha"" id=""T1"" align=""center"">" & vbCrLf & New String(ControlChars.Tab, 10) & "<tr>" & vbCrLf & New String(ControlChars.Tab, 11) & "<td>Razon Social</td>" & vbCrLf & New String(ControlChars.Tab, 11) & "<td>")
            parameterContainer.Controls(6).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & New String(ControlChars.Tab, 11) & "<TD>Siglas</TD>" & vbCrLf & New String(ControlChars.Tab, 11) & "<TD>")
            parameterContainer.Controls(7).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & New String(ControlChars.Tab, 10) & "</tr>" & vbCrLf & New String(ControlChars.Tab, 10) & "<TR>" & vbCrLf & New String(ControlChars.Tab, 11) & "<td>RFC</td>" & vbCrLf & New String(ControlChars.Tab, 11) & "<td>")
            parameterContainer.Controls(8).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & New String(ControlChars.Tab, 11) & "<TD>Cliente Pemex</TD>" & vbCrLf & New String(ControlChars.Tab, 11) & "<TD>")
            parameterContainer.Controls(9).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & New String(ControlChars.Tab, 10) & "</TR>" & vbCrLf & New String(ControlChars.Tab, 9) & "</table>" & vbCrLf & New String(ControlChars.Tab, 8) & "</td>" & vbCrLf & New String(ControlChars.Tab, 7) & "</tr>" & vbCrLf & New String(ControlChars.Tab, 6) & "</table>" & vbCrLf & New String(ControlChars.Tab, 5) & "</td>" & vbCrLf & New String(ControlChars.Tab, 4) & "</tr>" & vbCrLf & New String(ControlChars.Tab, 4) & "<tr>" & vbCrLf & New String(ControlChars.Tab, 5) & "<td>" & vbCrLf & New String(ControlChars.Tab, 6) & "<hr>" & vbCrLf & New String(ControlChars.Tab, 5) & "</td>" & vbCrLf & New String(ControlChars.Tab, 4) & "</tr>" & vbCrLf & New String(ControlChars.Tab, 4) & "<tr>" & vbCrLf & New String(ControlChars.Tab, 5) & "<td align=""middle"">")
            ' The consult and edit panels share one centred cell. Only a panel whose Visible is
            ' True produces output, and if both were visible they would stack in this cell.
            parameterContainer.Controls(10).RenderControl(__w)
            parameterContainer.Controls(11).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & New String(ControlChars.Tab, 4) & "</tr>" & vbCrLf & New String(ControlChars.Tab, 3) & "</table>" & vbCrLf & vbTab & vbTab)
        End Sub

        ''' <summary>
        ''' Calls InitializeCulture before any child control is created, then places the form under
        ''' the page and makes __Render__control1 the page's render method. The page ends up with a
        ''' single child, the form, which is why __Render__control1 draws Controls(0) only.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Sub __BuildControlTree(ByVal __ctrl As tanques_admintanques_tanque_aspx)
            Me.InitializeCulture()
            Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlForm
            __ctrl1 = Me.__BuildControlforma()
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(__ctrl1)
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        ''' <summary>
        ''' Writes the full HTML document around the form. In the head it builds a menu script: it
        ''' reads the user's granted option codes from the database, turns each code into a flag,
        ''' and writes menu items only for flags that are set, mixing fixed fragments from the
        ''' string resource with conditional aI(...) lines. The query runs on every render, not once
        ''' per session.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            __w.Write(vbCrLf & "<html>" & vbCrLf & vbTab & "<head>" & vbCrLf & vbTab & vbTab & "<LINK href=""/covesR/css/Estilo1.css"" rel=""stylesheet""></LINK>" & vbCrLf & vbTab & vbTab)
            __w.Write("<title>.:Control Volumetrico:.</title>")
            Me.WriteUTF8ResourceString(__w, 8025, 337, True)
            Dim Comando As System.Data.SqlClient.SqlCommand
            Dim Conexion As System.Data.SqlClient.SqlConnection = Nothing
            Comando = New System.Data.SqlClient.SqlCommand()
            ' Stays 0 unless the query returns rows. It then holds the count of TPosCarga rows
            ' whose PumpNumberEnabler is above zero.
            Dim PumpNumberEnabler As Integer = 0
            Dim Lector As System.Data.SqlClient.SqlDataReader = Nothing
            Dim StrSQL As String
            Dim StrConexion As String = CStr(Me.Application("Conexion"))
            StrSQL = ""
            ' Each flag stands for one option code in the Select Case below. All start False, so a
            ' user without a numeric session or without option rows sees only the unconditional
            ' menu entries.
            Dim Opcion11 As Boolean = False
            Dim Opcion12 As Boolean = False
            Dim Opcion13 As Boolean = False
            Dim Opcion14 As Boolean = False
            Dim Opcion41 As Boolean = False
            Dim Opcion42 As Boolean = False
            Dim Opcion43 As Boolean = False
            Dim Opcion69 As Boolean = False
            Dim Opcion53 As Boolean = False
            Dim Opcion55 As Boolean = False
            Dim Opcion71 As Boolean = False
            Dim Opcion73 As Boolean = False
            Dim Opcion51 As Boolean = False
            Dim Opcion91 As Boolean = False
            Dim Opcion120 As Boolean = False
            Dim Opcion101 As Boolean = False
            Dim Opcion67 As Boolean = False
            Dim Opcion57 As Boolean = False
            Dim Opcion63 As Boolean = False
            Dim Opcion103 As Boolean = False
            Dim Opcion105 As Boolean = False
            Dim Opcion107 As Boolean = False
            Dim Opcion110 As Boolean = False
            Dim Opcion109 As Boolean = False
            ' IsNumeric guards the CDbl conversion below. A missing or non-numeric session value
            ' skips the query entirely, leaving every flag False and PumpNumberEnabler at 0.
            If IsNumeric(Me.Session("Usuario_COVES")) Then
              Try
                Conexion = New System.Data.SqlClient.SqlConnection(StrConexion)
                Conexion.Open()
                Comando.Connection = Conexion
                ' The query is parameterised on the user number. Its WHERE tests a column of the
                ' outer-joined TOpcionesCovesAut, so a user with no option rows returns no rows at
                ' all. The subquery repeats the same count on every row: a user with four options
                ' reads four rows, each carrying the same PumpNumberEnabler value.
                StrSQL = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) From TUsuariosCoves left outer join TOpcionesCovesAut on TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves Where TOpcionesCovesAut.NumUsuarioCoves = @NumUsuarioCoves"
                Comando.CommandText = StrSQL
                ' AddWithValue infers the parameter type from the Double that CDbl produces. A
                ' session value of "12" is therefore sent as the floating-point value 12.
                Comando.Parameters.AddWithValue("@NumUsuarioCoves", CDbl(Me.Session("Usuario_COVES")))
                Lector = Comando.ExecuteReader()
                While Lector.Read()
                    ' Overwritten on each row. Every row carries the same subquery count, so the
                    ' final value matches the first. If no row is read it keeps its initial 0.
                    PumpNumberEnabler = CInt(Lector("PumpNumberEnabler"))
                    ' Compares the column value late-bound against string literals. Codes not
                    ' listed are ignored, and a repeated code just sets the same flag again.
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
                ' Closes the reader before the connection. Both calls check IsNot Nothing, because
                ' an exception while creating or opening the connection leaves the reader, and
                ' possibly the connection, unassigned. Any exception still propagates after
                ' cleanup and ends rendering.
                If Lector IsNot Nothing Then Lector.Close()
                If Conexion IsNot Nothing Then Conexion.Close()
              End Try
            End If
            ' Fixed menu fragment from the resource, written whatever the flags are.
            Me.WriteUTF8ResourceString(__w, 8362, 2180, True)
            ' Both operands are plain values, so And acts as a logical and here. With option 67
            ' granted and a count of 0 the Autoservicio submenu entry is written; a count of 3
            ' suppresses it even with option 67.
            If PumpNumberEnabler = 0 And Opcion67 Then
                __w.Write(vbCrLf & "aI(""showmenu=Autoservicio;text=Autoservicio;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 10542, 274, False)
            ' Option 103 adds two entries at once: current stock and stock at a date.
            If Opcion103 Then
                __w.Write(vbCrLf & "aI(""text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;"");" & vbCrLf & "aI(""text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;"");" & vbCrLf)
            End If
            If Opcion105 Then
                __w.Write(vbCrLf & "aI(""text=Recepciones;url=/covesR/tanques/recepciones/recepcion.aspx;"");" & vbCrLf)
            End If
            ' Writes the unconditional separator, Cerrar Session and Salir items, closes the
            ' current menu block with "}", and opens the Reportes menu definition. The conditional
            ' items right after this are written inside Reportes.
            __w.Write(vbCrLf & "aI(""text=---------;url=;"");" & vbCrLf & "aI(""text=Cerrar Session;url=/covesR/coves.aspx?abandon=1;"");" & vbCrLf & "aI(""text=Salir;url=/covesR/comunes/salir.asp;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Reportes"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If Opcion57 Then
                __w.Write(vbCrLf & "aI(""text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;"");" & vbCrLf)
            End If
            If Opcion63 Then
                __w.Write(vbCrLf & "aI(""text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 10816, 361, True)
            ' The menu items from here to the next resource fragment depend on four separate
            ' options: 110, 55, 43 and 91. Each grant adds one item independently.
            If Opcion110 Then
                __w.Write(vbCrLf & "aI(""text=Capturar Recepciones;url=/covesR/tanques/adminrecepciones/admin_recep.aspx;"");" & vbCrLf)
            End If
            If Opcion55 Then
                __w.Write(vbCrLf & "aI(""text=Cambio de Precios;url=/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx;"");" & vbCrLf)
            End If
            If Opcion43 Then
                __w.Write(vbCrLf & "aI(""text=Usuarios;url=/covesR/usuarios/listar_usuarios.aspx;"");" & vbCrLf)
            End If
            If Opcion91 Then
                __w.Write(vbCrLf & "aI(""text=Registro Bitacora;url=/covesR/gasolinera/registrobitacora/reg_bitacora.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 11177, 268, True)
            If Opcion109 Then
                __w.Write(vbCrLf & "aI(""text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;"");" & vbCrLf)
            End If
            ' Option 63 controls two items: Reportes Personalizados earlier and this format-list
            ' entry. Revoking option 63 removes both.
            If Opcion63 Then
                __w.Write(vbCrLf & "aI(""text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;"");" & vbCrLf)
            End If
            ' Option 120 is checked only inside this block, so it takes effect only when option 91
            ' is also granted. A user with 120 but not 91 gets neither the activation item nor the
            ' Estacion de Servicio entry.
            If Opcion91 Then
                Me.WriteUTF8ResourceString(__w, 11445, 530, True)
                If Opcion120 Then
                    __w.Write(vbCrLf & "aI(""text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;"");" & vbCrLf)
                End If
                __w.Write(vbCrLf & "aI(""showmenu=estacion;text=Estacion de Servicio;"");" & vbCrLf)
            End If
            ' Fixed fragment written whatever the flags are. The dispensary-state item that
            ' follows depends only on option 107.
            Me.WriteUTF8ResourceString(__w, 11975, 1242, True)
            If Opcion107 Then
                __w.Write(vbCrLf & "aI(""text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;"");" & vbCrLf & vbTab)
            End If
            Me.WriteUTF8ResourceString(__w, 13217, 285, True)
            ' The menu library script is referenced after the inline menu definitions, then the
            ' head closes and the body opens.
            __w.Write(vbCrLf & vbTab & vbTab & "<SCRIPT language=""JavaScript"" src=""/covesR/js/MenuArriba/mmenu.js""></SCRIPT>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & vbCrLf & vbTab & vbTab)
            __w.Write("<br>" & vbCrLf & "<br>" & vbCrLf & "<br>" & vbCrLf & "<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 60px""><img src=""/covesR/design/coves.gif"" width=""130""></div>")
            ' Controls(0) is the form built in __BuildControlTree, the page's only child. The logo
            ' div written just before it sits outside the form.
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        ''' <summary>
        ''' The order matters. The string resource pointer must be set before __BuildControlTree,
        ''' because the panel builders call CreateResourceBasedLiteralControl. Dependencies are
        ''' attached once the tree exists. ValidateInput comes last and marks the request
        ''' collections, so later reads, such as the Request lookups in __Renderforma, are checked
        ''' for markup-like input.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(tanques_admintanques_tanque_aspx.__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(tanques_admintanques_tanque_aspx.__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a fixed number for this page type. View state handling uses it to recognise the
        ''' type, so every instance must report the same value.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1203575157
        End Function

        ''' <summary>
        ''' The runtime calls this asynchronous entry because the class implements
        ''' IHttpAsyncHandler. It passes the context, callback and state to the ASP-compat begin
        ''' helper, which uses the mode set by AspCompatMode in the constructor.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
            Return Me.AspCompatBeginProcessRequest(context, cb, data)
        End Function

        ''' <summary>
        ''' Completes a request started by BeginProcessRequest. It must receive the IAsyncResult
        ''' that BeginProcessRequest returned.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
            Me.AspCompatEndProcessRequest(ar)
        End Sub

        ''' <summary>
        ''' The synchronous entry passes straight to the base Page implementation. The compat
        ''' routing lives only in the asynchronous pair above.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
