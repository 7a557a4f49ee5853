' Builds one report page for the station number held in the session. The TipoReporte request value
' chooses the report, and the page fills the Datos grid with detail rows and the Totales grid with
' per-product totals. Page_Load calls LlenarReporte, which reads the station header and then
' either composes SQL for both grids and fills them through one shared adapter, or binds in-memory
' tables built from ResumenVentas or from pipe-delimited files on disk. The file readers reopen
' the paths shown in DatosArchivos, so that grid must be bound first, and the sales reader leaves
' per-product totals in page fields for TotalesArchivos.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Web

Partial Class reporte_dispensarios
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Running per-product totals taken from SAT sales files. ProcesarArchivosVentas adds to them
    ''' for every D or N record whose product code is 32011, 32012 or 34006, and TotalesArchivos
    ''' turns them into Totales rows. ASP.NET creates a new page object per request, so they start
    ''' at zero each time. CreateDataSourceRecepciones declares locals with the same names, which
    ''' hide these.
    ''' </summary>
    Dim VolumenMagna, VolumenPremium, VolumenDiesel, MontoMagna, MontoPremium, MontoDiesel As Double
    ''' <summary>
    ''' Record counts for the same three products, each incremented once per matching file line;
    ''' TotalesArchivos shows them with two decimals through FormatNumber.
    ''' </summary>
    Dim CuantasMagna, CuantasPremium, CuantasDiesel As Double

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The report is rebuilt on every request, postbacks included, because there is no IsPostBack
    ''' check. The Excel export in LinkButton1_Click therefore finds the grids already filled when
    ''' its handler runs.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Marks the response as not cacheable, so each visit runs the queries again for the
        ' requested period.
        Response.Cache.SetCacheability(HttpCacheability.NoCache)
        Call LlenarReporte()
        ' sinT=1 hides the heading panel. When the parameter is absent, Request returns Nothing,
        ' the comparison with 1 is False, and the panel keeps the visibility set in the markup.
        If Request("sinT") = 1 Then
            PanelTitulo.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Runs in three stages that share CMD, DA and the two grids. First it chooses SQL and SQL2 per
    ''' TipoReporte, or binds in-memory sources directly. Then it fills Datos from SQL and Totales
    ''' from SQL2 through the same adapter. Last it applies per-report cell formatting, footers and
    ''' empty-result labels. A TipoReporte value outside the listed cases leaves SQL empty, so
    ''' nothing is bound and only the station header and period show.
    ''' </summary>
    Protected Sub LlenarReporte()
        Dim CONN As SqlConnection = Nothing
        Dim DA As SqlDataAdapter = Nothing
        Dim CMD As New SqlCommand
        Dim DS As DataSet
        Dim ImprimirDetallado As Boolean
        Dim SQL As String = ""
        Dim SQL2 As String = ""
        Dim FechaI As String
        Dim FechaF As String
        Dim PosCarga As String
        Dim PosCargas As String
        Dim CADENA_CONEXION As String
        Dim Cuantas As Integer
        Dim Volumen, Monto, IEPSTotal, SubTotal, IVATotal As Double
        Dim i As Integer
        ' The connection string is assembled from the server, user and password held in
        ' Application state and the catalog held in the session, so each session can point at a
        ' different database on the same server. The catalog name is echoed in LBD.
        CADENA_CONEXION = "data source=" + Application("Servidor") + ";initial catalog=" + Session("BD") + ";persist security info=True;password=" + Application("Password") + ";user id=" + Application("Usuario") + ";packet size=4096"
        LBD.Text = Session("BD")
        Dim Dis As Integer
        Dim r As SqlDataReader = Nothing
        Dim FiltroV As String

        FechaI = Request("FechaInicial")
        FechaF = Request("FechaFinal")
        PosCargas = Request("PosCargas")
        PosCarga = Request("PosCarga")
        ' Sale types 6 and 7 are excluded from every TMovs query that uses this list; the list is
        ' spliced into the SQL text, not passed as a parameter.
        Dim TipoVenta As String = "6,7"

        ' PosCargas is spliced into "NumPosCarga in (...)" for reports 4 and 5, so everything
        ' except digits and commas is stripped first; for example, "1, 2;3" becomes "1,23".
        If PosCargas IsNot Nothing Then
            PosCargas = Regex.Replace(PosCargas, "[^0-9,]", "")
        End If
        ' Dates travel as strings and SQL Server parses them after "Set DateFormat dmy", which
        ' makes day-month-year the reading order. A missing value is sent as an empty string.
        ' These parameters belong to CMD only, so the adapter gets its own copies further down.
        CMD.Parameters.AddWithValue("@FechaI", If(FechaI, ""))
        CMD.Parameters.AddWithValue("@FechaF", If(FechaF, ""))

        ' The period label is HTML-encoded because it echoes raw request text; report 1 overwrites
        ' it later with dates taken from its result.
        LPeriodo.Text = HttpUtility.HtmlEncode(FechaI & " a " & FechaF)
        LFechaEmision.Text = Fechas.FechaHora(Now)

        If Request("Detallado") = "1" Then
            ImprimirDetallado = True
        Else
            ImprimirDetallado = False
        End If

        ' Ventas=1 drops the "Cancelado <= 1" condition, so movements of every Cancelado value are
        ' included, and passes 2 to the conciliation procedure. Otherwise the condition is spliced
        ' into each sales query and 1 is passed. In reports 0, 1, 3 and 4 the filtered run gets
        ' its title wrapped in double quotes.
        If Request("Ventas") = "1" Then
            FiltroV = ""
            Dis = 2
        Else
            FiltroV = " Cancelado <= 1 and "
            Dis = 1
        End If

        ' A failed open redirects to the configured error page. Response.Redirect ends the
        ' request, so the report code below does not run without a connection.
        Try
            CONN = New SqlConnection(CADENA_CONEXION)
            CONN.Open()
            CMD.Connection = CONN
        Catch
            ' The error page receives back=-1, err=0, the server name and the error text passed
            ' through encripta.QuitarCambioDeLinea.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' Station header: one row of TEstaciones for the session's station, with address and
            ' colony joined and the state name appended to the city. Only the first row is read.
            ' If no row exists, reading a column throws and the request goes to the error page
            ' with the SQL text.
            SQL = "Select RazonSocial, IVA, Siglas, RFC, ClavePemex, Direccion=LTrim(RTrim(Direccion))+' Col. '+Colonia, Ciudad=Ciudad+(Select Descripcion From TEstados Where Estado = TEstaciones.Estado), Telefono, Fax From TEstaciones Where NumEs = " & Session("NumEs").ToString
            CMD.CommandText = SQL
            r = CMD.ExecuteReader
            r.Read()
            LRazonSocial.Text = r.Item("RazonSocial")
            LSiglas.Text = r.Item("Siglas")
            LDireccion.Text = r.Item("Direccion")
            LCiudad.Text = r.Item("Ciudad")
            LTelefono.Text = r.Item("Telefono")
            LFax.Text = r.Item("Fax")
            LRFC.Text = r.Item("RFC")
            ' LIVA keeps the station's VAT percentage as text, and report 20 reads it back with
            ' CDbl to split amounts, so it must hold a plain number such as 16.
            LIVA.Text = r.Item("IVA")
            'Tomo el IVA de TEstaciones y no de TVariables -->
            r.Close()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, SQL))
        End Try

        ' Each case either sets SQL (detail grid) and SQL2 (totals grid) for the shared fill
        ' below, or clears them and binds its own source. Cases 21, 19 and 5 also run preparatory
        ' statements on CMD at once, before the fill.
        Select Case Request("TipoReporte")
            Case "0"
                ' Report 0: per-product sales volume, amount and count from dispensing movements
                ' (NumPosCarga > 0). Str(x, 9, 3) returns right-aligned text of width 9 with 3
                ' decimals, so the grid receives text. The amount column is turned into currency
                ' after binding.
                SQL = "Set DateFormat dmy " & _
                    "Select TProductos.Descripcion as Producto, " & _
                            "Volumen=Str(Sum(Volumen), 9, 3), " & _
                            "Monto  =Str(Sum(Monto), 9, 2), " & _
                            "Count(*) as NoVentas " & _
                    "From TMovs, TProductos " & _
                    "Where 	TMovs.Producto = TProductos.Producto and " & _
                            "Fecha Between @FechaI and @FechaF and " & _
                            "NumPosCarga > 0 and " & _
                            FiltroV & _
                            "   TipoVenta not in (" & TipoVenta & ") and " & _
                            "NumEs = " & Session("NumEs").ToString & _
                    " Group By TProductos.Descripcion, TProductos.Producto " & _
                    "Order By TProductos.Producto"

                ' The totals grid here shows reception volume and count per product. Monto,
                ' VolDocumentado and Dif are constant 1 placeholders, so the query offers the same
                ' six field names as every other source bound to Totales.
                SQL2 = "Set DateFormat dmy " & _
                    "SELECT 	TProductos.Descripcion as Producto, " & _
                             "Sum(TRecepcion.VolumenRecepcion) as Volumen, " & _
                             "Count(*) as NumRecepciones, " & _
                             "Monto = 1, " & _
                             "VolDocumentado = 1, " & _
                             "Dif = 1 " & _
                    "FROM TRecepcion INNER JOIN TTanques ON TRecepcion.NumEs = TTanques.NumEs AND TRecepcion.NumTanque = TTanques.NumTanque INNER JOIN " & _
                          "TProductos ON TTanques.Producto = TProductos.Producto " & _
                    "Where TRecepcion.FechaRecepcion Between @FechaI and @FechaF and TRecepcion.NumEs = " & Session("NumEs").ToString & " and " & _
                           "TRecepcion.TipoRegistro = 'DR' Group By TProductos.Descripcion"
                Titulo1.Text = "Total de Ventas"
                Titulo2.Text = "Total de Recepciones"

                ' Quotes around the title mark the run that keeps the "Cancelado <= 1" filter.
                Select Case FiltroV
                    Case ""
                        Titulo.Text = "Resumen de Gasolinera"
                    Case Else
                        Titulo.Text = """Resumen de Gasolinera"""
                End Select
            ' Report 1 comes entirely from the ReporteConciliacionTanquesDispensarios procedure.
            ' The station number and Dis are spliced in and the dates are passed as parameters.
            ' SQL2 stays empty, so Totales gets no data.
            Case "1"
                SQL = "Set DateFormat dmy " & _
                      "Exec ReporteConciliacionTanquesDispensarios " & Session("NumEs").ToString & ", @FechaI, @FechaF, " & Dis.ToString
                Select Case FiltroV
                    Case ""
                        Titulo.Text = "Conciliacion Tanques Dispensarios"
                    Case Else
                        Titulo.Text = """Conciliacion Tanques Dispensarios"""
                End Select
                Titulo1.Text = "Entradas y Salidas"
            ' Report 16 clears both SQL strings, so the shared fill is skipped. It binds Datos
            ' directly to the per-product comparison from ResumenVentas, which opens its own
            ' connection.
            Case "16"
                SQL = ""
                SQL2 = ""
                Titulo1.Text = "Resumen Ventas"
                Datos.DataSource = ResumenVentas(FechaI, FechaF)
                Datos.DataBind()
            Case "2"
                ' Report 2: one row per reception detail (TipoRegistro "DR"). Tank description and
                ' product are found through correlated subqueries on the tank number within the
                ' same station.
                SQL = "Set DateFormat dmy " & _
                    "Select 	NoRec=NumRecepcion, " & _
                            "'No. Tanque'=NumTanque, " & _
                            "Descripcion=(Select Descripcion From TTanques Where NumTanque = TRecepcion.NumTanque and NumEs = TRecepcion.NumEs), " & _
                            "Producto=(Select Descripcion From TProductos Where Producto = (Select Producto From TTanques Where NumTanque = TRecepcion.NumTanque and NumEs = TRecepcion.NumEs)), " & _
                            "'Volumen Recepcion'=Str(VolumenRecepcion, 9, 3), " & _
                            "'Fecha Recepcion'=FechaRecepcion " & _
                    "From TRecepcion " & _
                    "Where TRecepcion.FechaRecepcion Between @FechaI and @FechaF and NumEs = " & Session("NumEs").ToString & " and TipoRegistro = 'DR' " & _
                    "Order by FechaRecepcion"

                SQL2 = "Set DateFormat dmy " & _
                       "SELECT 	TProductos.Descripcion as Producto, " & _
                            "Sum(TRecepcion.VolumenRecepcion) as Volumen, " & _
                            "VolDocumentado = 1, Dif = 1, " & _
                            "Count(*) as NumRecepciones, " & _
                            "Monto = 1 " & _
                    "FROM         " & _
                        "TRecepcion INNER JOIN TTanques ON TRecepcion.NumEs = TTanques.NumEs AND TRecepcion.NumTanque = TTanques.NumTanque INNER JOIN " & _
                        "TProductos ON TTanques.Producto = TProductos.Producto " & _
                    "Where TRecepcion.FechaRecepcion Between @FechaI and @FechaF and " & _
                            "TRecepcion.NumEs = " & Session("NumEs").ToString & " and TipoRegistro = 'DR' " & _
                    " Group By TProductos.Descripcion "
                Titulo.Text = "Recepciones en Tanques"
                Titulo1.Text = "Recepciones"
                Titulo2.Text = "Total de Recepciones"

            Case "18"
                ' Report 18 lists reception headers (TipoRegistro "0"). For each header, records
                ' whose NumRelacion equals its NumRecepcion are summed: documented volume from
                ' "DD" rows and received volume from "DR" rows, each added to the header's own
                ' value. The folio comes from the first related "DD" row when one exists. Product
                ' falls back to the header's own tank when no related row gives one. Diferencia is
                ' a placeholder that CreateDataSourceRecepciones overwrites.
                SQL = "Set DateFormat dmy " & _
                    "Select NoRec=NumRecepcion, " & _
                            "Producto=isnull((Select Descripcion From TProductos Where Producto = " & _
                                            "	(Select Producto From TTanques Where NumTanque = " & _
                                            "	(Select Top 1 NumTanque From TRecepcion as TR1 Where(TR1.NumRelacion = TRecepcion.NumRecepcion) ))), " & _
                                    "	(Select Descripcion From TProductos Where Producto = " & _
                                    "	(Select Producto From TTanques Where(NumTanque = TRecepcion.NumTanque) ))), " & _
                            "'Folio Doc.'=Str(isnull((Select Top 1 FolioDocumento From TRecepcion as TR1 Where TR1.NumRelacion = TRecepcion.NumRecepcion and TR1.TipoRegistro = 'DD'),FolioDocumento), 9, 0), " & _
                            "'Volumen Documentado'=Str(isnull((Select Sum(VolumenDocumentado) From TRecepcion as TR1 Where TR1.NumRelacion = TRecepcion.NumRecepcion and TR1.TipoRegistro = 'DD'),0)+VolumenDocumentado, 9, 2), " & _
                            "'Volumen Recepcion'=Str(isnull((Select Sum(VolumenRecepcion) From TRecepcion as TR1 Where TR1.NumRelacion = TRecepcion.NumRecepcion and TR1.TipoRegistro = 'DR'),0)+VolumenRecepcion, 9, 2), " & _
                            "Diferencia = 1, " & _
                            "'Fecha' = Convert(Char(16), FechaRecepcion, 21) " & _
                    "From TRecepcion " & _
                    "Where TRecepcion.FechaRecepcion Between @FechaI and @FechaF and NumEs = " & Session("NumEs").ToString & "and TipoRegistro = '0' " & _
                    "Order by FechaRecepcion"
                ' There is no SQL2 for report 18; its totals are computed from the bound Datos
                ' rows after the fill.
                SQL2 = ""
                Titulo.Text = "Documentos de Recepciones"
                Titulo1.Text = "Documentos de Recepciones"
                Titulo2.Text = "Total de Documentos de Recepciones"
            Case "9"
                ' Report 9: every tank stock reading in the period, ordered by tank and then time.
                ' The totals query averages VolumenTotal per product instead of summing it and
                ' puts Count(*) in the NumRecepciones field.
                SQL = "Set DateFormat dmy " & _
                "Select 	NoExis=NumMovTanque, " & _
                            "NoEs=NumEs, " & _
                            "NoTanque=NumTanque, " & _
                            "Descripcion=(Select Descripcion From TTanques Where NumTanque = TExistenciasTanques.NumTanque and NumEs = TExistenciasTanques.NumEs), " & _
                            "Producto=(Select Descripcion From TProductos Where Producto = " & _
                                "(Select Producto From TTanques Where NumTanque = TExistenciasTanques.NumTanque and NumEs = TExistenciasTanques.NumEs)), " & _
                            "'Volumen Total'=Str(VolumenTotal, 9, 3), " & _
                            "'Temperatura'=Str(Temperatura, 5, 2), " & _
                            "'Fecha'=Fecha " & _
                "From TExistenciasTanques " & _
                "Where 	Fecha Between @FechaI and @FechaF and " & _
                        "NumEs = " & Session("NumEs").ToString & " Order by NumTanque, Fecha"

                SQL2 = "Set DateFormat dmy " & _
                       "SELECT 	TProductos.Descripcion as Producto, " & _
                            "AVG(TExistenciasTanques.VolumenTotal) as Volumen, " & _
                            "Count(*) as NumRecepciones, " & _
                            "Monto = 1, " & _
                            "VolDocumentado = 1, " & _
                            "Dif = 1 " & _
                        "FROM TExistenciasTanques INNER JOIN TTanques ON TExistenciasTanques.NumEs = TTanques.NumEs AND " & _
                                    "TExistenciasTanques.NumTanque = TTanques.NumTanque INNER JOIN " & _
                             "TProductos ON TTanques.Producto = TProductos.Producto " & _
                "Where 	TExistenciasTanques.Fecha Between @FechaI and @FechaF and TExistenciasTanques.NumEs = " & Session("NumEs").ToString & _
                " Group By TProductos.Descripcion "
                Titulo.Text = "Existencia en Tanques"
                Titulo1.Text = "Existencias"
                Titulo2.Text = "Promedio de Existencias"
            Case "21"
                ' Report 21 drops TMovsReportes and TMovsReportesSuma if they exist. It then runs
                ' RPExistenciasDiarias and reads TMovsReportes in one batch. These are permanent
                ' dbo tables, not temporary ones scoped to this connection.
                SQL = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[TMovsReportes]') " & _
                        "and OBJECTPROPERTY(id, N'IsUserTable') = 1)  " & _
                        "Drop Table [dbo].[TMovsReportes] if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[TMovsReportesSuma]') " & _
                        "and OBJECTPROPERTY(id, N'IsUserTable') = 1)  " & _
                        "Drop Table [dbo].[TMovsReportesSuma]"
                CMD.CommandText = SQL
                CMD.ExecuteNonQuery()

                SQL = "Set DateFormat dmy Exec RPExistenciasDiarias @FechaI, @FechaF " & _
                      "Select * From TMovsReportes Order by Fecha"
                Titulo.Text = "Existencias Diarias"
            Case "3"
                ' Report 3 lists each sale with product and sale-type descriptions. SQL2 totals
                ' volume and amount per product under the same filters, with constant 1 in the
                ' fields that carry no value for sales.
                SQL = "Set DateFormat dmy " & _
                      "Select	NoMov=NumMov, " & _
                                "Fecha, " & _
                                "NoEs=NumEs, " & _
                                "PC=NumPosCarga, " & _
                                "Producto=(Select Descripcion From TProductos Where Producto = TMovs.Producto), " & _
                                "TipoVenta=(Select Descripcion From TTipoVenta Where TipoVenta = TMovs.TipoVenta), " & _
                                "Descripcion, " & _
                                "Volumen=Str(Volumen, 9, 2), " & _
                                "Monto=Str(Monto, 9, 2) " & _
                        "From TMovs " & _
                      "Where Fecha Between @FechaI and @FechaF and " & _
                      "NumPosCarga > 0 and " & FiltroV & _
                      " TipoVenta not in (" & TipoVenta & ") and " & _
                      " NumEs = " + Session("NumEs") & " Order By Fecha"
                SQL2 = "Set DateFormat dmy Select Producto=(Select Descripcion From TProductos Where Producto = TMovs.Producto), Sum(Volumen) as Volumen, Sum(Monto) as Monto, " & "NumRecepciones = 1, VolDocumentado = 1, Dif = 1 " & "From TMovs " & _
                       "Where Fecha Between @FechaI and @FechaF and " & _
                       "NumPosCarga > 0 and " & FiltroV & _
                       " TipoVenta not in (" & TipoVenta & ") and " & _
                       " NumEs = " + Session("NumEs") & " Group By Producto Order By Producto"
                Select Case FiltroV
                    Case ""
                        Titulo.Text = "Reporte de Ventas en General"
                    Case Else
                        Titulo.Text = """Reporte de Ventas en General"""
                End Select
                Titulo1.Text = "Ventas"
                Titulo2.Text = "Total de Ventas por Producto"
            Case "20"
                ' Report 20 groups sales by product description and IEPS value, which is later
                ' multiplied by volume. It keeps only product Tipo 1, movement types 2 and 3, and
                ' Cancelado <= 1, whatever the Ventas flag says. TotalIEPS, SubTotal and IVA come
                ' back as 1 and are computed per row after binding.
                SQL = "Set DateFormat dmy SELECT TProductos.Descripcion, TMovs.IEPS, Volumen = Sum(TMovs.Volumen), TotalIEPS = 1, SubTotal = 1, IVA = 1, Monto = Sum(TMovs.Monto) " & _
                    "FROM 	TMovs INNER JOIN TProductos ON TMovs.Producto = TProductos.Producto  " & _
                    "WHERE	TProductos.Producto > 0 AND TProductos.Tipo = 1 AND TMovs.NumPosCarga > 0 AND TMovs.Cancelado <= 1 AND TMovs.TipoMov in (2, 3) AND " & _
                    " TipoVenta not in (" & TipoVenta & ") and " & _
                    "TMovs.NumES = " + Session("NumEs") + " AND " & _
                    "TMovs.Fecha Between @FechaI and @FechaF " & _
                    "GROUP BY TMovs.IEPS, TProductos.Descripcion " & _
                    "ORDER BY TMovs.IEPS"
                SQL2 = ""
                Titulo1.Text = "Resumen de Ventas con IEPS"
                Titulo2.Text = ""
            Case "19"
                ' Report 19 runs VentasDiarias first and then reads its output from tventasdiarias
                ' with the shared fill.
                SQL = "Set DateFormat dmy Exec VentasDiarias @FechaI, @FechaF"
                CMD.CommandText = SQL
                CMD.ExecuteNonQuery()
                SQL = "Select 	* From tventasdiarias"
                Titulo1.Text = "Reporte de Ventas Diarias"
            Case "4"
                ' Report 4 repeats report 3's filters, limited to the requested positions and
                ' grouped per position and product.
                SQL = "Set DateFormat dmy Select NoEs=NumEs, " & _
                                                "PC=NumPosCarga, " & _
                                                "Producto=(Select Descripcion From TProductos Where Producto = TMovs.Producto), " & _
                                                "Volumen=Str(Sum(Volumen), 9, 3), " & _
                                                "Sum(Monto) as Monto, " & _
                                                "Count(*) as NoVentas " & _
                                    "From TMovs " & _
                                    "Where Fecha Between @FechaI and @FechaF and " & _
                                    "NumPosCarga in (" & PosCargas & ") and " & FiltroV & _
                                    " TipoVenta not in (" & TipoVenta & ") and " & _
                                    " NumEs = " + Session("NumEs") & " Group By NumPosCarga, Producto, NumEs " & " Order By NumPosCarga"
                SQL2 = "Set DateFormat dmy Select Producto=(Select Descripcion From TProductos Where Producto = TMovs.Producto), Sum(Volumen) as Volumen, Sum(Monto) as Monto, " & "NumRecepciones = 1, VolDocumentado = 1, Dif = 1 " & "From TMovs " & _
                       "Where Fecha Between @FechaI and @FechaF and " & _
                       "NumPosCarga in (" & PosCargas & ") and " & FiltroV & _
                       " TipoVenta not in (" & TipoVenta & ") and " & _
                       " NumEs = " + Session("NumEs") & " Group By Producto Order By Producto"
                Select Case FiltroV
                    Case ""
                        Titulo.Text = "Reporte de Ventas Por Posicion de Carga"
                    Case Else
                        Titulo.Text = """Reporte de Ventas Por Posicion de Carga"""
                End Select
                Titulo1.Text = "Posiciones de Carga"
                Titulo2.Text = "Total de Ventas por Producto"
            Case "5"
                ' Report 5 rebuilds TPosCargaASP from scratch. It drops the table if present, then
                ' uses SELECT INTO to write one row per requested position and each product
                ' configured in its Producto1, Producto2 or Producto3 slot.
                ' ReporteTotalizadoresCoves then runs for the period, and the grid reads
                ' TPosCargaAux, skipping rows with product 0.
                SQL = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[TPosCargaASP]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) " & _
                    "drop table [dbo].[TPosCargaASP]"
                CMD.CommandText = SQL
                CMD.ExecuteNonQuery()
                SQL = "Select NumEs, NumPosCarga, TProductos.Producto as Producto, TProductos.Descripcion as DescProd into dbo.TPosCargaASP From TPosCarga, TProductos Where NumPosCarga in (" & PosCargas & ") and (Producto1 = TProductos.Producto or " & _
                        "Producto2 = TProductos.Producto or Producto3 = TProductos.Producto) and NumEs = " & Session("NumEs").ToString
                CMD.CommandText = SQL
                CMD.ExecuteNonQuery()

                SQL = "Set DateFormat dmy Exec ReporteTotalizadoresCoves @FechaI, @FechaF"
                CMD.CommandText = SQL
                CMD.ExecuteNonQuery()

                SQL = "SELECT PC=NumPosCarga, Descripcion = DescProd, " & _
                    "'Totalizador Inicial'=Str(TotalizadorInicial, 12, 2), " & _
                    "'Totalizador Final'=Str(TotalizadorFinal, 12 , 2), " & _
                    "'Ventas Totalizadores'=Str(DiferenciaTot, 10, 2), " & _
                    "'Ventas Registradas'=Str(Ventas, 12, 2), " & _
                    "'Diferencias'=Str(Diferencia, 10, 2) " & _
                    "FROM   TPosCargaAux " & _
                    "WHERE Producto > 0 " & _
                    "Order By NumPosCarga, Producto "
                Titulo.Text = "Reporte de Totalizadores"
                Titulo1.Text = "Totalizadores de Posiciones de Carga"
            Case "6"
                ' Report 6: audit log entries with the user's nickname. Afectado is the first
                ' non-null description among tank, position, dispenser, printer, reception, tank
                ' controller, user and finally the station's Siglas, tried in that order. It is 0
                ' when even Siglas is missing.
                SQL = "Set DateFormat dmy Select Folio, " & _
                        "Descripcion, " & _
                        "Fecha=convert(char(16),Fecha,20), " & _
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
                    "Where Fecha Between @FechaI and @FechaF and NumEs = " & Session("NumEs").ToString & " " & _
                    "Order by Fecha"
                SQL2 = ""
                Titulo.Text = "Bitacora General"
            Case "7"
                SQL = ""
                SQL2 = ""
                Titulo.Text = "Ventas Archivos SAT"
                ' Report 7 reads SAT sales files instead of the database. The file list must be
                ' bound to DatosArchivos first, because ProcesarArchivosVentas opens the paths in
                ' its first column. The search pattern is "VTA" plus the prefix shared by the
                ' widened start and end dates from GeneraBusqueda, and each match is further
                ' filtered by the date in its name.
                DatosArchivos.DataSource = ProcesarDirectorio("C:\controlvolumetrico", "*VTA" & GeneraBusqueda(FechaI, FechaF) & "*.*", FechaI, FechaF)
                DatosArchivos.DataBind()
                Datos.DataSource = ProcesarArchivosVentas(FechaI, FechaF)
                Datos.DataBind()
                ' TotalesArchivos reads the page fields that ProcesarArchivosVentas just filled,
                ' so it must run after it. The grid is bound, summed into footers and bound again,
                ' because DataGrid creates the footer from FooterText while binding.
                ' TotalesArchivos only reads the fields, so calling it twice does not double the
                ' totals.
                Totales.DataSource = TotalesArchivos()
                Totales.DataBind()
                Totales.Columns(1).Visible = False
                ' Cells 3 and 2 hold currency and number text, which CDbl parses back using the
                ' current culture; the count column is hidden for this report.
                For i = 0 To Totales.Items.Count - 1
                    Monto = Monto + CDbl(Totales.Items(i).Cells(3).Text)
                    Volumen = Volumen + CDbl(Totales.Items(i).Cells(2).Text)
                Next
                Totales.Dispose()
                Totales.Columns(3).FooterText = FormatCurrency(Monto, 2)
                Totales.Columns(2).FooterText = FormatNumber(Volumen, 2)
                Totales.DataSource = TotalesArchivos()
                Totales.DataBind()
                ' Without Detallado=1, only the file list and the totals stay visible.
                If Not ImprimirDetallado Then
                    Datos.Visible = False
                End If
            Case "8"
                SQL = ""
                SQL2 = ""
                Titulo.Text = "Recepciones Archivos SAT"
                ' Report 8 uses the same file approach for receptions, with names containing the
                ' station number, "REC" and the date prefix. It builds no totals, so Totales has
                ' no rows and the "not found" label replaces it below.
                DatosArchivos.DataSource = ProcesarDirectorio("C:\controlvolumetrico", "*" & Session("NumEs").ToString & "REC" & GeneraBusqueda(FechaI, FechaF) & "*.*", FechaI, FechaF)
                DatosArchivos.DataBind()

                Datos.DataSource = ProcesarArchivosRecepciones(FechaI, FechaF)
                Datos.DataBind()
            Case "10" 'Reporte de Cambio de Estados en Dispensarios
                ' Report 10 lists dispenser state changes, with dispenser, position and
                ' operating-mode descriptions looked up within the same station.
                SQL = "Set DateFormat dmy Select NumEs, " & _
                                                "Dispensario=(Select Descripcion From TDispensarios Where NumDispensario = TEstadosDispensarios.NumDispensario and NumEs = TEstadosDispensarios.NumEs), " & _
                                                "PosCarga=(Select Descripcion From TPosCarga Where NumPosCarga = TEstadosDispensarios.NumPosCarga and NumEs = TEstadosDispensarios.NumEs), " & _
                                                "NoManguera=NumManguera, " & _
                                                "Descripcion, " & _
                                                "ModoOperacion=(Select Descripcion From TTModoOperPC Where ModoOperPC = TEstadosDispensarios.ModoOperacion), " & _
                                                "Fecha " & _
                    "From TEstadosDispensarios " & _
                    "Where Fecha Between @FechaI and @FechaF and NumEs = " & Session("NumEs").ToString & " " & _
                    "Order By Fecha"
                Titulo.Text = "Reporte de Cambio de Estado en Dispensarios"
                SQL2 = ""
        End Select
        ' Shared fill for the SQL-based reports. The adapter's SelectCommand is a different
        ' SqlCommand from CMD, so the date parameters are added again here. The table name TABLA
        ' is only used to look up the result.
        If SQL <> "" Then
            Try
                DA = New SqlDataAdapter(SQL, CONN)
                DA.SelectCommand.Parameters.AddWithValue("@FechaI", If(FechaI, ""))
                DA.SelectCommand.Parameters.AddWithValue("@FechaF", If(FechaF, ""))
                DS = New DataSet
                DA.Fill(DS, "TABLA")
                Datos.DataSource = DS.Tables("TABLA").DefaultView
                Datos.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, SQL))
            End Try
        End If
        ' SQL2 reuses the adapter from the block above and changes only the text, keeping its
        ' connection and date parameters. Every case that sets a non-empty SQL2 also sets SQL, so
        ' DA exists here.
        If SQL2 <> "" Then
            Try
                DA.SelectCommand.CommandText = SQL2
                DS = New DataSet
                DA.Fill(DS, "TABLA2")
                Totales.DataSource = DS.Tables("TABLA2").DefaultView
                Totales.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, SQL))
            End Try
            ' Footer totals per report: counts are summed from cell 1, volume from cell 2 and
            ' amount from cell 3, and the report's placeholder column is hidden. For example,
            ' count cells 120 and 80 with volumes 5,000.00 and 3,250.50 give footers 200 and
            ' 8,250.50. The empty branches for 1, 19, 5 and 6 never have work here, because those
            ' reports leave SQL2 empty.
            Select Case Request("TipoReporte")
                Case "0"
                    Totales.Columns(3).Visible = False
                    For i = 0 To Totales.Items.Count - 1
                        Cuantas = Cuantas + CDbl(Totales.Items(i).Cells(1).Text)
                        Volumen = Volumen + CDbl(Totales.Items(i).Cells(2).Text)
                    Next
                    Totales.Dispose()
                    Totales.Columns(1).FooterText = Cuantas
                    Totales.Columns(2).FooterText = FormatNumber(Volumen, 2)
                Case "2"
                    Totales.Columns(3).Visible = False
                    For i = 0 To Totales.Items.Count - 1
                        Cuantas = Cuantas + CDbl(Totales.Items(i).Cells(1).Text)
                        Volumen = Volumen + CDbl(Totales.Items(i).Cells(2).Text)
                    Next
                    Totales.Dispose()
                    Totales.Columns(1).FooterText = Cuantas
                    Totales.Columns(2).FooterText = FormatNumber(Volumen, 2)
                Case "1"
                Case "9"
                    ' Report 9 also hides the count column, so only the averaged volume and its
                    ' footer sum stay visible.
                    Totales.Columns(3).Visible = False
                    Totales.Columns(1).Visible = False
                    For i = 0 To Totales.Items.Count - 1
                        Cuantas = Cuantas + CDbl(Totales.Items(i).Cells(1).Text)
                        Volumen = Volumen + CDbl(Totales.Items(i).Cells(2).Text)
                    Next
                    Totales.Dispose()
                    Totales.Columns(1).FooterText = Cuantas
                    Totales.Columns(2).FooterText = FormatNumber(Volumen, 2)
                ' Sales totals for reports 3 and 4 hide the count column and total both amount and
                ' volume; the amount footer is currency-formatted.
                Case "3"
                    Totales.Columns(1).Visible = False
                    For i = 0 To Totales.Items.Count - 1
                        Monto = Monto + CDbl(Totales.Items(i).Cells(3).Text)
                        Volumen = Volumen + CDbl(Totales.Items(i).Cells(2).Text)
                    Next
                    Totales.Dispose()
                    Totales.Columns(3).FooterText = FormatCurrency(Monto, 2)
                    Totales.Columns(2).FooterText = FormatNumber(Volumen, 2)
                Case "19"
                Case "4"
                    Totales.Columns(1).Visible = False
                    For i = 0 To Totales.Items.Count - 1
                        Monto = Monto + CDbl(Totales.Items(i).Cells(3).Text)
                        Volumen = Volumen + CDbl(Totales.Items(i).Cells(2).Text)
                    Next
                    Totales.Dispose()
                    Totales.Columns(3).FooterText = FormatCurrency(Monto, 2)
                    Totales.Columns(2).FooterText = FormatNumber(Volumen, 2)
                Case "5"
                Case "6"
            End Select
            ' Second fill and bind of the same SQL2, so that the footers set above are rendered;
            ' the rows come from running the same query again.
            Try
                DA.SelectCommand.CommandText = SQL2
                DS = New DataSet
                DA.Fill(DS, "TABLA2")
                Totales.DataSource = DS.Tables("TABLA2").DefaultView
                Totales.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, SQL))
            End Try
        End If
        ' Post-processing per report on the bound rows. A report with no rows gets its grid and
        ' heading hidden and a "not found" label shown instead.
        Select Case Request("TipoReporte")
            Case "0"
                If Datos.Items.Count = 0 Then
                    Datos.Visible = False
                    Titulo1.Visible = False
                    LArriba.Visible = True
                    LArriba.Text = "NO SE ENCONTRO NINGUNA VENTA EN ESE PERIODO"
                Else
                    ' In this query's column order, cell 2 holds the Str() amount text;
                    ' FormatCurrency parses it and adds the currency symbol and two decimals.
                    For i = 0 To Datos.Items.Count - 1
                        Datos.Items(i).Cells(2).Text = FormatCurrency(Datos.Items(i).Cells(2).Text, 2)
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
                    For i = 0 To Datos.Items.Count - 1
                        ' The first two columns of the procedure's result are formatted as dates,
                        ' and the first row's pair then replaces the requested period in LPeriodo.
                        Datos.Items(i).Cells(0).Text = Fechas.FechaHora(Datos.Items(i).Cells(0).Text)
                        Datos.Items(i).Cells(1).Text = Fechas.FechaHora(Datos.Items(i).Cells(1).Text)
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
                    ' Each date reformat has its own Try, so a cell that is missing or not a date
                    ' is left as it is without stopping the loop.
                    For i = 0 To Datos.Items.Count - 1
                        Try
                            Datos.Items(i).Cells(5).Text = Fechas.FechaHora(Datos.Items(i).Cells(5).Text)
                        Catch
                        End Try
                        Try
                            Datos.Items(i).Cells(8).Text = Fechas.FechaHora(Datos.Items(i).Cells(8).Text)
                        Catch
                        End Try
                    Next
                End If
                If Totales.Items.Count = 0 Then
                    Totales.Visible = False
                    Titulo2.Visible = False
                    LAbajo.Visible = True
                    LAbajo.Text = "NO SE ENCONTRO NINGUNA RECEPCION EN ESE PERIODO"
                End If
            Case "18"
                ' Report 18's totals come from the Datos rows, and CreateDataSourceRecepciones
                ' also writes each row's difference into cell 5 and turns numeric receipt numbers
                ' into links. It is called twice. On the second call, cell 0 already holds link
                ' markup, IsNumeric fails and the link is not wrapped again, while the difference
                ' is recomputed to the same value.
                Totales.DataSource = CreateDataSourceRecepciones()
                Totales.DataBind()
                ' Sums the counts, the volumes in cell 2 (headed "Vol. Documentado" below) and
                ' those in cell 4 ("Vol. Recepcion"). The difference footer is documented minus
                ' received; for example, 20,000 and 19,950 give 50.00.
                For i = 0 To Totales.Items.Count - 1
                    Cuantas = Cuantas + CDbl(Totales.Items(i).Cells(1).Text)
                    Volumen = Volumen + CDbl(Totales.Items(i).Cells(2).Text)
                    Monto = Monto + CDbl(Totales.Items(i).Cells(4).Text)
                Next
                ' Column 3, the Monto placeholder, is hidden, and columns 4 and 5 are shown for
                ' this report. Headers and footers are set before the second bind so that the bind
                ' renders them.
                Totales.Columns(3).Visible = False
                Totales.Columns(4).Visible = True
                Totales.Columns(5).Visible = True
                Totales.Columns(1).FooterText = Cuantas
                Totales.Columns(5).FooterText = FormatNumber(Volumen - Monto, 2)
                Totales.Columns(2).FooterText = FormatNumber(Volumen, 2)
                Totales.Columns(4).FooterText = FormatNumber(Monto, 2)
                Totales.Columns(2).HeaderText = "Vol. Documentado"
                Totales.Columns(4).HeaderText = "Vol. Recepcion"
                Totales.DataSource = CreateDataSourceRecepciones()
                Totales.DataBind()
                ' The in-memory table holds raw Double.ToString text, so the visible cells are
                ' formatted to two decimals after binding.
                For i = 0 To Totales.Items.Count - 1
                    Totales.Items(i).Cells(2).Text = FormatNumber(Totales.Items(i).Cells(2).Text, 2)
                    Totales.Items(i).Cells(4).Text = FormatNumber(Totales.Items(i).Cells(4).Text, 2)
                    Totales.Items(i).Cells(5).Text = FormatNumber(Totales.Items(i).Cells(5).Text, 2)
                Next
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
                    For i = 0 To Datos.Items.Count - 1
                        Datos.Items(i).Cells(7).Text = Fechas.FechaHora(Datos.Items(i).Cells(7).Text)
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
                    For i = 0 To Datos.Items.Count - 1
                        Datos.Items(i).Cells(1).Text = Fechas.FechaHora(Datos.Items(i).Cells(1).Text)
                        Datos.Items(i).Cells(8).Text = FormatCurrency(Datos.Items(i).Cells(8).Text, 2)
                    Next
                End If
                If Totales.Items.Count = 0 Then
                    Totales.Visible = False
                    Titulo2.Visible = False
                    LAbajo.Visible = True
                    LAbajo.Text = "NO SE ENCONTRO NINGUNA VENTA EN ESE PERIODO"
                End If
            Case "20"
                ' Report 20 computes the tax columns per row from cell 1 (IEPS value), cell 2
                ' (volume) and cell 6 (amount) in that query's column order. TotalIEPS = IEPS *
                ' volume; SubTotal = (amount - TotalIEPS) / (1 + VAT/100); IVA = SubTotal *
                ' VAT/100, with VAT taken from LIVA. With IEPS 0.5, volume 1000, amount 20000 and
                ' VAT 16: TotalIEPS is 500, SubTotal is 19500/1.16 = 16810.34 and IVA is 2689.66,
                ' which add back to 19500.
                For i = 0 To Datos.Items.Count - 1
                    Datos.Items(i).Cells(3).Text = CDbl(Datos.Items(i).Cells(1).Text) * CDbl(Datos.Items(i).Cells(2).Text)
                    Datos.Items(i).Cells(4).Text = (CDbl(Datos.Items(i).Cells(6).Text) - CDbl(Datos.Items(i).Cells(3).Text)) / (1 + CDbl(LIVA.Text) / 100)
                    Datos.Items(i).Cells(5).Text = CDbl(Datos.Items(i).Cells(4).Text) * (CDbl(LIVA.Text) / 100)
                    ' Sums are taken while the cells still hold unformatted numbers. Formatting
                    ' comes last because cells 3 and 4 are read back as inputs in the lines above.
                    Volumen += CDbl(Datos.Items(i).Cells(2).Text)
                    IEPSTotal += CDbl(Datos.Items(i).Cells(3).Text)
                    SubTotal += CDbl(Datos.Items(i).Cells(4).Text)
                    IVATotal += CDbl(Datos.Items(i).Cells(5).Text)
                    Monto += CDbl(Datos.Items(i).Cells(6).Text)

                    Datos.Items(i).Cells(2).Text = FormatNumber(Datos.Items(i).Cells(2).Text, 2)
                    ' The IEPS total cell keeps four decimals, while the other columns show two.
                    Datos.Items(i).Cells(3).Text = FormatNumber(Datos.Items(i).Cells(3).Text, 4)
                    Datos.Items(i).Cells(4).Text = FormatCurrency(Datos.Items(i).Cells(4).Text, 2)
                    Datos.Items(i).Cells(5).Text = FormatCurrency(Datos.Items(i).Cells(5).Text, 2)
                    Datos.Items(i).Cells(6).Text = FormatCurrency(Datos.Items(i).Cells(6).Text, 2)
                Next
                ' Report 20 has no SQL2, so its summary is written as an HTML table into the
                ' Titulo2 label instead of the Totales grid.
                Titulo2.Text = "<table border='1' width='40%'>" & _
                                "<tr><td>Volumen Total</td>" & _
                                "<td align='right'>" & FormatNumber(Volumen, 2) & "</td></tr>" & _
                                "<tr><td>IEPS Total</td><td align='right'>" & _
                                "" & FormatNumber(IEPSTotal, 2) & "</td></tr><tr>" & _
                                "<td>SubTotal</td><td align='right'>" & _
                                "" & FormatNumber(SubTotal, 2) & "</td></tr>" & _
                                "<tr><td>IVA Total</td><td align='right'>" & _
                                "" & FormatNumber(IVATotal, 2) & "</td></tr>" & _
                                "<tr><td>Total</td><td align='right'>" & _
                                "" & FormatNumber(Monto, 2) & "</td></tr></table>"
            Case "19"
                If Datos.Items.Count = 0 Then
                    Datos.Visible = False
                    Titulo1.Visible = False
                    LArriba.Visible = True
                    LArriba.Text = "NO SE ENCONTRO NINGUNA VENTA EN ESE PERIODO"
                Else
                    For i = 0 To Datos.Items.Count - 1
                        Datos.Items(i).Cells(0).Text = Fechas.FechaHora(Datos.Items(i).Cells(0).Text)
                        ' Cells 1 to 6 share one Try. The first cell that is not numeric stops the
                        ' rest of that row's formatting and leaves those cells as returned.
                        Try
                            Datos.Items(i).Cells(1).Text = FormatNumber(Datos.Items(i).Cells(1).Text, 2)
                            Datos.Items(i).Cells(2).Text = FormatNumber(Datos.Items(i).Cells(2).Text, 2)
                            Datos.Items(i).Cells(3).Text = FormatNumber(Datos.Items(i).Cells(3).Text, 2)
                            Datos.Items(i).Cells(4).Text = FormatNumber(Datos.Items(i).Cells(4).Text, 2)
                            Datos.Items(i).Cells(5).Text = FormatNumber(Datos.Items(i).Cells(5).Text, 2)
                            Datos.Items(i).Cells(6).Text = FormatNumber(Datos.Items(i).Cells(6).Text, 2)
                        Catch
                        End Try
                    Next
                End If
            ' Reports 4, 5 and 6 need no post-processing. A VB Case with no statements does not
            ' fall into the next Case, so the checks below apply to report 7 only.
            Case "4"
            Case "5"
            Case "6"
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
        ' The connection opened at the start is closed here at the end of the normal path.
        CONN.Close()
    End Sub

    ''' <summary>
    ''' Export to Excel: Page_Load has already rebuilt the report for this postback, so the handler
    ''' only applies the title checkbox and changes the content type. The rendered HTML page is then
    ''' delivered with the Excel MIME type.
    ''' </summary>
    Private Sub LinkButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton1.Click
        If Not ChkTitulo.Checked Then
            PanelTitulo.Visible = False
        Else
            PanelTitulo.Visible = True
        End If
        Response.ContentType = "application/vnd.ms-excel"
    End Sub

    ''' <summary>
    ''' Collects, depth-first, every file under Directorio and all its subdirectories whose name
    ''' matches the wildcard Busqueda and whose name-embedded date passes EntreFechasArchivos. A
    ''' folder's own files come before those of its subfolders. Nothing here catches an error from
    ''' GetDirectories or GetFiles, such as a missing directory.
    ''' </summary>
    Protected Function ProcesarDirectorio(ByVal Directorio As String, ByVal Busqueda As String, ByVal FechaInicial As String, ByVal FechaFinal As String) As System.Collections.ICollection
        Dim Directorios() As String = System.IO.Directory.GetDirectories(Directorio)
        Dim File As String
        Dim SubDirectorio As String
        Dim AL As New ArrayList()
        Dim Colection As ICollection
        Dim Files() As String = System.IO.Directory.GetFiles(Directorio, Busqueda)

        For Each File In Files
            If EntreFechasArchivos(FechaInicial, FechaFinal, File) Then
                AL.Insert(AL.Count, File)
            End If
        Next
        For Each SubDirectorio In Directorios
            Colection = ProcesarDirectorio(SubDirectorio, Busqueda, FechaInicial, FechaFinal)
            If Colection.Count > 0 Then
                AL.InsertRange(AL.Count, Colection)
            End If
        Next
        ProcesarDirectorio = AL
    End Function

    ''' <summary>
    ''' Reads every file listed in cell 0 of DatosArchivos. Each non-empty line is split on "|", and
    ''' a record is used only when its first field is D or N and the first 19 characters of field 10
    ''' fall in the requested range. Field 3 is the movement number, 4 and 5 the dispenser and hose,
    ''' 6 the product code, 7 the volume, 8 the price, 9 the amount and 10 the timestamp. Besides
    ''' returning the rows, it adds to the page-level per-product totals.
    ''' </summary>
    Protected Function ProcesarArchivosVentas(ByVal FechaInicial As String, ByVal FechaFinal As String) As System.Collections.ICollection
        Dim RegistrosTotales As New ArrayList()

        Dim TablaProductos As New DataTable()
        TablaProductos.Columns.Add(New DataColumn("No. Mov", GetType(Integer)))
        TablaProductos.Columns.Add(New DataColumn("Dispensario", GetType(String)))
        TablaProductos.Columns.Add(New DataColumn("Manguera", GetType(String)))
        TablaProductos.Columns.Add(New DataColumn("Producto", GetType(String)))
        TablaProductos.Columns.Add(New DataColumn("Volumen", GetType(String)))
        TablaProductos.Columns.Add(New DataColumn("Precio", GetType(String)))
        TablaProductos.Columns.Add(New DataColumn("Monto", GetType(String)))
        TablaProductos.Columns.Add(New DataColumn("Fecha", GetType(String)))

        Dim Linea As String
        Dim Archivo As System.IO.StreamReader
        Dim Fields As Array
        Dim i As Integer
        Dim Fila As DataRow

        ' Paths come from the rendered DatosArchivos cells, not from the list ProcesarDirectorio
        ' returned, which is why that grid is bound before this runs.
        For i = 0 To DatosArchivos.Items.Count - 1
            'Abrimos el archivo
            Archivo = System.IO.File.OpenText(DatosArchivos.Items(i).Cells(0).Text)
            Archivo.BaseStream.Seek(0, System.IO.SeekOrigin.Begin)
            'Mientras no se acabe el archivo
            Do While Archivo.Peek() > -1
                Try
                    Linea = Trim(Archivo.ReadLine())
                    If Linea <> "" Then
                        ' Split yields an array, so a line with too few fields raises an index
                        ' error at the first missing field, which the Catch below handles.
                        Fields = Split(Linea, "|")
                        If Fields(0) = "D" Or Fields(0) = "N" Then
                            ' Left(..., 19) keeps the first 19 characters, the same length as the
                            ' "yyyy-mm-dd hh:mm:00" bounds that EntreFechasRegistros builds.
                            If EntreFechasRegistros(FechaInicial, FechaFinal, Left(Fields(10), 19)) Then
                                Fila = TablaProductos.NewRow()
                                Fila.Item(0) = CInt(Fields(3))
                                Fila.Item(1) = Fields(4)
                                Fila.Item(2) = Fields(5)
                                ' Only the three known product codes add to the page totals and
                                ' get a name; any other code still yields a row, with an empty
                                ' product cell.
                                Select Case Fields(6).ToString
                                    Case "32011"
                                        Fila.Item(3) = "Magna"
                                        VolumenMagna += CDbl(Fields(7))
                                        CuantasMagna += 1
                                        MontoMagna += CDbl(Fields(9))
                                    Case "32012"
                                        Fila.Item(3) = "Premium"
                                        VolumenPremium += CDbl(Fields(7))
                                        CuantasPremium += 1
                                        MontoPremium += CDbl(Fields(9))
                                    Case "34006"
                                        Fila.Item(3) = "Diesel"
                                        VolumenDiesel += CDbl(Fields(7))
                                        CuantasDiesel += 1
                                        MontoDiesel += CDbl(Fields(9))
                                End Select
                                ' Every column except the movement number is String, so volume,
                                ' price and amount are stored as formatted text.
                                Fila.Item(4) = FormatNumber(Fields(7), 2)
                                Fila.Item(5) = FormatCurrency(Fields(8), 2)
                                Fila.Item(6) = FormatCurrency(Fields(9), 2)
                                Fila.Item(7) = Fechas.FechaHora(Fields(10))
                                TablaProductos.Rows.Add(Fila)
                            End If
                        End If
                    End If
                Catch
                    ' Any failure on a line, such as too few fields, text in a numeric field or an
                    ' unparseable date, closes the file and redirects with error code 1106.
                    Archivo.Close()
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=1106&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
                End Try
            Loop
            Archivo.Close()
        Next

        ProcesarArchivosVentas = New DataView(TablaProductos)

    End Function
    ''' <summary>
    ''' Same file walk as ProcesarArchivosVentas, but every non-empty line is taken, with no
    ''' record-type filter, and the time window is checked on the first 16 characters of field 15.
    ''' Field 17 gives the record kind ("0" labelled Cabecera, DR, DD), field 3 the tank, 4 the
    ''' product code, 13 the documented volume, 7 the received volume and 18 the NumRelacion link.
    ''' It does not touch the page totals.
    ''' </summary>
    Protected Function ProcesarArchivosRecepciones(ByVal FechaInicial As String, ByVal FechaFinal As String) As System.Collections.ICollection
        Dim RegistrosTotales As New ArrayList()
        Dim TablaProductos As New DataTable()
        TablaProductos.Columns.Add(New DataColumn("TipoRecepcion", GetType(String)))
        TablaProductos.Columns.Add(New DataColumn("Tanque", GetType(String)))
        TablaProductos.Columns.Add(New DataColumn("Producto", GetType(String)))
        TablaProductos.Columns.Add(New DataColumn("Volumen Documentado", GetType(String)))
        TablaProductos.Columns.Add(New DataColumn("Volumen Recepcion", GetType(String)))
        TablaProductos.Columns.Add(New DataColumn("Fecha Recepcion", GetType(String)))
        TablaProductos.Columns.Add(New DataColumn("NumRelacion", GetType(String)))

        Dim Linea As String
        Dim Archivo As System.IO.StreamReader
        Dim Fields As Array
        Dim i As Integer
        Dim Fila As DataRow
        For i = 0 To DatosArchivos.Items.Count - 1
            'Abrimos el archivo
            Archivo = System.IO.File.OpenText(DatosArchivos.Items(i).Cells(0).Text)
            Archivo.BaseStream.Seek(0, System.IO.SeekOrigin.Begin)
            'Mientras no se acabe el archivo
            Do While Archivo.Peek() > -1
                Try
                    Linea = Trim(Archivo.ReadLine())
                    If Linea <> "" Then
                        Fields = Split(Linea, "|")
                        If EntreFechasRegistros(FechaInicial, FechaFinal, Left(Fields(15), 16)) Then
                            Fila = TablaProductos.NewRow()
                            Select Case Fields(17).ToString
                                Case "0"
                                    Fila.Item(0) = "Cabecera"
                                Case "DR"
                                    Fila.Item(0) = "D. Recepcion"
                                Case "DD"
                                    Fila.Item(0) = "D. Documento"
                            End Select
                            Fila.Item(1) = Fields(3)
                            Select Case Fields(4).ToString
                                Case "32011"
                                    Fila.Item(2) = "Magna"
                                Case "32012"
                                    Fila.Item(2) = "Premium"
                                Case "34006"
                                    Fila.Item(2) = "Diesel"
                            End Select
                            ' Documented volume comes from field 13 and received volume from field
                            ' 7, so the table's column order does not follow the file's field
                            ' order.
                            Fila.Item(3) = FormatNumber(Fields(13), 2)
                            Fila.Item(4) = FormatNumber(Fields(7), 2)
                            Fila.Item(5) = Fechas.FechaHora(Fields(15))
                            Fila.Item(6) = Fields(18)
                            TablaProductos.Rows.Add(Fila)
                        End If
                    End If
                Catch
                    Archivo.Close()
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=1106&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
                End Try
            Loop
            Archivo.Close()
        Next
        ProcesarArchivosRecepciones = New DataView(TablaProductos)
    End Function
    ''' <summary>
    ''' Builds the date part of the file search pattern. Both ends are widened by one day and turned
    ''' into year, month and day text joined through Fechas. The result is the longest leading part
    ''' of the start text that still occurs somewhere in the end text. Equal texts are returned
    ''' whole, and if even the first character is absent the result is empty. For start text
    ''' "ABCDEF" and end text "ABCXYZ", the loop stops at "ABCD" and returns "ABC".
    ''' </summary>
    Protected Function GeneraBusqueda(ByVal FechaInicial As String, ByVal FechaFinal As String) As String
        ' CDate parses with the server's current culture, so the request dates must be in a layout
        ' that culture accepts.
        FechaInicial = DateAdd(DateInterval.Day, -1, CDate(FechaInicial)).ToString
        FechaFinal = DateAdd(DateInterval.Day, 1, CDate(FechaFinal)).ToString
        GeneraBusqueda = ""
        Dim I As Integer = 1
        Dim FI As String
        Dim FF As String
        FI = Fechas.Ano(CDate(FechaInicial)).ToString & Fechas.Mes(CDate(FechaInicial)).ToString & Fechas.Dia(CDate(FechaInicial)).ToString
        FF = Fechas.Ano(CDate(FechaFinal)).ToString & Fechas.Mes(CDate(FechaFinal)).ToString & Fechas.Dia(CDate(FechaFinal)).ToString
        If FI = FF Then
            GeneraBusqueda = FI
        Else
            While (InStr(FF, Left(FI, I)) > 0)
                GeneraBusqueda = Left(FI, I)
                I = I + 1
            End While
        End If
    End Function
    ''' <summary>
    ''' Keeps a file when the eight characters before the first dot in its path, read by
    ''' ObtenerFecha, lie between the widened start and end texts built as in GeneraBusqueda. The
    ''' test is a string comparison, so it orders correctly only when the file text and both bounds
    ''' share the same digit layout and length.
    ''' </summary>
    Protected Function EntreFechasArchivos(ByVal FechaInicial As String, ByVal FechaFinal As String, ByVal FileName As String) As Boolean
        FechaInicial = DateAdd(DateInterval.Day, -1, CDate(FechaInicial)).ToString
        FechaFinal = DateAdd(DateInterval.Day, 1, CDate(FechaFinal)).ToString
        Dim FechaValida As Boolean
        Dim FI As String
        Dim FF As String
        Dim FA As String
        FI = Fechas.Ano(CDate(FechaInicial)).ToString & Fechas.Mes(CDate(FechaInicial)).ToString & Fechas.Dia(CDate(FechaInicial)).ToString
        FF = Fechas.Ano(CDate(FechaFinal)).ToString & Fechas.Mes(CDate(FechaFinal)).ToString & Fechas.Dia(CDate(FechaFinal)).ToString
        FA = ObtenerFecha(FileName)
        If FA >= FI And FA <= FF Then
            FechaValida = True
        Else
            FechaValida = False
        End If
        EntreFechasArchivos = FechaValida
    End Function
    ''' <summary>
    ''' Converts each bound from "dd/mm/yyyy ... hh:mm" (day at positions 1-2, month at 4-5, year at
    ''' 7-10, time in the last five characters) into "yyyy-mm-dd hh:mm:00". It then tests the record
    ''' text against these bounds as strings, with the start inclusive and the end exclusive. The
    ''' bounds are therefore expected to carry a time after the date.
    ''' </summary>
    Protected Function EntreFechasRegistros(ByVal FechaInicial As String, ByVal FechaFinal As String, ByVal Fecha As String) As Boolean
        Dim FechaValida As Boolean
        Dim FIA As String 'Fecha Inicial Arreglada
        Dim FFA As String 'Fecha Final Arreglada
        Dim Dia As String
        Dim Mes As String
        Dim Ano As String
        Dim Hora As String
        Dia = Microsoft.VisualBasic.Left(FechaInicial, 2)
        Mes = Microsoft.VisualBasic.Mid(FechaInicial, 4, 2)
        Ano = Microsoft.VisualBasic.Mid(FechaInicial, 7, 4)
        Hora = Microsoft.VisualBasic.Right(FechaInicial, 5)
        FIA = Ano & "-" & Mes & "-" & Dia & " " & Hora & ":00"
        Dia = Microsoft.VisualBasic.Left(FechaFinal, 2)
        Mes = Microsoft.VisualBasic.Mid(FechaFinal, 4, 2)
        Ano = Microsoft.VisualBasic.Mid(FechaFinal, 7, 4)
        Hora = Microsoft.VisualBasic.Right(FechaFinal, 5)
        FFA = Ano & "-" & Mes & "-" & Dia & " " & Hora & ":00"
        ' The year-first, fixed-width layout makes string order match time order; a record stamped
        ' exactly at the end bound is left out.
        If Fecha >= FIA And Fecha < FFA Then
            FechaValida = True
        Else
            FechaValida = False
        End If
        EntreFechasRegistros = FechaValida
    End Function
    ''' <summary>
    ''' Returns the eight characters just before the first "." in the whole path, so a dot in a
    ''' folder name shifts the position. With no dot, InStr gives 0 and Mid receives a start below
    ''' 1, which raises an argument error.
    ''' </summary>
    Protected Function ObtenerFecha(ByVal FileName As String) As String
        Dim Posicion As Integer
        Dim Fecha As String
        Posicion = InStr(FileName, ".")
        Fecha = Mid(FileName, Posicion - 8, 8)
        ObtenerFecha = Fecha
    End Function
    ''' <summary>
    ''' Turns the page-level totals from ProcesarArchivosVentas into three rows in the fixed order
    ''' DIESEL, MAGNA, PREMIUM, present even when a product had no sales. Counts show two decimals,
    ''' and VolDocumentado and Dif are fixed at "0". Calling it again returns the same values
    ''' because it only reads the fields.
    ''' </summary>
    Protected Function TotalesArchivos() As System.Collections.ICollection
        Dim TablaTotales As New DataTable()
        TablaTotales.Columns.Add(New DataColumn("Producto", GetType(String)))
        TablaTotales.Columns.Add(New DataColumn("NumRecepciones", GetType(String)))
        TablaTotales.Columns.Add(New DataColumn("Volumen", GetType(String)))
        TablaTotales.Columns.Add(New DataColumn("Monto", GetType(String)))
        TablaTotales.Columns.Add(New DataColumn("VolDocumentado", GetType(String)))
        TablaTotales.Columns.Add(New DataColumn("Dif", GetType(String)))

        Dim Fila As DataRow

        Fila = TablaTotales.NewRow()
        Fila.Item(0) = "DIESEL"
        Fila.Item(1) = FormatNumber(CuantasDiesel.ToString, 2)
        Fila.Item(2) = FormatNumber(VolumenDiesel.ToString, 2)
        Fila.Item(3) = FormatCurrency(MontoDiesel.ToString, 2)
        Fila.Item(4) = "0"
        Fila.Item(5) = "0"
        TablaTotales.Rows.Add(Fila)

        Fila = TablaTotales.NewRow()
        Fila.Item(0) = "MAGNA"
        Fila.Item(1) = FormatNumber(CuantasMagna.ToString, 2)
        Fila.Item(2) = FormatNumber(VolumenMagna.ToString, 2)
        Fila.Item(3) = FormatCurrency(MontoMagna.ToString, 2)
        Fila.Item(4) = "0"
        Fila.Item(5) = "0"
        TablaTotales.Rows.Add(Fila)

        Fila = TablaTotales.NewRow()
        Fila.Item(0) = "PREMIUM"
        Fila.Item(1) = FormatNumber(CuantasPremium.ToString, 2)
        Fila.Item(2) = FormatNumber(VolumenPremium.ToString, 2)
        Fila.Item(3) = FormatCurrency(MontoPremium.ToString, 2)
        Fila.Item(4) = "0"
        Fila.Item(5) = "0"
        TablaTotales.Rows.Add(Fila)

        Dim result2 As New DataView(TablaTotales)
        TotalesArchivos = result2
    End Function
    ''' <summary>
    ''' Report 16: one row per product with Tipo 1 and a code above 0. It compares all dispensed
    ''' volume (VolumenTotal) with the volume of movements where Cancelado &lt;= 1 (VolumenSAT).
    ''' Diferencia sums the amount of movements with Cancelado = 2. It opens its own connection with
    ''' the same connection string as LlenarReporte.
    ''' </summary>
    Protected Function ResumenVentas(ByVal FechaInicial As String, ByVal FechaFinal As String) As System.Collections.ICollection
        Dim CONN As SqlConnection = Nothing
        Dim CMD As New SqlCommand
        Dim SQL As String = ""
        Dim CADENA_CONEXION As String = "data source=" + Application("Servidor") + ";initial catalog=" + Session("BD") + ";persist security info=True;password=" + Application("Password") + ";user id=" + Application("Usuario") + ";packet size=4096"
        Dim Fila As DataRow
        Dim TotalVentas As DataTable
        Dim R As SqlDataReader = Nothing

        TotalVentas = New DataTable
        TotalVentas.Columns.Add(New DataColumn("Producto", GetType(String)))
        TotalVentas.Columns.Add(New DataColumn("VolumenTotal", GetType(String)))
        TotalVentas.Columns.Add(New DataColumn("VolumenSAT", GetType(String)))
        TotalVentas.Columns.Add(New DataColumn("Dif. Volumen", GetType(String)))
        TotalVentas.Columns.Add(New DataColumn("Dif. Pesos", GetType(String)))
        TotalVentas.Columns.Add(New DataColumn("Porcentaje", GetType(String)))

        Try
            CONN = New SqlConnection(CADENA_CONEXION)
            CONN.Open()
            CMD.Connection = CONN
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' "Set Dateformat dmy" applies to the whole batch, so the @FechaI and @FechaF strings
            ' are read as day-month-year inside every subquery.
            SQL = "Set Dateformat dmy " & _
                "Select Descripcion, " & _
                "VolumenTotal=isnull((Select Sum(Volumen) From TMovs Where 	Producto = TProductos.Producto and NumPosCarga > 0 and Fecha Between @FechaI and @FechaF and NumEs = @NumEs), 0), " & _
                "VolumenSAT=isnull((Select Sum(Volumen) From TMovs Where 	Producto = TProductos.Producto and NumPosCarga > 0 and Fecha Between @FechaI and @FechaF and Cancelado <= 1 and NumEs = @NumEs), 0), " & _
                "Diferencia=isnull((Select Sum(Monto) From TMovs Where 	Producto = TProductos.Producto and NumPosCarga > 0 and Fecha Between @FechaI and @FechaF and Cancelado = 2 and NumEs = @NumEs), 0) " & _
                "From TProductos " & _
                "Where Tipo = 1 and Producto > 0 Order by Producto"
            CMD.CommandText = SQL
            CMD.Parameters.AddWithValue("@FechaI", If(FechaInicial, ""))
            CMD.Parameters.AddWithValue("@FechaF", If(FechaFinal, ""))
            ' Here the station number is sent as a parameter, unlike in LlenarReporte, where it is
            ' part of the SQL text.
            CMD.Parameters.AddWithValue("@NumEs", Session("NumEs"))
            R = CMD.ExecuteReader
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, SQL))
        End Try

        Try
            While R.Read
                Fila = TotalVentas.NewRow
                Fila(0) = R("Descripcion")
                Fila(1) = FormatNumber(R("VolumenTotal"), 2)
                Fila(2) = FormatNumber(R("VolumenSAT"), 2)
                ' Difference and percentage are computed from the formatted text parsed back with
                ' CDbl. For example, total 1,000.00 and SAT 950.00 give 50.00, and 50 / 1000 * 100
                ' = 5.00 %. With a total of 0, the Double division is 0/0, which does not throw.
                Fila(3) = FormatNumber(CDbl(Fila(1)) - CDbl(Fila(2)), 2)
                Fila(4) = FormatCurrency(R("Diferencia"), 2)
                Fila(5) = FormatNumber(CDbl(Fila(3)) / CDbl(Fila(1)) * 100, 2) & " %"
                TotalVentas.Rows.Add(Fila)
            End While
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, SQL))
        End Try

        R.Close()
        CONN.Close()
        Dim R1 As New DataView(TotalVentas)
        ResumenVentas = R1
    End Function
    ''' <summary>
    ''' Builds report 18's per-product totals from the bound Datos rows and, along the way, rewrites
    ''' Datos cells. Each row gets cell 5 = cell 3 - cell 4 (documented minus received volume in
    ''' that query's order), and a numeric receipt number in cell 0 becomes a link calling
    ''' verRecepcion. A product gets a row only if at least one Datos row had it.
    ''' </summary>
    Protected Function CreateDataSourceRecepciones() As DataView
        ' These locals hide the page fields of the same names, so sales-file totals are neither
        ' read nor changed here.
        Dim CuantasMagna, CuantasPremium, CuantasDiesel As Double
        Dim VolumenMagna, VolumenPremium, VolumenDiesel As Double
        Dim MontoMagna, MontoPremium, MontoDiesel As Double
        Dim i As Integer
        Dim TablaRecepciones As New DataTable()
        TablaRecepciones.Columns.Add(New DataColumn("Producto", GetType(String)))
        TablaRecepciones.Columns.Add(New DataColumn("NumRecepciones", GetType(String)))
        TablaRecepciones.Columns.Add(New DataColumn("Volumen", GetType(String)))
        TablaRecepciones.Columns.Add(New DataColumn("Monto", GetType(String)))
        TablaRecepciones.Columns.Add(New DataColumn("VolDocumentado", GetType(String)))
        TablaRecepciones.Columns.Add(New DataColumn("Dif", GetType(String)))

        Dim FilaRec As DataRow
        For i = 0 To Datos.Items.Count - 1
            Try
                ' The fifth FormatNumber argument, False, turns off digit grouping, so a value
                ' such as 1234.50 is written without a separator. A failed subtraction also skips
                ' the link for that row, because both steps share the Try.
                Datos.Items(i).Cells(5).Text = FormatNumber(CDbl(Datos.Items(i).Cells(3).Text) - CDbl(Datos.Items(i).Cells(4).Text), 2, , , False)
                If IsNumeric(Datos.Items(i).Cells(0).Text) Then
                    Datos.Items(i).Cells(0).Text = "<a href='#' onclick='verRecepcion(" & Datos.Items(i).Cells(0).Text & ")'>" & Datos.Items(i).Cells(0).Text & "</a>"
                End If
            Catch
            End Try

            ' The product text must equal MAGNA, PREMIUM or DIESEL after trimming; other products
            ' are not counted. A cell that fails to parse adds 0 to its sum, but the row still
            ' counts.
            Select Case Trim(Datos.Items(i).Cells(1).Text)
                Case "MAGNA"
                    CuantasMagna = CuantasMagna + 1
                    Try
                        MontoMagna = MontoMagna + CDbl(Datos.Items(i).Cells(4).Text)
                    Catch
                        MontoMagna = MontoMagna + 0
                    End Try
                    Try
                        VolumenMagna = VolumenMagna + CDbl(Datos.Items(i).Cells(3).Text)
                    Catch
                        VolumenMagna = VolumenMagna + 0
                    End Try
                Case "PREMIUM"
                    CuantasPremium = CuantasPremium + 1
                    Try
                        MontoPremium = MontoPremium + CDbl(Datos.Items(i).Cells(4).Text)
                    Catch
                        MontoPremium = MontoPremium + 0
                    End Try
                    Try
                        VolumenPremium = VolumenPremium + CDbl(Datos.Items(i).Cells(3).Text)
                    Catch
                        VolumenPremium = VolumenPremium + 0
                    End Try
                Case "DIESEL"
                    CuantasDiesel = CuantasDiesel + 1
                    Try
                        MontoDiesel = MontoDiesel + CDbl(Datos.Items(i).Cells(4).Text)
                    Catch
                        MontoDiesel = MontoDiesel + 0
                    End Try
                    Try
                        VolumenDiesel = VolumenDiesel + CDbl(Datos.Items(i).Cells(3).Text)
                    Catch
                        VolumenDiesel = VolumenDiesel + 0
                    End Try
            End Select
        Next
        ' Item(2) is documented volume, Item(4) is received volume (kept in the Monto variables)
        ' and Item(5) is their difference. Item(3) is a "1" placeholder in the Monto field, which
        ' the page hides.
        If CuantasMagna > 0 Then
            FilaRec = TablaRecepciones.NewRow()
            FilaRec.Item(0) = "MAGNA"
            FilaRec.Item(1) = CuantasMagna.ToString
            FilaRec.Item(2) = VolumenMagna.ToString
            FilaRec.Item(3) = "1"
            FilaRec.Item(4) = MontoMagna.ToString
            FilaRec.Item(5) = (VolumenMagna - MontoMagna).ToString
            TablaRecepciones.Rows.Add(FilaRec)
        End If
        If CuantasPremium > 0 Then
            FilaRec = TablaRecepciones.NewRow()
            FilaRec.Item(0) = "PREMIUM"
            FilaRec.Item(1) = CuantasPremium.ToString
            FilaRec.Item(2) = VolumenPremium.ToString
            FilaRec.Item(3) = "1"
            FilaRec.Item(4) = MontoPremium.ToString
            FilaRec.Item(5) = (VolumenPremium - MontoPremium).ToString
            TablaRecepciones.Rows.Add(FilaRec)
        End If
        If CuantasDiesel > 0 Then
            FilaRec = TablaRecepciones.NewRow()
            FilaRec.Item(0) = "DIESEL"
            FilaRec.Item(1) = CuantasDiesel.ToString
            FilaRec.Item(2) = VolumenDiesel.ToString
            FilaRec.Item(3) = "1"
            FilaRec.Item(4) = MontoDiesel.ToString
            FilaRec.Item(5) = (VolumenDiesel - MontoDiesel).ToString
            TablaRecepciones.Rows.Add(FilaRec)
        End If
        Dim R1 As New DataView(TablaRecepciones)
        CreateDataSourceRecepciones = R1
    End Function
End Class
