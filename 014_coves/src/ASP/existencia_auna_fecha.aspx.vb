' Builds and renders a page with a form that takes a date (dd-mm-aaaa) and a time (hhmm), a search
' button and a results grid. The form sits inside a page shell whose top menu is built for each
' user from database permissions. The constructor loads the shared string resource and the
' dependency list once, and FrameworkInitialize then builds the control tree, storing each control
' in an inherited field. Output goes through two render delegates: __Render__control1 writes the
' head, the menu script and then the form, and __Renderforma places the form's children into
' tables by child index. Requests run in ASP compatibility mode through the async handler methods.
Imports coves
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls


Namespace Global.ASP
    ''' <summary>
    ''' Page class for the .aspx path set in the constructor. It fills the control fields it
    ''' inherits from coves.existencia_auna_fecha (Titulo, CFecha, DatosExistencias and the rest)
    ''' while it builds the tree.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class tanques_existencias_existencia_auna_fecha_aspx
        Inherits coves.existencia_auna_fecha
        Implements System.Web.IHttpAsyncHandler

        ''' <summary>
        ''' Shared across instances, so the resource read and the dependency wrapping happen only
        ''' for the first page constructed in the application domain.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Every WriteUTF8ResourceString call slices this shared resource by offset and length.
        ''' FrameworkInitialize points the page at it before any rendering runs.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' The wrapped list of the six files below, which FrameworkInitialize adds to each instance
        ''' as its file dependencies.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/tanques/existencias/existencia_auna_fecha.aspx"
            ' Later instances skip this block and reuse the shared fields set here.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' An upper bound of 5 gives six slots, one for each path assigned below.
                Dim dependencies(5) As String
                dependencies(0) = "~/tanques/existencias/existencia_auna_fecha.aspx"
                dependencies(1) = "~/tanques/existencias/existencia_auna_fecha.aspx.vb"
                dependencies(2) = "~/comunes/title.asp"
                dependencies(3) = "~/comunes/menu_arriba.aspx"
                dependencies(4) = "~/comunes/arriba.asp"
                dependencies(5) = "~/comunes/session_coves.asp"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' Set on every instance, unlike the shared setup above; the value is counted in
            ' seconds.
            Server.ScriptTimeout = 30000000
            ' Turns on ASP compatibility, which is why BeginProcessRequest and EndProcessRequest
            ' route through the AspCompat methods.
            AspCompatMode = True
        End Sub

        ''' <summary>
        ''' With auto events off, handlers named by convention (such as Page_Load) are not bound
        ''' automatically, so any handler must be wired explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlTitulo() As Label
            ' Each builder creates its control and stores it in the matching inherited field so
            ' other code can reach it. It applies the theme skin before setting properties, so the
            ' explicit values set afterwards override the skin.
            Dim __ctrl As Label = New Label()
            Me.Titulo = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Titulo"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' The parsed literal child becomes the label's displayed text.
            __parser.AddParsedSubObject(New LiteralControl(" Existencia de producto a una Fecha"))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLUsuario() As Label
            Dim __ctrl As Label = New Label()
            Me.LUsuario = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LUsuario"
            __ctrl.CssClass = "Labels"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLRazonSocial() As Label
            Dim __ctrl As Label = New Label()
            Me.LRazonSocial = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LRazonSocial"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLSiglas() As Label
            Dim __ctrl As Label = New Label()
            Me.LSiglas = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LSiglas"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLRFC() As Label
            Dim __ctrl As Label = New Label()
            Me.LRFC = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LRFC"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLClavePemex() As Label
            Dim __ctrl As Label = New Label()
            Me.LClavePemex = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LClavePemex"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCFecha() As TextBox
            Dim __ctrl As TextBox = New TextBox()
            Me.CFecha = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CFecha"
            ' Ten characters is exactly dd-mm-aaaa: two, two and four digits plus two dashes.
            __ctrl.MaxLength = 10
            __ctrl.Columns = 8
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCHora() As TextBox
            Dim __ctrl As TextBox = New TextBox()
            Me.CHora = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CHora"
            ' Four characters matches the hhmm form that REHoraInicial enforces.
            __ctrl.MaxLength = 4
            __ctrl.Columns = 1
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVFechaInicial() As RequiredFieldValidator
            Dim __ctrl As RequiredFieldValidator = New RequiredFieldValidator()
            Me.VFechaInicial = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VFechaInicial"
            ' Needed because the compare and regex validators below pass an empty value, so
            ' without this an empty date would be accepted.
            __ctrl.ErrorMessage = "*"
            __ctrl.ControlToValidate = "CFecha"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVHoraInicial() As RequiredFieldValidator
            Dim __ctrl As RequiredFieldValidator = New RequiredFieldValidator()
            Me.VHoraInicial = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VHoraInicial"
            __ctrl.ErrorMessage = "*"
            __ctrl.ControlToValidate = "CHora"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlREFechaInicial() As CompareValidator
            Dim __ctrl As CompareValidator = New CompareValidator()
            Me.REFechaInicial = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "REFechaInicial"
            __ctrl.ErrorMessage = "dd-mm-aaaa"
            __ctrl.ControlToValidate = "CFecha"
            ' The text must parse as a Date under the page culture and be strictly later than
            ' ValueToCompare. A value equal to it fails, and unparsable text also fails and shows
            ' the expected format.
            __ctrl.Operator = ValidationCompareOperator.GreaterThan
            __ctrl.ValueToCompare = "01-01-2003"
            __ctrl.Type = ValidationDataType.Date
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlREHoraInicial() As RegularExpressionValidator
            Dim __ctrl As RegularExpressionValidator = New RegularExpressionValidator()
            Me.REHoraInicial = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "REHoraInicial"
            __ctrl.ErrorMessage = "hhmm"
            __ctrl.ControlToValidate = "CHora"
            ' Hours run 00–23 and minutes 00–59, and the validator requires the whole value to
            ' match. For example, 0930 passes, 2400 fails on the hour and 1260 fails on the
            ' minutes.
            __ctrl.ValidationExpression = "(0[0-9]|1[0-9]|2[0-3])(0[0-9]|1[0-9]|2[0-9]|3[0-9]|4[0-9]|5[0-9])"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnBuscar() As Button
            Dim __ctrl As Button = New Button()
            Me.BtnBuscar = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "BtnBuscar"
            __ctrl.Text = "Buscar Existencia"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As TableItemStyle)
            ' Grid body cells are centered and do not wrap.
            __ctrl.Wrap = False
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal __ctrl As TableItemStyle)
            __ctrl.Font.Names = New String() {"Verdana"}
            __ctrl.Font.Bold = True
            __ctrl.Wrap = False
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            __ctrl.ForeColor = System.Drawing.Color.White
            ' RGB 0,0,153 is #000099, the same colour as the user row that __Renderforma writes,
            ' so the header and that row match.
            __ctrl.BackColor = System.Drawing.Color.FromArgb(0, 0, 153)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control4(ByVal __ctrl As DataGridPagerStyle)
            ' The pager shows numbered page links rather than next and previous links.
            __ctrl.Mode = PagerMode.NumericPages
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDatosExistencias() As DataGrid
            Dim __ctrl As DataGrid = New DataGrid()
            Me.DatosExistencias = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "DatosExistencias"
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            __ctrl.Font.Names = New String() {"Verdana"}
            __ctrl.Font.Size = FontUnit.XSmall
            ' The grid takes 95 percent of its container's width and is centered by
            ' HorizontalAlign.
            __ctrl.Width = New Unit(95.0R, UnitType.Percentage)
            __ctrl.ShowFooter = True
            Me.__BuildControl__control2(__ctrl.ItemStyle)
            Me.__BuildControl__control3(__ctrl.HeaderStyle)
            Me.__BuildControl__control4(__ctrl.PagerStyle)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlforma() As HtmlForm
            Dim __ctrl As HtmlForm = New HtmlForm()
            Me.forma = __ctrl
            __ctrl.ID = "forma"
            __ctrl.Name = "forma"
            ' The form posts back to the page, which lets the hidden fields and the text boxes
            ' return their values.
            __ctrl.Method = "post"
            ' The order in which children are added here fixes their indexes, 0 Titulo through 13
            ' DatosExistencias, which __Renderforma reads by number. Reordering or inserting a
            ' child shifts every later index and misplaces the output.
            Dim __ctrlTitulo As Label = Me.__BuildControlTitulo()
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(__ctrlTitulo)
            Dim __ctrlLUsuario As Label = Me.__BuildControlLUsuario()
            __parser.AddParsedSubObject(__ctrlLUsuario)
            Dim __ctrlLRazonSocial As Label = Me.__BuildControlLRazonSocial()
            __parser.AddParsedSubObject(__ctrlLRazonSocial)
            Dim __ctrlLSiglas As Label = Me.__BuildControlLSiglas()
            __parser.AddParsedSubObject(__ctrlLSiglas)
            Dim __ctrlLRFC As Label = Me.__BuildControlLRFC()
            __parser.AddParsedSubObject(__ctrlLRFC)
            Dim __ctrlLClavePemex As Label = Me.__BuildControlLClavePemex()
            __parser.AddParsedSubObject(__ctrlLClavePemex)
            Dim __ctrlCFecha As TextBox = Me.__BuildControlCFecha()
            __parser.AddParsedSubObject(__ctrlCFecha)
            Dim __ctrlCHora As TextBox = Me.__BuildControlCHora()
            __parser.AddParsedSubObject(__ctrlCHora)
            Dim __ctrlVFechaInicial As RequiredFieldValidator = Me.__BuildControlVFechaInicial()
            __parser.AddParsedSubObject(__ctrlVFechaInicial)
            Dim __ctrlVHoraInicial As RequiredFieldValidator = Me.__BuildControlVHoraInicial()
            __parser.AddParsedSubObject(__ctrlVHoraInicial)
            Dim __ctrlREFechaInicial As CompareValidator = Me.__BuildControlREFechaInicial()
            __parser.AddParsedSubObject(__ctrlREFechaInicial)
            Dim __ctrlREHoraInicial As RegularExpressionValidator = Me.__BuildControlREHoraInicial()
            __parser.AddParsedSubObject(__ctrlREHoraInicial)
            Dim __ctrlBtnBuscar As Button = Me.__BuildControlBtnBuscar()
            __parser.AddParsedSubObject(__ctrlBtnBuscar)
            Dim __ctrlDatosExistencias As DataGrid = Me.__BuildControlDatosExistencias()
            __parser.AddParsedSubObject(__ctrlDatosExistencias)
            ' Replaces the form's default child rendering with __Renderforma, which interleaves
            ' the children with table markup.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Renderforma))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Writes the form body: three hidden inputs that echo request values, a script block for
        ''' sessions without a positive user, and then nested tables with each child control
        ''' rendered at a fixed index.
        ''' </summary>
        Private Sub __Renderforma(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & vbTab & vbTab & vbTab)
            ' Each value comes from Request (query string or form) and is attribute-encoded, so
            ' quotes or angle brackets in it cannot break out of the value attribute.
            __w.Write("<input type=""hidden"" name=""CSobreNombre"" value=""")
            __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(Request("CSobreNombre")))
            __w.Write(""" /> " & vbCrLf & "<input type=""hidden"" name=""CClave"" value=""")
            __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(Request("CClave")))
            __w.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""NumEs"" value=""")
            __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(Request("NumEs")))
            __w.Write(""" />" & vbCrLf)
            ' The session value is compared late-bound, so a missing value counts as zero and also
            ' takes this branch.
            If Session("Usuario_COVES") <= 0 Then
                ' Writes resource span 0 to 729, then Session("Action") followed by "&Bandera=1"
                ' and the rest of that script block.
                Me.WriteUTF8ResourceString(__w, 0, 729, True)
                __w.Write(Session("Action"))
                __w.Write("&Bandera=1""" & vbTab & vbCrLf &
                          vbTab & vbTab & "document.forma.submit();" & vbTab & vbTab & vbCrLf &
                          vbTab & "}" & vbCrLf &
                          vbTab & "else" & vbCrLf &
                          vbTab & "{" & vbCrLf &
                          vbTab & vbTab & "location='/covesR/comunes/salir.aspx';" & vbCrLf &
                          vbTab & "}*/" & vbCrLf &
                          vbTab & "</script>" & vbCrLf)
            End If
            __w.Write(vbCrLf &
                      vbTab & vbTab & vbTab & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
            ' Index 0 is the Titulo label.
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write("</td>" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & vbTab & "<td></td>" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr bgColor=""#000099"">" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td></td>" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""20%"">Usuario:" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            ' Index 1 is LUsuario, shown after the "Usuario:" cell.
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write("</td>" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""2"">" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table class=""TablaAncha"" id=""T1"" align=""center"">" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Razon Social</td>" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            ' Indexes 2 to 5 are LRazonSocial, LSiglas, LRFC and LClavePemex, each written into
            ' the cell after its caption.
            parameterContainer.Controls(2).RenderControl(__w)
            __w.Write("</td>" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD>Siglas</TD>" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD>")
            parameterContainer.Controls(3).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TR>" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>RFC</td>" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            parameterContainer.Controls(4).RenderControl(__w)
            __w.Write("</td>" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD>Cliente Pemex</TD>" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD>")
            parameterContainer.Controls(5).RenderControl(__w)
            ' Resource spans are contiguous: 729 + 478 = 1207, where the next span starts, and
            ' 1207 + 292 = 1499, where the head span starts.
            Me.WriteUTF8ResourceString(__w, 729, 478, True)
            ' Indexes 6 to 11 are CFecha, CHora, VFechaInicial, VHoraInicial, REFechaInicial and
            ' REHoraInicial, written back to back with the resource markup around them.
            parameterContainer.Controls(6).RenderControl(__w)
            parameterContainer.Controls(7).RenderControl(__w)
            parameterContainer.Controls(8).RenderControl(__w)
            parameterContainer.Controls(9).RenderControl(__w)
            parameterContainer.Controls(10).RenderControl(__w)
            parameterContainer.Controls(11).RenderControl(__w)
            __w.Write("</td>" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<TD align=""middle"" rowSpan=""2"">")
            ' Index 12 is BtnBuscar, in a cell spanning two rows.
            parameterContainer.Controls(12).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 1207, 292, True)
            ' Index 13 is the DatosExistencias grid, written after resource span 1207 to 1499.
            parameterContainer.Controls(13).RenderControl(__w)
            __w.Write(vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf &
                      vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf &
                      vbTab & vbTab & vbTab & "</table>" & vbCrLf &
                      vbTab & vbTab)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As tanques_existencias_existencia_auna_fecha_aspx)
            ' Runs first so that any culture it sets is in place before controls are created,
            ' including the date parsing used by REFechaInicial.
            Me.InitializeCulture()
            Dim __ctrlforma As HtmlForm = Me.__BuildControlforma()
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(__ctrlforma)
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        ''' <summary>
        ''' Writes the whole HTML document around the form. It reads the user's option codes from
        ''' the database and turns them into flags, and then emits the menu script. Fixed resource
        ''' spans are interleaved with entries written only when the matching flag is set.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & "<html>" & vbCrLf &
                      vbTab & "<head>" & vbCrLf &
                      vbTab & vbTab & "<LINK href=""/covesR/css/Estilo1.css"" rel=""stylesheet""></LINK>" & vbCrLf &
                      vbTab & vbTab)
            __w.Write("<title>.:Control Volumetrico:.</title>")
            Me.WriteUTF8ResourceString(__w, 1499, 337, True)

            Dim Conn As SqlConnection
            Dim ComandoRecordSet As New SqlCommand
            Dim rsOpciones As SqlDataReader
            Dim PumpNumberEnabler As Integer
            ' The connection string comes from application state and is read on every render.
            Dim AbrirConexion As String = CStr(Application("Conexion"))
            Dim tSql As String = ""
            Dim VPrivilegioOpcion11 As Boolean = False
            Dim VPrivilegioOpcion12 As Boolean = False
            Dim VPrivilegioOpcion13 As Boolean = False
            Dim VPrivilegioAcumulado As Boolean = False
            Dim VPrivilegioOpcion14 As Boolean = False
            Dim VPrivilegioInvGasolinas As Boolean = False
            Dim VPrivilegioEntregas As Boolean = False
            Dim VPrivilegioEntLet As Boolean = False
            Dim VPrivilegioAclases As Boolean = False
            Dim VPrivilegioPrecios As Boolean = False
            Dim VPrivilegioCostos As Boolean = False
            Dim VPrivilegioCambCosto As Boolean = False
            Dim VPrivilegioCbios As Boolean = False
            Dim VPrivilegioTanque As Boolean = False
            Dim VPrivilegioConcUsr As Boolean = False
            Dim VPrivilegioOpcion41 As Boolean = False
            Dim VPrivilegioOpcion42 As Boolean = False
            Dim VPrivilegioClbre As Boolean = False
            Dim VPrivilegioUsuarios As Boolean = False
            Dim VPrivilegioOpcion69 As Boolean = False
            Dim VPrivilegioClbreexi As Boolean = False
            Dim VPrivilegioOpcion53 As Boolean = False
            Dim VPrivilegioCambPrecio As Boolean = False
            Dim VPrivilegioOpcion71 As Boolean = False
            Dim VPrivilegioOpcion73 As Boolean = False
            Dim VPrivilegioOpcion51 As Boolean = False
            Dim VPrivilegioClbreman As Boolean = False
            Dim VPrivilegioBitacora As Boolean = False
            Dim VPrivilegioActivacion As Boolean = False
            Dim VPrivilegioOpcion101 As Boolean = False
            Dim VPrivilegioRecDesc As Boolean = False
            Dim VPrivilegioAutoservicio As Boolean = False
            Dim VPrivilegioRepVta As Boolean = False
            Dim VPrivilegioRepPersonalizados As Boolean = False
            Dim VPrivilegioRecDta As Boolean = False
            Dim VPrivilegioRepFvh As Boolean = False
            Dim VPrivilegioResetCancUsr As Boolean = False
            Dim VPrivilegioExistencias As Boolean = False
            Dim VPrivilegioRecepciones As Boolean = False
            Dim VPrivilegioEstadoDis As Boolean = False
            Dim VPrivilegioCapturaRecep As Boolean = False
            Dim VPrivilegioRecepManual As Boolean = False

            ' Only a numeric user id loads options. Otherwise every flag stays False and
            ' PumpNumberEnabler stays 0.
            If IsNumeric(Session("Usuario_COVES")) Then
                Conn = New SqlConnection(AbrirConexion)
                Try
                Conn.Open()
                ComandoRecordSet.Connection = Conn
                ' Returns one row per option granted to the user. Each row also carries the count
                ' of TPosCarga rows with PumpNumberEnabler greater than zero, and that count is
                ' the same on every row.
                tSql = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) From TUsuariosCoves left outer join TOpcionesCovesAut on TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves Where TOpcionesCovesAut.NumUsuarioCoves = @NumUsuarioCoves"
                ComandoRecordSet.CommandText = tSql
                ' The user id is passed as a parameter, not concatenated into the SQL text.
                ComandoRecordSet.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES"))
                rsOpciones = ComandoRecordSet.ExecuteReader()
                While rsOpciones.Read()
                    ' Reassigned on every row, but since each row holds the same count, the final
                    ' value equals it. With no rows it stays 0.
                    PumpNumberEnabler = CInt(rsOpciones("PumpNumberEnabler"))
                    ' Option codes not listed here are read but set no flag.
                    Select Case rsOpciones("opcion")
                        Case "11"
                            VPrivilegioOpcion11 = True
                        Case "12"
                            VPrivilegioOpcion12 = True
                        Case "13"
                            VPrivilegioOpcion13 = True
                        Case "14"
                            VPrivilegioOpcion14 = True
                        Case "41"
                            VPrivilegioOpcion41 = True
                        Case "42"
                            VPrivilegioOpcion42 = True
                        Case "43"
                            VPrivilegioUsuarios = True
                        Case "51"
                            VPrivilegioOpcion51 = True
                        Case "53"
                            VPrivilegioOpcion53 = True
                        Case "55"
                            VPrivilegioCambPrecio = True
                        Case "57"
                            VPrivilegioRepVta = True
                        Case "63"
                            VPrivilegioRepPersonalizados = True
                        Case "67"
                            VPrivilegioAutoservicio = True
                        Case "69"
                            VPrivilegioOpcion69 = True
                        Case "71"
                            VPrivilegioOpcion71 = True
                        Case "73"
                            VPrivilegioOpcion73 = True
                        Case "91"
                            VPrivilegioBitacora = True
                        Case "101"
                            VPrivilegioOpcion101 = True
                        Case "103"
                            VPrivilegioExistencias = True
                        Case "105"
                            VPrivilegioRecepciones = True
                        Case "107"
                            VPrivilegioEstadoDis = True
                        Case "109"
                            VPrivilegioRecepManual = True
                        Case "110"
                            VPrivilegioCapturaRecep = True
                        Case "120"
                            VPrivilegioActivacion = True
                    End Select
                End While
                Finally
                ' If Open or ExecuteReader throws, the reader is still Nothing, hence the check.
                ' The exception then propagates after the connection is closed.
                If rsOpciones IsNot Nothing Then rsOpciones.Close()
                Conn.Close()
                End Try
            End If

            ' Span 1836 to 4016, since 1836 + 2180 = 4016, follows the head span 1499 + 337 =
            ' 1836.
            Me.WriteUTF8ResourceString(__w, 1836, 2180, True)
            ' Needs both option 67 and a count of zero. For example, option 67 with two enabled
            ' positions gives a count of 2, so no Autoservicio entry is written.
            If PumpNumberEnabler = 0 And VPrivilegioAutoservicio Then
                __w.Write(vbCrLf & "aI(""showmenu=Autoservicio;text=Autoservicio;"");" & vbCrLf)
            End If
            ' The last argument is False here, unlike the other spans, so this span of the
            ' resource is written without the ASCII-only flag.
            Me.WriteUTF8ResourceString(__w, 4016, 274, False)
            ' Option 103 adds two entries, one of which links back to this page.
            If VPrivilegioExistencias Then
                __w.Write(vbCrLf & "aI(""text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;"");" & vbCrLf &
                          "aI(""text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;"");" & vbCrLf)
            End If
            If VPrivilegioRecepciones Then
                __w.Write(vbCrLf & "aI(""text=Recepciones;url=/covesR/tanques/recepciones/recepcion.aspx;"");" & vbCrLf)
            End If
            ' Closes the current menu with the session and exit entries and opens the Reportes
            ' menu, whose entries follow.
            __w.Write(vbCrLf & "aI(""text=---------;url=;"");" & vbCrLf &
                      "aI(""text=Cerrar Session;url=/covesR/coves.aspx?abandon=1;"");" & vbCrLf &
                      "aI(""text=Salir;url=/covesR/comunes/salir.asp;"");" & vbCrLf &
                      "}" & vbCrLf &
                      vbCrLf &
                      "with(milonic=new menuname(""Reportes"")){" & vbCrLf &
                      "margin=3;" & vbCrLf &
                      "style=vertStyle;" & vbCrLf &
                      "top=""offset=2"";" & vbCrLf)
            If VPrivilegioRepVta Then
                __w.Write(vbCrLf & "aI(""text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;"");" & vbCrLf)
            End If
            ' Option 63 adds an entry here and a second one in a later menu, written after span
            ' 4651 to 4919.
            If VPrivilegioRepPersonalizados Then
                __w.Write(vbCrLf & "aI(""text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf)
            End If
            ' Span 4290 to 4651 continues from 4016 + 274 = 4290.
            Me.WriteUTF8ResourceString(__w, 4290, 361, True)
            If VPrivilegioCapturaRecep Then
                __w.Write(vbCrLf & "aI(""text=Capturar Recepciones;url=/covesR/tanques/adminrecepciones/admin_recep.aspx;"");" & vbCrLf)
            End If
            If VPrivilegioCambPrecio Then
                __w.Write(vbCrLf & "aI(""text=Cambio de Precios;url=/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx;"");" & vbCrLf)
            End If
            If VPrivilegioUsuarios Then
                __w.Write(vbCrLf & "aI(""text=Usuarios;url=/covesR/usuarios/listar_usuarios.aspx;"");" & vbCrLf)
            End If
            If VPrivilegioBitacora Then
                __w.Write(vbCrLf & "aI(""text=Registro Bitacora;url=/covesR/gasolinera/registrobitacora/reg_bitacora.aspx;"");" & vbCrLf)
            End If
            ' Span 4651 to 4919 continues from 4290 + 361 = 4651.
            Me.WriteUTF8ResourceString(__w, 4651, 268, True)
            If VPrivilegioRecepManual Then
                __w.Write(vbCrLf & "aI(""text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;"");" & vbCrLf)
            End If
            If VPrivilegioRepPersonalizados Then
                __w.Write(vbCrLf & "aI(""text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;"");" & vbCrLf)
            End If
            ' Option 91 gates resource span 4919 to 5449 and the option 120 entry. Option 120
            ' without 91 therefore adds nothing.
            If VPrivilegioBitacora Then
                Me.WriteUTF8ResourceString(__w, 4919, 530, True)
                If VPrivilegioActivacion Then
                    __w.Write(vbCrLf & "aI(""text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;"");" & vbCrLf)
                End If
                __w.Write(vbCrLf & "aI(""showmenu=estacion;text=Estacion de Servicio;"");" & vbCrLf)
            End If
            ' Span 5449 to 6691 is written for every user; it follows 4919 + 530 = 5449 whether or
            ' not that earlier span was written.
            Me.WriteUTF8ResourceString(__w, 5449, 1242, True)
            If VPrivilegioEstadoDis Then
                __w.Write(vbCrLf & "aI(""text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;"");" & vbCrLf & vbTab)
            End If
            ' The final span runs from 6691 to 6976, since 6691 + 285 = 6976.
            Me.WriteUTF8ResourceString(__w, 6691, 285, True)
            __w.Write(vbCrLf &
                      vbTab & vbTab & "<SCRIPT language=""JavaScript"" src=""/covesR/js/MenuArriba/mmenu.js""></SCRIPT>" & vbCrLf &
                      vbTab & "</head>" & vbCrLf &
                      vbTab & "<body>" & vbCrLf &
                      vbTab & vbTab)
            __w.Write("<br>" & vbCrLf &
                      "<br>" & vbCrLf &
                      "<br>" & vbCrLf &
                      "<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 60px""><img src=""/covesR/design/coves.gif"" width=""130""></div>")
            ' Index 0 is the form, the page's only child.
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf &
                      vbTab & "</body>" & vbCrLf &
                      "</html>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Must come before the tree is built and before rendering, because both render
            ' delegates read this resource by offset.
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation, so later reads of Request collections, such as the
            ' hidden field values in __Renderforma, are checked.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' A fixed value identifying this page type, which view state checks compare against.
            Return -726746394
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
            ' Routes the request through ASP compatibility processing, as AspCompatMode set in the
            ' constructor requires.
            Return Me.AspCompatBeginProcessRequest(context, cb, data)
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
            Me.AspCompatEndProcessRequest(ar)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' The synchronous path simply delegates to the base page.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
