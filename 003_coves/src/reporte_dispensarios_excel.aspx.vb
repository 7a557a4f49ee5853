' Builds an HTML report for one station and sends it to the browser typed as an Excel spreadsheet.
' The TipoReporte request value picks the report. Page_Load opens one SQL connection and fills the
' station header labels. It then either sets a detail query (StrSQL) and a totals query (StrSQL2)
' that later blocks run, or fills the grids directly from pipe-delimited text files found under a
' fixed directory. The file reports depend on call order: ProcesarDirectorio must bind
' DatosArchivos first, because the file parsers read the paths back from its cells and fill the
' per-product class fields that TotalesArchivos turns into a three-row totals table. Besides fixed
' fragments chosen in code, the only request-derived text joined into SQL is the load-position
' list, rebuilt from values that parsed as integers.
Imports System.Data.SqlClient
Imports System.IO

Partial Class reporte_dispensarios_excel
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Per-product running totals written by ProcesarArchivosVentas and ProcesarArchivosRecepciones
    ''' and read by TotalesArchivos. A new page instance is created for each request, so they start
    ''' at zero every time.
    ''' </summary>
    Dim VolumenMagna, VolumenPremium, VolumenDiesel As Double
    ''' <summary>
    ''' The sales parser adds each record's amount here. The receptions parser instead sets the
    ''' matching field to 1 when it sees that product, so in report 8 these only show whether the
    ''' product appeared.
    ''' </summary>
    Dim MontoMagna, MontoPremium, MontoDiesel As Double
    ''' <summary>
    ''' Declared Double even though they only ever grow by one per record. TotalesArchivos formats
    ''' them with two decimals, so three records show as "3.00".
    ''' </summary>
    Dim CuantasMagna, CuantasPremium, CuantasDiesel As Double


#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTA: el Diseñador de Web Forms requiere el siguiente procedimiento
    'Debe modificarse utilizando el Diseñador de Web Forms.  
    'No lo modifique con el editor de código.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Runs the whole report in a fixed order: read and clean inputs, open the connection, load the
    ''' station header, choose the report, run the detail and totals queries, fix up cells and
    ''' footers, then close and set the content type. Any failure in a guarded step redirects to the
    ''' page in Application("PaginaError") with a short code and a cleaned error text. With the
    ''' default Response.Redirect overload, the rest of the request does not run after that.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Dt As SqlDataAdapter = Nothing
        Dim Cmd2 As New SqlCommand
        Dim Cnn As SqlConnection = Nothing
        Dim Ds As DataSet

        Dim FechaInicial, FechaFinal, PCargas, StrCanceladas As String
        Dim StrSQL As String = ""
        Dim StrSQL2 As String = ""
        Dim Reg, Cuantas As Integer
        Dim Drd As SqlDataReader = Nothing
        Dim Cnn2 As String
        Dim MontoTotalPC As Double

        ' The connection string comes from application state, so every request uses the same
        ' server settings.
        Cnn2 = CStr(Application("Conexion"))

        ' The dates stay strings end to end. The queries start with "Set DateFormat dmy" so the
        ' server reads them day first. EntreFechasRegistros slices them by fixed character
        ' positions, which assumes a dd/mm/yyyy hh:mm layout.
        FechaInicial = Request("FechaInicial")
        FechaFinal = Request("FechaFinal")

        PCargas = CStr(Request("PosCargas"))

        ' Keeps only the comma-separated pieces that parse as integers and writes them back in
        ' canonical form. For example " 3,x, 07 ,5" becomes "3,7,5". Only this rebuilt list is
        ' later placed inside "NumPosCarga in (...)".
        Dim PosicionesValidas As New List(Of String)
        Dim PosicionTexto As String
        Dim Posicion As Integer
        For Each PosicionTexto In Split(PCargas, ",")
            If Integer.TryParse(Trim(PosicionTexto), Posicion) Then
                PosicionesValidas.Add(Posicion.ToString)
            End If
        Next
        PCargas = String.Join(",", PosicionesValidas)


        ' The period text comes straight from the request and is shown in the page markup, so it
        ' is HTML-encoded first. Report 1 later replaces it with dates read from the data.
        LPeriodo.Text = Server.HtmlEncode(FechaInicial & " a " & FechaFinal)
        LFechaEmision.Text = FechaHora(Now)

        ' Detallado matters only in reports 7 and 8, where a value other than "1" hides the
        ' per-record grid and leaves only the totals.
        Dim Detallado As Boolean
        If Request("Detallado") = "1" Then
            Detallado = True
        Else
            Detallado = False
        End If
        Dim TamanoLetra As Integer

        ' Ventas=1 means no filter on cancelled movements and passes 2 to the reconciliation
        ' procedure. Any other value adds " Cancelado = 0 and " and passes 0. Reports 3 and 4
        ' splice StrCanceladas into their WHERE text. Reports 1, 3 and 4 also wrap the title in
        ' double quotes when it is non-empty.
        If Request("Ventas") = "1" Then
            StrCanceladas = ""
            TamanoLetra = 2
        Else
            StrCanceladas = " Cancelado = 0 and "
            TamanoLetra = 0
        End If


        ' The four parameters are attached to Cmd2 once. They stay in place for every CommandText
        ' later assigned to Cmd2: the header query and the Exec in report 1.
        Try
            Cnn = New SqlConnection(Cnn2)
            Cnn.Open()
            Cmd2.Connection = Cnn
            AgregarParametros(Cmd2, FechaInicial, FechaFinal)
        Catch
            ' The redirect carries the database and server names from application state, so the
            ' error page can show which connection failed to open.
            Response.Redirect(CStr(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, "")))
        End Try


        Try
            ' The header uses @NumEsEstacion, taken from the request. All report queries use
            ' @NumEs, taken from the session. Only the first row is read, and the result of Read
            ' is not checked. With no matching station, reading the fields throws and the Catch
            ' below redirects.
            StrSQL = "Select RazonSocial, Siglas, RFC, ClavePemex, Direccion=LTrim(RTrim(Direccion))+' Col. '+Colonia, Ciudad=Ciudad+(Select Descripcion From TEstados Where Estado = TEstaciones.Estado), Telefono, Fax From TEstaciones Where NumEs = @NumEsEstacion"
            Cmd2.CommandText = StrSQL
            Drd = Cmd2.ExecuteReader
            Drd.Read()
            LRazonSocial.Text = Drd("RazonSocial")
            LSiglas.Text = Drd("Siglas")
            LDireccion.Text = Drd("Direccion")
            LCiudad.Text = Drd("Ciudad")
            LTelefono.Text = Drd("Telefono")
            LFax.Text = Drd("Fax")
            LRFC.Text = Drd("RFC")
            Drd.Close()
        Catch
            Response.Redirect(CStr(Application("PaginaError") + "?back=-2&err=0&error=" + QuitarCambioDeLinea(Err.Description, StrSQL)))
        End Try



        ' Each case fills StrSQL and StrSQL2 or binds grids directly, and sets the titles. A value
        ' matching no case leaves both strings empty, so only the station header is rendered.
        Select Case Request("TipoReporte")
            Case "0"
                ' Volume is turned into text by Str(value, 9, 3), right-justified in nine
                ' characters with three decimals; for example 1234.5 becomes " 1234.500". Monto
                ' stays numeric, and the post-processing below formats it as currency.
                StrSQL = "Set DateFormat dmy " & _
                         "Select TProductos.Descripcion as Producto, Volumen=Str(Sum(Volumen), 9, 3), Sum(Monto) as Monto, Count(*) as NoVentas " & _
                                "From TMovs, TProductos " & _
                                "Where 	TMovs.Producto = TProductos.Producto and " & _
                                       "Fecha Between @FechaInicial and @FechaFinal and NumPosCarga > 0 and " & _
                                       "NumEs = @NumEs " & _
                         "Group By TProductos.Descripcion, TProductos.Producto " & _
                         "Order By TProductos.Producto"
                ' The constant columns Monto=1, VolDocumentado=1 and Dif=1 give this result the
                ' same column names as the other totals queries and the table TotalesArchivos
                ' builds. That lets the Totales grid bind to any of them.
                StrSQL2 = "Set DateFormat dmy " & _
                         "SELECT 	TProductos.Descripcion as Producto, Sum(TRecepcion.VolumenRecepcion) as Volumen, Count(*) as NumRecepciones, Monto = 1, VolDocumentado = 1, Dif = 1 " & _
                         "FROM TRecepcion INNER JOIN TTanques ON TRecepcion.NumEs = TTanques.NumEs AND TRecepcion.NumTanque = TTanques.NumTanque INNER JOIN TProductos ON TTanques.Producto = TProductos.Producto " & _
                         "Where TRecepcion.FechaRecepcion Between @FechaInicial and @FechaFinal and " & _
                              "TRecepcion.NumEs = @NumEs " & _
                         "Group By TProductos.Descripcion"
                Titulo.Text = "Resumen de Gasolinera"
                Titulo1.Text = "Total de Ventas"
                Titulo2.Text = "Total de Recepciones"

            Case "1"

                ' TamanoLetra is appended as a literal 0 or 2. The procedure runs through Cmd2
                ' before the SELECT below reads TConciliacionTanquesDispensarios, and that SELECT
                ' runs later through the adapter, so the two statements must keep this order.
                StrSQL = "Set DateFormat dmy " & _
                         "Exec ReporteConciliacionTanquesDispensarios @NumEs, @FechaInicial, @FechaFinal, " & TamanoLetra.ToString
                Cmd2.CommandText = StrSQL
                Cmd2.ExecuteNonQuery()
                ' Diferencia is the measured final volume minus the calculated one. Final 1000 and
                ' calculated 980 give "   20.000" after Str(…, 9, 3). This report sets no totals
                ' query, so StrSQL2 keeps its initial empty value.
                StrSQL = "Select 	'Fecha Inicial'=FechaInicial, 'Fecha Final'=FechaFinal, " & _
                        "Producto=(Select Descripcion From TProductos Where Producto = TConciliacionTanquesDispensarios.Producto), " & _
                        "'Existencia Inicial'=Str(VolumenInicial, 9, 3), 'Recepciones'=Str(VolumenRecepcion, 9, 3), 'Ventas Dispensarios'=Str(VolumenVentas, 9, 3), " & _
                        "'Existencia Teorica'=Str(VolumenCalculado, 9, 3), 'Existencia Final'=Str(VolumenFinal, 9, 3), " & _
                        "Diferencia = (Str(VolumenFinal - VolumenCalculado, 9, 3)) " & _
                        "From TConciliacionTanquesDispensarios"
                Select Case StrCanceladas
                    Case ""
                        Titulo.Text = "Conciliacion Tanques Dispensarios"
                    Case Else
                        Titulo.Text = """Conciliacion Tanques Dispensarios"""
                End Select
                Titulo1.Text = "Entradas y Salidas"

            ' The summary is built row by row in ResumenVentas with its own connection. Both SQL
            ' strings are cleared so the generic query blocks below are skipped.
            Case "11"
                StrSQL = ""
                StrSQL2 = ""


                Titulo1.Text = "Resumen Ventas"
                Datos.DataSource = ResumenVentas(FechaInicial, FechaFinal)
                Datos.DataBind()


            Case "2"

                ' Diferencia is documented minus received volume, so a positive value means less
                ' arrived than the paperwork states. The column order here fixes the cell indices
                ' 7 and 8 that the date formatting below rewrites.
                StrSQL = "Set DateFormat dmy " & _
                         "Select 	NoRec=NumRecepcion, 'No. Tanque'=NumTanque, Descripcion=(Select Descripcion From TTanques Where NumTanque = TRecepcion.NumTanque and NumEs = TRecepcion.NumEs), " & _
                         "Producto=(Select Descripcion From TProductos Where Producto = (Select Producto From TTanques Where NumTanque = TRecepcion.NumTanque and NumEs = TRecepcion.NumEs)), " & _
                         "'Volumen Recepcion'=Str(VolumenRecepcion, 9, 3), 'Volumen Documentado'=Str(VolumenDocumentado, 9, 3), " & _
                         "'Diferencia'=Str(VolumenDocumentado-VolumenRecepcion, 9, 3), 'Fecha Recepcion'=FechaRecepcion, 'Fecha Documento'=FechaDocumento " & _
                         "From TRecepcion Where TRecepcion.FechaRecepcion Between @FechaInicial and @FechaFinal and " & _
                         "NumEs = @NumEs Order by FechaRecepcion"
                ' Sums received and documented volume per product over the same joins as the
                ' detail. Monto=1 only fills the column name that the grid expects.
                StrSQL2 = "Set DateFormat dmy " & _
                         "SELECT 	TProductos.Descripcion as Producto, Sum(TRecepcion.VolumenRecepcion) as Volumen, Sum(TRecepcion.VolumenDocumentado) as VolDocumentado, " & _
                                   "Sum(TRecepcion.VolumenDocumentado-TRecepcion.VolumenRecepcion) as Dif, Count(*) as NumRecepciones, Monto = 1 " & _
                         "FROM         TRecepcion INNER JOIN TTanques ON TRecepcion.NumEs = TTanques.NumEs AND TRecepcion.NumTanque = TTanques.NumTanque INNER JOIN TProductos ON TTanques.Producto = TProductos.Producto " & _
                         "Where TRecepcion.FechaRecepcion Between @FechaInicial and @FechaFinal and " & _
                              "TRecepcion.NumEs = @NumEs " & _
                         "Group By TProductos.Descripcion "
                Titulo.Text = "Recepciones en Tanques"
                Titulo1.Text = "Recepciones"
                Titulo2.Text = "Total de Recepciones"

            Case "9"
                ' Temperature uses Str(value, 5, 2). Fecha ends up as cell 7, which the
                ' post-processing below reformats.
                StrSQL = "Set DateFormat dmy " & _
                         "Select 	NoExis=NumMovTanque, NoEs=NumEs, NoTanque=NumTanque, Descripcion=(Select Descripcion From TTanques Where NumTanque = TExistenciasTanques.NumTanque and NumEs = TExistenciasTanques.NumEs), " & _
                         "Producto=(Select Descripcion From TProductos Where Producto = (Select Producto From TTanques Where NumTanque = TExistenciasTanques.NumTanque and NumEs = TExistenciasTanques.NumEs)), " & _
                         "'Volumen Total'=Str(VolumenTotal, 9, 3), 'Temperatura'=Str(Temperatura, 5, 2), 'Fecha'=Fecha " & _
                         "From TExistenciasTanques Where 	Fecha Between @FechaInicial and @FechaFinal and " & _
                         "NumEs = @NumEs Order by Fecha"
                ' Volumen here is the average of all tank readings per product, not a sum. The
                ' column named NumRecepciones holds the number of readings.
                StrSQL2 = "Set DateFormat dmy " & _
                         "SELECT 	TProductos.Descripcion as Producto, AVG(TExistenciasTanques.VolumenTotal) as Volumen, Count(*) as NumRecepciones, Monto = 1, VolDocumentado = 1, Dif = 1 " & _
                         "FROM TExistenciasTanques INNER JOIN TTanques ON TExistenciasTanques.NumEs = TTanques.NumEs AND TExistenciasTanques.NumTanque = TTanques.NumTanque INNER JOIN TProductos ON TTanques.Producto = TProductos.Producto " & _
                         "Where 	TExistenciasTanques.Fecha Between @FechaInicial and @FechaFinal and " & _
                             "TExistenciasTanques.NumEs = @NumEs " & _
                         "Group By TProductos.Descripcion "
                Titulo.Text = "Existencia en Tanques"
                Titulo1.Text = "Existencias"
                Titulo2.Text = "Promedio de Existencias"

            ' With Ventas not "1", the condition reads "NumPosCarga > 0 and  Cancelado = 0 and
            ' NumEs = @NumEs". With Ventas "1", the fragment vanishes and cancelled movements are
            ' included.
            Case "3"
                ' Reporte de Ventas en General
                StrSQL = "Set DateFormat dmy " & _
                         "Select	NoMov=NumMov, Fecha, NoEs=NumEs, PC=NumPosCarga, " & _
                                "Producto=(Select Descripcion From TProductos Where Producto = TMovs.Producto), " & _
                                "Descripcion, Volumen, Monto " & _
                                "From TMovs Where Fecha Between @FechaInicial and @FechaFinal and " & _
                                "NumPosCarga > 0 and " & StrCanceladas & " NumEs = @NumEs " & _
                         "Order By Fecha"
                ' Totals per product over exactly the same filter as the detail query, so both
                ' grids cover the same movements.
                StrSQL2 = "Set DateFormat dmy " & _
                         "Select Producto=(Select Descripcion From TProductos Where Producto = TMovs.Producto), " & _
                                "Sum(Volumen) as Volumen, Sum(Monto) as Monto, NumRecepciones = 1, VolDocumentado = 1, Dif = 1 " & _
                                "From TMovs Where Fecha Between @FechaInicial and @FechaFinal and " & _
                                "NumPosCarga > 0 and " & StrCanceladas & " NumEs = @NumEs " & _
                         "Group By Producto Order By Producto"

                Select Case StrCanceladas
                    Case ""
                        Titulo.Text = "Reporte de Ventas en General"
                    Case Else
                        Titulo.Text = """Reporte de Ventas en General"""
                End Select
                Titulo1.Text = "Ventas"
                Titulo2.Text = "Total de Ventas por Producto"

            Case "4"
                ' Restricts to the cleaned load positions. PosCargas "1,2" yields "NumPosCarga in
                ' (1,2)", with one row per position, product and station.
                StrSQL = "Set DateFormat dmy " & _
                         "Select NoEs=NumEs, PC=NumPosCarga, " & _
                                "Producto=(Select Descripcion From TProductos Where Producto = TMovs.Producto), " & _
                                "Volumen=Str(Sum(Volumen), 9, 3), Sum(Monto) as Monto, Count(*) as NoVentas " & _
                                "From TMovs " & _
                                "Where " & _
                                       "Fecha Between @FechaInicial and @FechaFinal and " & _
                                       "NumPosCarga in (" & PCargas & ") and " & StrCanceladas & " " & _
                                       "NumEs = @NumEs " & _
                         "Group By NumPosCarga, Producto, NumEs " & _
                         " Order By NumPosCarga"

                StrSQL2 = "Set DateFormat dmy " & _
                         "Select Producto=(Select Descripcion From TProductos Where Producto = TMovs.Producto), " & _
                                "Sum(Volumen) as Volumen, Sum(Monto) as Monto, NumRecepciones = 1, VolDocumentado = 1, Dif = 1 " & _
                                "From TMovs Where Fecha Between @FechaInicial and @FechaFinal and " & _
                                  "NumPosCarga in (" & PCargas & ") and " & StrCanceladas & " " & _
                                   "NumEs = @NumEs " & _
                         "Group By Producto Order By Producto"

                Select Case StrCanceladas
                    Case ""
                        Titulo.Text = "Reporte de Ventas Por Posicion de Carga"
                    Case Else
                        Titulo.Text = """Reporte de Ventas Por Posicion de Carga"""
                End Select
                Titulo1.Text = "Posiciones de Carga"
                Titulo2.Text = "Total de Ventas por Producto"

            ' Reading before the first sale is taken as Min(Totalizador - Volumen), and the final
            ' reading is Max(Totalizador). For sales of 10 at totalizer 110 and 20 at 130, the
            ' initial reading is 100 and the final 130. The meter difference is then 30,
            ' registered sales are 30, and Diferencias is 0. Rows with Totalizador 0 are excluded,
            ' and StrSQL2 stays empty.
            Case "5"
                ' Reporte de Totalizadores
                StrSQL = "Set DateFormat dmy " & _
                         "Select NoEs=NumEs, PC=NumPosCarga, TProductos.Descripcion, " & _
                         "'Ventas Registradas'=Str(Sum(Volumen), 9, 3), " & _
                         "'Totalizador Inicial'=Str(Min(Totalizador-Volumen), 12, 2), " & _
                         "'Totalizador Final'=Str(Max(Totalizador), 12 , 2), " & _
                         "'Diferencia Totalizadores'=Str(Max(Totalizador)-Min(Totalizador-Volumen), 10, 2), " & _
                         "'Diferencias'=Str(Abs(Sum(Volumen)-(Max(Totalizador)-Min(Totalizador-Volumen))), 12, 2) " & _
                         "From TMovs, TProductos " & _
                         "Where 	TMovs.Producto = TProductos.Producto and " & _
                                "Fecha Between @FechaInicial and @FechaFinal and " & _
                                "NumPosCarga in (" & PCargas & ") and " & _
                                "NumEs = @NumEs and " & _
                                "Totalizador > 0 " & _
                         "Group By NumPosCarga, TProductos.Descripcion, NumEs " & _
                         "Order By NumPosCarga"

                Titulo.Text = "Reporte de Totalizadores"
                Titulo1.Text = "Totalizadores de Posiciones de Carga"

            Case "6"
                ' Afectado takes the first non-null description in this order: tank, load
                ' position, dispenser, printer, reception number, tank controller, user, station.
                ' It falls back to 0. Convert style 20 cut to char(16) gives the "yyyy-mm-dd
                ' hh:mi" form.
                StrSQL = "Set DateFormat dmy " & _
                         "Select Folio, Descripcion, Fecha=convert(char(16),Fecha,20), " & _
                                "SobreNombre=(Select SobreNombre From TUsuariosCoves Where NumUsuarioCoves = TBitacoraCoves.NumUsuarioCoves), " & _
                                "Afectado=(isnull((Select Descripcion From TTanques Where NumTanque = TBitacoraCoves.NumTanque and NumTanque > 0 and NumEs = TBitacoraCoves.NumEs), " & _
                                "isnull((Select Descripcion From TPosCarga Where NumPosCarga = TBitacoraCoves.NumPosCarga and NumPosCarga > 0 and NumEs = TBitacoraCoves.NumEs), " & _
                                "isnull((Select Descripcion From TDispensarios Where NumDispensario = TBitacoraCoves.NumDispensario and NumDispensario > 0 and NumEs = TBitacoraCoves.NumEs), " & _
                                "isnull((Select Descripcion From TImpresoras Where NumImpresora = TBitacoraCoves.NumImpresora and NumImpresora > 0 and NumEs = TBitacoraCoves.NumEs), " & _
                                "isnull((Select Str(NumRecepcion) From TRecepcion Where NumRecepcion = TBitacoraCoves.NumRecepcion and NumRecepcion > 0), " & _
                                "isnull((Select Descripcion From TControladoresTanques Where NumControladorTanques = TBitacoraCoves.NumControladorTanques and NumControladorTanques > 0), " & _
                                "isnull((Select SobreNombre From TUsuariosCoves Where NumUsuarioCoves = TBitacoraCoves.NumUsu and NumUsuarioCoves > 0), " & _
                                "isnull((Select Siglas From TEstaciones Where NumEs = TBitacoraCoves.NumEs),0))))))))) " & _
                         "From TBitacoraCoves " & _
                         "Where Fecha Between @FechaInicial and @FechaFinal and " & _
                         "NumEs = @NumEs " & _
                         "Order by Fecha"
                StrSQL2 = ""
                Titulo.Text = "Bitacora General"

            Case "7"
                StrSQL = ""
                StrSQL2 = ""

                ' The search pattern is "*", the session station number, "VTA", the date prefix
                ' from GeneraBusqueda, then "*.*". With a prefix of "123", station 5 gives
                ' "*5VTA123*.*". The prefix only narrows the directory scan, and
                ' EntreFechasArchivos then filters each file by its own date.
                Titulo.Text = "Ventas Archivos SAT"
                DatosArchivos.DataSource = ProcesarDirectorio("C:\controlvolumetrico", "*" & Session("NumEs").ToString & "VTA" & GeneraBusqueda(FechaInicial, FechaFinal) & "*.*", FechaInicial, FechaFinal)
                DatosArchivos.DataBind()

                ' ProcesarArchivosVentas must run after DatosArchivos is bound, because it opens
                ' the paths held in that grid's first column. It also fills the class totals that
                ' TotalesArchivos reads next.
                Datos.DataSource = ProcesarArchivosVentas(FechaInicial, FechaFinal)
                Datos.DataBind()

                ' Binds the totals, sums volume (cell 2) and amount (cell 3) from the rendered
                ' cells into footer texts, then binds again so the grid renders with those
                ' footers. MontoTotalPC holds volume here despite its name.
                Totales.DataSource = TotalesArchivos()
                Totales.DataBind()
                Totales.Columns(1).Visible = False
                Dim VentasTotales As Double
                For Reg = 0 To Totales.Items.Count - 1
                    VentasTotales = VentasTotales + CDbl(Totales.Items(Reg).Cells(3).Text)
                    MontoTotalPC = MontoTotalPC + CDbl(Totales.Items(Reg).Cells(2).Text)
                Next
                Totales.Dispose()

                Totales.Columns(3).FooterText = FormatCurrency(VentasTotales, 2)
                Totales.Columns(2).FooterText = FormatNumber(MontoTotalPC, 2)
                Totales.DataSource = TotalesArchivos()
                Totales.DataBind()
                If Detallado = False Then
                    Datos.Visible = False
                End If

            Case "8"
                StrSQL = ""
                StrSQL2 = ""
                Titulo.Text = "Recepciones Archivos SAT"
                ' Same flow as report 7 with "REC" in the pattern, so only reception files are
                ' scanned.
                DatosArchivos.DataSource = ProcesarDirectorio("C:\controlvolumetrico", "*" & Session("NumEs").ToString & "REC" & GeneraBusqueda(FechaInicial, FechaFinal) & "*.*", FechaInicial, FechaFinal)
                DatosArchivos.DataBind()

                Datos.DataSource = ProcesarArchivosRecepciones(FechaInicial, FechaFinal)
                Datos.DataBind()

                Totales.DataSource = TotalesArchivos()
                Totales.DataBind()
                ' The Monto column is hidden because the receptions parser stores only 1 there.
                ' Cell 1 (record count) and cell 2 (volume) become the footers.
                Totales.Columns(3).Visible = False

                For Reg = 0 To Totales.Items.Count - 1
                    Cuantas = Cuantas + CDbl(Totales.Items(Reg).Cells(1).Text)
                    MontoTotalPC = MontoTotalPC + CDbl(Totales.Items(Reg).Cells(2).Text)
                Next
                Totales.Dispose()

                Totales.Columns(1).FooterText = FormatNumber(Cuantas, 2)
                Totales.Columns(2).FooterText = FormatNumber(MontoTotalPC, 2)
                Totales.DataSource = TotalesArchivos()
                Totales.DataBind()
                If Detallado = False Then
                    Datos.Visible = False
                End If

            Case "10"

                StrSQL = "Set DateFormat dmy " & _
                         "Select NumEs, Dispensario=(Select Descripcion From TDispensarios Where NumDispensario = TEstadosDispensarios.NumDispensario and NumEs = TEstadosDispensarios.NumEs), " & _
                                 "PosCarga=(Select Descripcion From TPosCarga Where NumPosCarga = TEstadosDispensarios.NumPosCarga and NumEs = TEstadosDispensarios.NumEs), " & _
                                 "NoManguera=NumManguera, Descripcion, " & _
                                 "ModoOperacion=(Select Descripcion From TTModoOperPC Where ModoOperPC = TEstadosDispensarios.ModoOperacion), Fecha " & _
                         "From TEstadosDispensarios Where Fecha Between @FechaInicial and @FechaFinal and " & _
                         "NumEs = @NumEs " & _
                         "Order By Fecha"
                Titulo.Text = "Reporte de Cambio de Estado en Dispensarios"
                StrSQL2 = ""
        End Select


        ' Every case that sets StrSQL2 also sets StrSQL, so the adapter created here always exists
        ' when the totals block below reuses it. The adapter's SelectCommand is a new command, so
        ' the parameters are attached to it separately from Cmd2.
        If StrSQL <> "" Then
            Try
                Dt = New SqlDataAdapter(StrSQL, Cnn)
                AgregarParametros(Dt.SelectCommand, FechaInicial, FechaFinal)
                Ds = New DataSet
                Dt.Fill(Ds, "TABLA")
                Datos.DataSource = Ds.Tables("TABLA").DefaultView
                Datos.DataBind()
            Catch
                Response.Redirect(CStr(Application("PaginaError") + "?back=-2&err=-1&error=" + QuitarCambioDeLinea(Err.Description, StrSQL)))
            End Try
        End If


        If StrSQL2 <> "" Then
            Try
                ' Only the command text changes, so the parameters added above stay attached and
                ' the totals query sees the same dates and station.
                Dt.SelectCommand.CommandText = StrSQL2
                Ds = New DataSet
                Dt.Fill(Ds, "TABLA2")
                Totales.DataSource = Ds.Tables("TABLA2").DefaultView
                Totales.DataBind()
            Catch
                Response.Redirect(CStr(Application("PaginaError") + "?back=-2&err=-1&error=" + QuitarCambioDeLinea(Err.Description, StrSQL)))
            End Try


            ' Fills footers from the bound totals grid by fixed column index. Reordering the
            ' totals query columns or the grid's columns requires changing these indices.
            Select Case Request("TipoReporte")
                Case "0"
                    Totales.Columns(3).Visible = False

                    For Reg = 0 To Totales.Items.Count - 1
                        ' Cuantas is an Integer, so each running sum is rounded to a whole number
                        ' as it is stored. Whole counts such as "3" add exactly.
                        Cuantas = Cuantas + CDbl(Totales.Items(Reg).Cells(1).Text)
                        MontoTotalPC = MontoTotalPC + CDbl(Totales.Items(Reg).Cells(2).Text)
                    Next
                    Totales.Dispose()

                    Totales.Columns(1).FooterText = Cuantas
                    Totales.Columns(2).FooterText = FormatNumber(MontoTotalPC, 2)

                Case "1"

                Case "2"
                    Totales.Columns(3).Visible = False
                    ' Only the receptions report shows the documented volume and difference
                    ' columns, and each gets its own footer sum.
                    Totales.Columns(4).Visible = True
                    Totales.Columns(5).Visible = True
                    Dim Dif, VolDocum As Double
                    For Reg = 0 To Totales.Items.Count - 1
                        Cuantas = Cuantas + CDbl(Totales.Items(Reg).Cells(1).Text)
                        MontoTotalPC = MontoTotalPC + CDbl(Totales.Items(Reg).Cells(2).Text)
                        VolDocum = VolDocum + CDbl(Totales.Items(Reg).Cells(4).Text)
                        Dif = Dif + CDbl(Totales.Items(Reg).Cells(5).Text)
                    Next
                    Totales.Dispose()

                    Totales.Columns(1).FooterText = Cuantas
                    Totales.Columns(2).FooterText = FormatNumber(MontoTotalPC, 2)
                    Totales.Columns(4).FooterText = FormatNumber(VolDocum, 2)
                    Totales.Columns(5).FooterText = FormatNumber(Dif, 2)

                Case "9"
                    ' Both the count and Monto columns are hidden because Monto is the constant 1
                    ' and NumRecepciones counts readings. Their sums are still computed.
                    Totales.Columns(3).Visible = False
                    Totales.Columns(1).Visible = False

                    For Reg = 0 To Totales.Items.Count - 1
                        Cuantas = Cuantas + CDbl(Totales.Items(Reg).Cells(1).Text)
                        MontoTotalPC = MontoTotalPC + CDbl(Totales.Items(Reg).Cells(2).Text)
                    Next
                    Totales.Dispose()

                    Totales.Columns(1).FooterText = Cuantas
                    Totales.Columns(2).FooterText = FormatNumber(MontoTotalPC, 2)

                Case "3"
                    ' Cell 3 (amount) gets a currency footer and cell 2 (volume) a numeric one.
                    ' The count column is hidden because the query fills it with a constant.
                    Totales.Columns(1).Visible = False
                    Dim VentasTotales As Double
                    For Reg = 0 To Totales.Items.Count - 1
                        VentasTotales = VentasTotales + CDbl(Totales.Items(Reg).Cells(3).Text)
                        MontoTotalPC = MontoTotalPC + CDbl(Totales.Items(Reg).Cells(2).Text)
                    Next
                    Totales.Dispose()

                    Totales.Columns(3).FooterText = FormatCurrency(VentasTotales, 2)
                    Totales.Columns(2).FooterText = FormatNumber(MontoTotalPC, 2)

                Case "4"
                    Totales.Columns(1).Visible = False
                    Dim VentasTotales As Double
                    For Reg = 0 To Totales.Items.Count - 1
                        VentasTotales = VentasTotales + CDbl(Totales.Items(Reg).Cells(3).Text)
                        MontoTotalPC = MontoTotalPC + CDbl(Totales.Items(Reg).Cells(2).Text)
                    Next
                    Totales.Dispose()

                    Totales.Columns(3).FooterText = FormatCurrency(VentasTotales, 2)
                    Totales.Columns(2).FooterText = FormatNumber(MontoTotalPC, 2)

                Case "5"
                    ' Reporte de Totalizadores

                Case "6"
                    ' Bitacora General
            End Select

            ' Runs the totals query again and rebinds after the footer texts are set. This is the
            ' same bind, sum, rebind sequence the file reports use.
            Try
                Dt.SelectCommand.CommandText = StrSQL2
                Ds = New DataSet
                Dt.Fill(Ds, "TABLA2")
                Totales.DataSource = Ds.Tables("TABLA2").DefaultView
                Totales.DataBind()
            Catch
                Response.Redirect(CStr(Application("PaginaError") + "?back=-2&err=-1&error=" + QuitarCambioDeLinea(Err.Description, StrSQL)))
            End Try
        End If


        ' Final per-report fix-ups. An empty detail or totals grid is hidden and replaced by a
        ' message label, and specific cells are reformatted by fixed index. Reports 4, 5, 6, 10
        ' and 11 get no fix-up.
        Select Case Request("TipoReporte")
            Case "0"
                If Datos.Items.Count = 0 Then
                    Datos.Visible = False
                    Titulo1.Visible = False
                    LArriba.Visible = True
                    LArriba.Text = "NO SE ENCONTRO NINGUNA VENTA EN ESE PERIODO"
                Else
                    For Reg = 0 To Datos.Items.Count - 1
                        ' Cell 2 is Monto in the report 0 query (Producto, Volumen, Monto,
                        ' NoVentas), and it is formatted as currency with two decimals.
                        Datos.Items(Reg).Cells(2).Text = FormatCurrency(Datos.Items(Reg).Cells(2).Text, 2)
                    Next
                End If

                If Totales.Items.Count = 0 Then
                    Totales.Visible = False
                    Titulo2.Visible = False
                    LAbajo.Visible = True
                    LAbajo.Text = "NO SE ENCONTRO NINGUNA RECEPCION EN ESE PERIODO"
                End If

            Case "1"
                If Datos.Items.Count = 0 Then
                    Datos.Visible = False
                    Titulo1.Visible = False
                    LArriba.Visible = True
                    LArriba.Text = "NO SE ENCONTRO NINGUNA EXISTENCIA EN ESE PERIODO"
                Else
                    For Reg = 0 To Datos.Items.Count - 1
                        ' Cells 0 and 1 are the procedure's start and end dates. The period label
                        ' is then replaced with those from the first row, overriding the dates
                        ' echoed from the request.
                        Datos.Items(Reg).Cells(0).Text = FechaHora(Datos.Items(Reg).Cells(0).Text)
                        Datos.Items(Reg).Cells(1).Text = FechaHora(Datos.Items(Reg).Cells(1).Text)
                    Next
                    LPeriodo.Text = Datos.Items(0).Cells(0).Text & " a " & Datos.Items(0).Cells(1).Text
                End If

            Case "2"
                If Datos.Items.Count = 0 Then
                    Datos.Visible = False
                    Titulo1.Visible = False
                    LArriba.Visible = True
                    LArriba.Text = "NO SE ENCONTRO NINGUNA RECEPCION EN ESE PERIODO"
                Else
                    For Reg = 0 To Datos.Items.Count - 1
                        ' Cells 7 and 8 are Fecha Recepcion and Fecha Documento in the report 2
                        ' query. Each is wrapped on its own, so a value that fails to reformat
                        ' keeps its original text and the loop continues.
                        Try : Datos.Items(Reg).Cells(7).Text = FechaHora(Datos.Items(Reg).Cells(7).Text) : Catch : End Try
                        Try : Datos.Items(Reg).Cells(8).Text = FechaHora(Datos.Items(Reg).Cells(8).Text) : Catch : End Try
                    Next
                End If

                If Totales.Items.Count = 0 Then
                    Totales.Visible = False
                    Titulo2.Visible = False
                    LAbajo.Visible = True
                    LAbajo.Text = "NO SE ENCONTRO NINGUNA RECEPCION EN ESE PERIODO"
                End If

            Case "9"
                If Datos.Items.Count = 0 Then
                    Datos.Visible = False
                    Titulo1.Visible = False
                    LArriba.Visible = True
                    LArriba.Text = "NO SE ENCONTRO NINGUNA EXISTENCIA EN ESE PERIODO"
                Else
                    For Reg = 0 To Datos.Items.Count - 1
                        ' Cell 7 is Fecha in the report 9 query, after NoExis, NoEs, NoTanque,
                        ' Descripcion, Producto, Volumen Total and Temperatura.
                        Datos.Items(Reg).Cells(7).Text = FechaHora(Datos.Items(Reg).Cells(7).Text)
                    Next
                End If

                If Totales.Items.Count = 0 Then
                    Totales.Visible = False
                    Titulo2.Visible = False
                    LAbajo.Visible = True
                    LAbajo.Text = "NO SE ENCONTRO NINGUNA EXISTENCIA EN ESE PERIODO"
                End If

            Case "3"
                If Datos.Items.Count = 0 Then
                    Datos.Visible = False
                    Titulo1.Visible = False
                    LArriba.Visible = True
                    LArriba.Text = "NO SE ENCONTRO NINGUNA VENTA EN ESE PERIODO"
                Else
                    For Reg = 0 To Datos.Items.Count - 1
                        ' In the report 3 query, cell 1 is Fecha and cell 7 is Monto.
                        Datos.Items(Reg).Cells(1).Text = FechaHora(Datos.Items(Reg).Cells(1).Text)
                        Datos.Items(Reg).Cells(7).Text = FormatCurrency(Datos.Items(Reg).Cells(7).Text, 2)
                    Next
                End If

                If Totales.Items.Count = 0 Then
                    Totales.Visible = False
                    Titulo2.Visible = False
                    LAbajo.Visible = True
                    LAbajo.Text = "NO SE ENCONTRO NINGUNA VENTA EN ESE PERIODO"
                End If

            Case "4"
            Case "5"
                ' Reporte de Totalizadores
            Case "6"
                ' Bitacora General
            Case "7"
                If Datos.Items.Count = 0 Then
                    Datos.Visible = False
                    Titulo1.Visible = False
                    LArriba.Visible = True
                    LArriba.Text = "NO SE ENCONTRO NINGUNA VENTA EN ESE PERIODO"
                End If
                If Totales.Items.Count = 0 Then
                    Totales.Visible = False
                    Titulo2.Visible = False
                    LAbajo.Visible = True
                    LAbajo.Text = "NO SE ENCONTRO NINGUNA VENTA EN ESE PERIODO"
                End If
            Case "8"
                If Datos.Items.Count = 0 Then
                    Datos.Visible = False
                    Titulo1.Visible = False
                    LArriba.Visible = True
                    LArriba.Text = "NO SE ENCONTRO NINGUNA RECEPCION EN ESE PERIODO"
                End If
                If Totales.Items.Count = 0 Then
                    Totales.Visible = False
                    Titulo2.Visible = False
                    LAbajo.Visible = True
                    LAbajo.Text = "NO SE ENCONTRO NINGUNA RECEPCION EN ESE PERIODO"
                End If
        End Select

        ' The report page is rendered after this handler, so setting the content type here still
        ' applies to the HTML sent. That makes the browser hand the table to a spreadsheet
        ' program.
        Cnn.Close()

        Response.ContentType = "application/vnd.ms-excel"

    End Sub

    Private Sub AgregarParametros(ByVal Cmd As SqlCommand, ByVal FechaInicial As String, ByVal FechaFinal As String)
        Cmd.Parameters.AddWithValue("@FechaInicial", If(FechaInicial, ""))
        Cmd.Parameters.AddWithValue("@FechaFinal", If(FechaFinal, ""))
        Cmd.Parameters.AddWithValue("@NumEs", If(Session("NumEs"), "").ToString)
        Cmd.Parameters.AddWithValue("@NumEsEstacion", If(Request("NumEs"), ""))
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if the page markup wires it to a control.
    ''' </summary>
    Private Sub LinkButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Response.ContentType = "application/vnd.ms-excel"
    End Sub

    ''' <summary>
    ''' Walks Directorio recursively and returns full file paths matching Busqueda whose
    ''' name-derived date lies in the widened range. Each directory's own files come before the
    ''' contents of its subdirectories, depth first. An empty tree returns an empty list. Exceptions
    ''' from Directory calls are not caught here.
    ''' </summary>
    Protected Function ProcesarDirectorio(ByVal Directorio As String, ByVal Busqueda As String, ByVal FechaInicial As String, ByVal FechaFinal As String) As ICollection
        Dim subdirectorios() As String = System.IO.Directory.GetDirectories(Directorio)
        Dim archivos As New ArrayList
        Dim subdir As String
        Dim archivo As String
        Dim actual As ICollection
        For Each archivo In System.IO.Directory.GetFiles(Directorio, Busqueda)
            If EntreFechasArchivos(FechaInicial, FechaFinal, archivo) Then
                archivos.Insert(archivos.Count, archivo)
            End If
        Next
        For Each subdir In subdirectorios
            actual = ProcesarDirectorio(subdir, Busqueda, FechaInicial, FechaFinal)
            If (actual.Count > 0) Then
                archivos.InsertRange(archivos.Count, actual)
            End If
        Next
        Return archivos
    End Function

    ''' <summary>
    ''' Reads every file listed in DatosArchivos and splits each non-blank line on "|". Only lines
    ''' whose first field is "D" are used. Field 10 is the timestamp, and its first 16 characters
    ''' are compared by EntreFechasRegistros. Fields 3 to 9 are movement number, dispenser, hose,
    ''' product code, volume, price and amount. Any exception closes the file and redirects to the
    ''' error page.
    ''' </summary>
    Protected Function ProcesarArchivosVentas(ByVal FechaInicial As String, ByVal FechaFinal As String) As ICollection
        Dim arrayvista As New ArrayList
        Dim arr As Array
        Dim Linea As String
        Dim dr As DataRow
        Dim dv As DataView
        Dim dt As DataTable
        Dim Reg As Integer
        dt = New DataTable

        dt.Columns.Add(New DataColumn("No. Mov", GetType(Integer)))
        dt.Columns.Add(New DataColumn("Dispensario", GetType(String)))
        dt.Columns.Add(New DataColumn("Manguera", GetType(String)))
        dt.Columns.Add(New DataColumn("Producto", GetType(String)))
        dt.Columns.Add(New DataColumn("Volumen", GetType(String)))
        dt.Columns.Add(New DataColumn("Precio", GetType(String)))
        dt.Columns.Add(New DataColumn("Monto", GetType(String)))
        dt.Columns.Add(New DataColumn("Fecha", GetType(String)))

        For Reg = 0 To DatosArchivos.Items.Count - 1
            Dim r As StreamReader = File.OpenText(DatosArchivos.Items(Reg).Cells(0).Text)
            r.BaseStream.Seek(0, SeekOrigin.Begin)
            While r.Peek() > -1
                Try
                    Linea = Trim(r.ReadLine())
                    If Linea <> "" Then
                        arr = Split(Linea, "|")
                        If arr(0) = "D" Then
                            If EntreFechasRegistros(FechaInicial, FechaFinal, Left(arr(10), 16)) Then
                                dr = dt.NewRow()
                                dr(0) = CInt(arr(3))
                                dr(1) = arr(4)
                                dr(2) = arr(5)

                                ' Only codes 32011, 32012 and 34006 get a product name and count
                                ' toward the class totals. Any other code leaves Producto empty
                                ' while the row is still added. A Magna line with volume 20.5 and
                                ' amount 430.50 raises VolumenMagna by 20.5, CuantasMagna by 1 and
                                ' MontoMagna by 430.5.
                                Select Case arr(6).ToString
                                    Case "32011"
                                        dr(3) = "Magna"
                                        ' arr holds strings, so the late-bound addition converts
                                        ' the volume text to Double before adding it.
                                        VolumenMagna = VolumenMagna + arr(7)
                                        CuantasMagna = CuantasMagna + 1
                                        MontoMagna = MontoMagna + arr(9)

                                    Case "32012"
                                        dr(3) = "Premium"
                                        VolumenPremium = VolumenPremium + arr(7)
                                        CuantasPremium = CuantasPremium + 1
                                        MontoPremium = MontoPremium + arr(9)

                                    Case "34006"
                                        dr(3) = "Diesel"
                                        VolumenDiesel = VolumenDiesel + arr(7)
                                        CuantasDiesel = CuantasDiesel + 1
                                        MontoDiesel = MontoDiesel + arr(9)

                                End Select

                                dr(4) = FormatNumber(arr(7), 2)
                                dr(5) = FormatCurrency(arr(8), 2)
                                dr(6) = FormatCurrency(arr(9), 2)
                                dr(7) = FechaHora(arr(10))
                                dt.Rows.Add(dr)
                            End If
                        End If
                    End If
                Catch
                    r.Close()
                    Response.Redirect(CStr(Application("PaginaError") + "?back=-1&err=1106&error=" + QuitarCambioDeLinea(Err.Description, "")))
                End Try
            End While
            r.Close()
        Next
        dv = New DataView(dt)
        Return dv
    End Function

    ''' <summary>
    ''' Unlike the sales parser, this one does not check a record-type field, so every non-blank
    ''' line must have at least 14 fields. Field 2 is the tank, 3 the product code, 6 the volume and
    ''' 13 the timestamp. Volume and count accumulate per product, while Monto is only set to 1.
    ''' </summary>
    Protected Function ProcesarArchivosRecepciones(ByVal FechaInicial As String, ByVal FechaFinal As String) As ICollection
        Dim arrayvista As New ArrayList
        Dim arr As Array
        Dim Linea As String
        Dim dr As DataRow
        Dim dv As DataView
        Dim dt As DataTable
        Dim Reg As Integer

        dt = New DataTable

        dt.Columns.Add(New DataColumn("Tanque", GetType(String)))
        dt.Columns.Add(New DataColumn("Producto", GetType(String)))
        dt.Columns.Add(New DataColumn("Volumen Recepcion", GetType(String)))
        dt.Columns.Add(New DataColumn("Fecha Recepcion", GetType(String)))

        For Reg = 0 To DatosArchivos.Items.Count - 1
            Dim r As StreamReader = File.OpenText(DatosArchivos.Items(Reg).Cells(0).Text)
            r.BaseStream.Seek(0, SeekOrigin.Begin)
            While r.Peek() > -1
                Try
                    Linea = Trim(r.ReadLine())
                    If Linea <> "" Then
                        arr = Split(Linea, "|")
                        If EntreFechasRegistros(FechaInicial, FechaFinal, Left(arr(13), 16)) Then
                            dr = dt.NewRow()
                            dr(0) = arr(2)
                            Select Case arr(3).ToString
                                Case "32011"
                                    dr(1) = "Magna"
                                    VolumenMagna = VolumenMagna + arr(6)
                                    CuantasMagna = CuantasMagna + 1
                                    MontoMagna = 1

                                Case "32012"
                                    dr(1) = "Premium"
                                    VolumenPremium = VolumenPremium + arr(6)
                                    CuantasPremium = CuantasPremium + 1
                                    MontoPremium = 1

                                Case "34006"
                                    dr(1) = "Diesel"
                                    VolumenDiesel = VolumenDiesel + arr(6)
                                    CuantasDiesel = CuantasDiesel + 1
                                    MontoDiesel = 1
                            End Select
                            dr(2) = FormatNumber(arr(6), 2)
                            dr(3) = FechaHora(arr(13))
                            dt.Rows.Add(dr)
                        End If
                    End If
                Catch
                    r.Close()
                    Response.Redirect(CStr(Application("PaginaError") + "?back=-1&err=1106&error=" + QuitarCambioDeLinea(Err.Description, "")))
                End Try
            End While
            r.Close()
        Next

        dv = New DataView(dt)
        Return dv
    End Function

    ''' <summary>
    ''' Widens the range by one day on each side and builds two strings from Ano, Mes and Dia. It
    ''' returns the longest prefix of the first that occurs in the second, used as a filename
    ''' pattern. With "12345" and "12399", the loop accepts "1", "12" and "123", stops at "1234",
    ''' and returns "123". Equal strings are returned whole.
    ''' </summary>
    Protected Function GeneraBusqueda(ByVal FechaInicial As String, ByVal FechaFinal As String) As String
        FechaInicial = DateAdd(DateInterval.Day, -1, CDate(FechaInicial)).ToString
        FechaFinal = DateAdd(DateInterval.Day, 1, CDate(FechaFinal)).ToString

        Dim Fecha1, Fecha2, Fecha3 As String
        Dim Reg As Integer

        Fecha1 = "" : Fecha2 = "" : Fecha3 = ""

        Reg = 1
        Fecha1 = Ano(CDate(FechaInicial)).ToString & Mes(CDate(FechaInicial)).ToString & Dia(CDate(FechaInicial)).ToString
        Fecha2 = Ano(CDate(FechaFinal)).ToString & Mes(CDate(FechaFinal)).ToString & Dia(CDate(FechaFinal)).ToString

        If Fecha1 = Fecha2 Then
            Fecha3 = Fecha1
        Else
            While InStr(Fecha2, Left(Fecha1, Reg)) > 0
                Fecha3 = Left(Fecha1, Reg)
                Reg = Reg + 1
            End While
        End If
        GeneraBusqueda = Fecha3
    End Function

    ''' <summary>
    ''' Applies the same one-day widening as GeneraBusqueda, so files dated just outside the
    ''' requested period are still opened. Records inside them are filtered exactly later by
    ''' EntreFechasRegistros. The comparison is on strings, so it relies on both sides having the
    ''' same fixed-width layout.
    ''' </summary>
    Protected Function EntreFechasArchivos(ByVal FechaInicial As String, ByVal FechaFinal As String, ByVal FileName As String) As Boolean
        Dim Fecha3, Fecha1, Fecha2 As String

        FechaInicial = DateAdd(DateInterval.Day, -1, CDate(FechaInicial)).ToString
        FechaFinal = DateAdd(DateInterval.Day, 1, CDate(FechaFinal)).ToString

        Fecha1 = Ano(CDate(FechaInicial)).ToString & Mes(CDate(FechaInicial)).ToString & Dia(CDate(FechaInicial)).ToString
        Fecha2 = Ano(CDate(FechaFinal)).ToString & Mes(CDate(FechaFinal)).ToString & Dia(CDate(FechaFinal)).ToString

        Fecha3 = ObtenerFecha(FileName)

        If (Fecha3 >= Fecha1) And (Fecha3 <= Fecha2) Then
            EntreFechasArchivos = True
        Else
            EntreFechasArchivos = False
        End If
    End Function

    ''' <summary>
    ''' Reorders a dd/mm/yyyy hh:mm string into yyyy-mm-dd hh:mm, using characters 1-2 for the day,
    ''' 4-5 for the month, 7-10 for the year and the last five for the time. Ordinary string
    ''' comparison then matches chronological order. Both bounds are inclusive.
    ''' </summary>
    Protected Function EntreFechasRegistros(ByVal FechaInicial As String, ByVal FechaFinal As String, ByVal Fecha As String) As Boolean
        Dim Fecha1, Fecha2 As String
        Dim Dia1, Mes1, Ano1 As String

        Dia1 = Left(FechaInicial, 2)
        Mes1 = Mid(FechaInicial, 4, 2)
        Ano1 = Mid(FechaInicial, 7, 4)
        Fecha1 = Ano1 & "-" & Mes1 & "-" & Dia1 & " " & Right(FechaInicial, 5)

        Dia1 = Left(FechaFinal, 2)
        Mes1 = Mid(FechaFinal, 4, 2)
        Ano1 = Mid(FechaFinal, 7, 4)
        Fecha2 = Ano1 & "-" & Mes1 & "-" & Dia1 & " " & Right(FechaFinal, 5)

        If Fecha >= Fecha1 And Fecha <= Fecha2 Then
            EntreFechasRegistros = True
        Else
            EntreFechasRegistros = False
        End If
    End Function

    ''' <summary>
    ''' Returns the eight characters right before the first "." in the string. Given a full path
    ''' from ProcesarDirectorio, that is the first dot anywhere in the path. A name like
    ''' "...12345678.txt" yields "12345678".
    ''' </summary>
    Protected Function ObtenerFecha(ByVal FileName As String) As String
        Dim pos As Integer
        Dim fech As String
        pos = InStr(FileName, ".")
        fech = Mid(FileName, pos - 8, 8)
        ObtenerFecha = fech
    End Function

    ''' <summary>
    ''' Always returns three rows in the fixed order DIESEL, MAGNA, PREMIUM, even when a product had
    ''' no records. Its values come from the class fields, so it must run after a file parser. The
    ''' two calls in reports 7 and 8 give identical tables because nothing changes those fields in
    ''' between. VolDocumentado and Dif are fixed at "0".
    ''' </summary>
    Protected Function TotalesArchivos() As ICollection
        Dim dr As DataRow
        Dim Totales As New DataTable
        Totales.Columns.Add(New DataColumn("Producto", GetType(String)))
        Totales.Columns.Add(New DataColumn("NumRecepciones", GetType(String)))
        Totales.Columns.Add(New DataColumn("Volumen", GetType(String)))
        Totales.Columns.Add(New DataColumn("Monto", GetType(String)))
        Totales.Columns.Add(New DataColumn("VolDocumentado", GetType(String)))
        Totales.Columns.Add(New DataColumn("Dif", GetType(String)))

        dr = Totales.NewRow
        dr(0) = "DIESEL"
        dr(1) = FormatNumber(CuantasDiesel.ToString, 2)
        dr(2) = FormatNumber(VolumenDiesel.ToString, 2)
        dr(3) = FormatCurrency(MontoDiesel.ToString, 2)
        dr(4) = "0"
        dr(5) = "0"
        Totales.Rows.Add(dr)

        dr = Totales.NewRow
        dr(0) = "MAGNA"
        dr(1) = FormatNumber(CuantasMagna.ToString, 2)
        dr(2) = FormatNumber(VolumenMagna.ToString, 2)
        dr(3) = FormatCurrency(MontoMagna.ToString, 2)
        dr(4) = "0"
        dr(5) = "0"
        Totales.Rows.Add(dr)

        dr = Totales.NewRow
        dr(0) = "PREMIUM"
        dr(1) = FormatNumber(CuantasPremium.ToString, 2)
        dr(2) = FormatNumber(VolumenPremium.ToString, 2)
        dr(3) = FormatCurrency(MontoPremium.ToString, 2)
        dr(4) = "0"
        dr(5) = "0"
        Totales.Rows.Add(dr)

        Dim dv As DataView
        dv = New DataView(Totales)
        TotalesArchivos = dv
    End Function

    ''' <summary>
    ''' Opens its own connection and reads one row per product with Tipo = 1 and Producto &gt; 0.
    ''' VolumenTotal counts all movements at load positions, and VolumenSAT excludes cancelled ones.
    ''' Missing sums become 0. Diferencia is total minus SAT and Porcentaje is that share of the
    ''' total: total 1000 and SAT 950 give 50.00 and "5.00 %".
    ''' </summary>
    Protected Function ResumenVentas(ByVal FechaInicial As String, ByVal FechaFinal As String) As ICollection
        Dim Cmd2 As New SqlCommand
        Dim Cnn As SqlConnection = Nothing
        Dim StrSQL As String = ""
        Dim Drd As SqlDataReader = Nothing

        Dim Cnn2 As String = CStr(Application("Conexion"))


        Dim dr As DataRow
        Dim Datos As New DataTable
        Datos.Columns.Add(New DataColumn("Producto", GetType(String)))
        Datos.Columns.Add(New DataColumn("VolumenTotal", GetType(String)))
        Datos.Columns.Add(New DataColumn("VolumenSAT", GetType(String)))
        Datos.Columns.Add(New DataColumn("Diferencia", GetType(String)))
        Datos.Columns.Add(New DataColumn("Porcentaje", GetType(String)))


        Try
            Cnn = New SqlConnection(Cnn2)
            Cnn.Open()
            Cmd2.Connection = Cnn
            AgregarParametros(Cmd2, FechaInicial, FechaFinal)
        Catch
            Response.Redirect(CStr(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, "")))
        End Try


        Try

            StrSQL = "Set Dateformat dmy " & _
                     "Select Descripcion, " & _
                     "VolumenTotal=(Select Sum(Volumen) From TMovs Where 	Producto = TProductos.Producto and NumPosCarga > 0 and Fecha Between " & _
                     "@FechaInicial and @FechaFinal and NumEs = @NumEs), " & _
                     "VolumenSAT=(Select Sum(Volumen) From TMovs Where 	Producto = TProductos.Producto and NumPosCarga > 0 and Fecha Between " & _
                            "@FechaInicial and @FechaFinal and Cancelado = 0 and NumEs = @NumEs) From TProductos Where Tipo = 1 and Producto > 0 Order by Producto"
            Cmd2.CommandText = StrSQL
            Drd = Cmd2.ExecuteReader
        Catch
            Response.Redirect(CStr(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + QuitarCambioDeLinea(Err.Description, StrSQL)))
        End Try

        Try
            While Drd.Read
                dr = Datos.NewRow
                dr(0) = Drd("Descripcion")
                dr(1) = FormatNumber(If(IsDBNull(Drd("VolumenTotal")), 0, Drd("VolumenTotal")), 2)
                dr(2) = FormatNumber(If(IsDBNull(Drd("VolumenSAT")), 0, Drd("VolumenSAT")), 2)
                ' dr(1) and dr(2) already hold formatted text, so this late-bound arithmetic
                ' converts them back to numbers before subtracting.
                dr(3) = FormatNumber((dr(1) - dr(2)), 2)
                dr(4) = FormatNumber(((dr(3) / dr(1)) * 100), 2) & " %"
                Datos.Rows.Add(dr)
            End While
        Catch
            Response.Redirect(CStr(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + QuitarCambioDeLinea(Err.Description, StrSQL)))
        End Try
        Drd.Close()
        Cnn.Close()
        Dim dv As New DataView(Datos)
        Return dv
    End Function
End Class
