Imports System.Text.RegularExpressions

' Sales and stock reports (reporte_ventas, reporte_dispensarios, reporte_dispensarios_excel), the SAT-file
' reports and the chart pages. Each test puts its rows on a day of its own, as the station service writes them.
Public Class ReportesTests
    ' The station's day D (from 06:00 to 06:00 the next day): tank readings at both ends, five sales (one cancelled,
    ' one of sale type 6) and one outside it, a reception (header, unloading and document) and a log entry.
    ' Returns the reception header's number.
    Private Shared Function Preparar(ByVal D As Date) As Integer
        ' F turns an hour offset into a time on day D: 6 is the opening at 06:00, and 30 is the
        ' next morning at 06:00, the day's end.
        Dim F = Function(h As Double) D.AddHours(h)
        ' Clears two days from D first, so every run rebuilds the same rows and the expected
        ' totals stay exact.
        For Each t In {"TMovs", "TExistenciasTanques", "TBitacoraCoves"}
            Datos.Ejecutar("Delete From " & t & " Where Fecha Between @p0 and @p1", D, D.AddDays(2))
        Next
        Datos.Ejecutar("Delete From TRecepcion Where FechaRecepcion Between @p0 and @p1 or FechaDocumento Between @p0 and @p1", D, D.AddDays(2))
        ' Tanks 71 and 72 and positions 71 and 72 are created once and then reused; number 71
        ' carries product 1 and number 72 product 3.
        Datos.Ejecutar("If Not Exists (Select * From TTanques Where NumEs = 1 and NumTanque = 71) Insert Into TTanques (NumEs, NumTanque, Descripcion, Producto) Values (1, 71, 'TANQUE MAGNA 71', 1) " &
                       "If Not Exists (Select * From TTanques Where NumEs = 1 and NumTanque = 72) Insert Into TTanques (NumEs, NumTanque, Descripcion, Producto) Values (1, 72, 'TANQUE DIESEL 72', 3) " &
                       "If Not Exists (Select * From TPosCarga Where NumEs = 1 and NumPosCarga = 71) Insert Into TPosCarga (NumEs, NumPosCarga, Descripcion, Producto1) Values (1, 71, 'PC 71', 1) " &
                       "If Not Exists (Select * From TPosCarga Where NumEs = 1 and NumPosCarga = 72) Insert Into TPosCarga (NumEs, NumPosCarga, Descripcion, Producto1) Values (1, 72, 'PC 72', 3)")
        Dim Lectura = Sub(Tanque As Integer, Volumen As Integer, h As Integer) Datos.Ejecutar("Insert Into TExistenciasTanques (NumEs, NumTanque, VolumenTotal, Temperatura, Fecha) Values (1, @p0, @p1, 20, @p2)", Tanque, Volumen, F(h))
        ' Between the day's two ends, tank 71 goes from 5000 to 5965 and tank 72 from 3000 to
        ' 2970.
        Lectura(71, 5000, 6) : Lectura(72, 3000, 6) : Lectura(71, 5965, 30) : Lectura(72, 2970, 30)
        Dim Venta = Sub(h As Integer, PC As Integer, Producto As Integer, Volumen As Integer, Monto As Integer, IEPS As Decimal, Totalizador As Integer, TipoVenta As Integer, Cancelado As Integer) _
            Datos.Ejecutar("Insert Into TMovs (Fecha, NumEs, NumPosCarga, Producto, Volumen, Monto, IEPS, Totalizador, TipoVenta, Cancelado, TipoMov) " &
                           "Values (@p0, 1, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, 2)", F(h), PC, Producto, Volumen, Monto, IEPS, Totalizador, TipoVenta, Cancelado)
        ' The sales at hours 8, 9 and 10 count normally. The one at 11 is cancelled, the one at 12
        ' has sale type 6, and the one at 31 falls after the day. Totalizers hold each position's
        ' meter after its sale, so position 71 starts at 1010 − 10 = 1000.
        Venta(8, 71, 1, 10, 200, 0.5D, 1010, 0, 0) : Venta(9, 71, 1, 20, 400, 0.5D, 1030, 0, 0) : Venta(10, 72, 3, 30, 660, 0.3D, 530, 0, 0)
        Venta(11, 72, 3, 5, 110, 0.3D, 0, 0, 2) : Venta(12, 71, 1, 7, 140, 0.5D, 0, 6, 0) : Venta(31, 71, 1, 50, 1000, 0.5D, 1080, 0, 0)
        ' The '0' row is the reception header, and @@IDENTITY returns its number. The DR row (1000
        ' L received) and the DD row (1010 L documented, folio 555) point to it through
        ' NumRelacion.
        Dim Rec = CInt(Datos.Ejecutar("Insert Into TRecepcion (NumEs, NumTanque, TipoRegistro, FechaRecepcion) Values (1, 71, '0', @p0) Select @@IDENTITY", F(13)))
        Datos.Ejecutar("Insert Into TRecepcion (NumEs, NumTanque, TipoRegistro, NumRelacion, VolumenRecepcion, FechaRecepcion) Values (1, 71, 'DR', @p0, 1000, @p1) " &
                       "Insert Into TRecepcion (NumEs, NumTanque, TipoRegistro, NumRelacion, VolumenDocumentado, FolioDocumento, FechaDocumento) Values (1, 71, 'DD', @p0, 1010, 555, @p1)", Rec, F(13))
        Datos.Ejecutar("Insert Into TBitacoraCoves (Fecha, NumEs, NumTanque, Descripcion) Values (@p0, 1, 71, 'Prueba de reportes')", F(14))
        Return Rec
    End Function

    ' A browser signed in (session station 1) that has opened the report selector.
    Private Shared Function Sesion() As Navegador
        Dim n As New Navegador()
        n.Entrar()
        n.Abrir("dispensarios/reporte_ventas.aspx")
        Return n
    End Function

    ''' <summary>
    ''' Opens a report directly for the day's 06:00-to-06:00 period. Mas appends further query
    ''' parameters, and Pagina picks the normal page or its Excel variant.
    ''' </summary>
    Private Shared Function Reporte(ByVal n As Navegador, ByVal Tipo As String, ByVal D As Date, Optional ByVal Mas As String = "", Optional ByVal Pagina As String = "reporte_dispensarios") As String
        Return n.Abrir("dispensarios/" & Pagina & ".aspx?TipoReporte=" & Tipo & "&FechaInicial=" & Uri.EscapeDataString(D.ToString("dd/MM/yyyy") & " 06:00") &
                       "&FechaFinal=" & Uri.EscapeDataString(D.AddDays(1).ToString("dd/MM/yyyy") & " 06:00") & Mas)
    End Function

    ' The rows of a grid (header and footer included), each as its cells' text joined by "|".
    Friend Shared Function Filas(ByVal Html As String, ByVal Id As String) As List(Of String)
        Dim Tabla = Regex.Match(Html, "<table[^>]*id=""" & Id & """.*?</table>", RegexOptions.Singleline).Value
        ' Each cell loses its tags and gets its entities decoded, so cells "MAGNA", "30.00" and
        ' "$600.00" become "MAGNA|30.00|$600.00". A missing table gives an empty list.
        Return Regex.Matches(Tabla, "<tr[^>]*>(.*?)</tr>", RegexOptions.Singleline).Select(Function(f) String.Join("|",
            Regex.Matches(f.Groups(1).Value, "<td[^>]*>(.*?)</td>", RegexOptions.Singleline).Select(Function(c) System.Net.WebUtility.HtmlDecode(Regex.Replace(c.Groups(1).Value, "<[^>]+>", "")).Trim()))).ToList()
    End Function

    <Fact>
    Public Sub ReportesDeVentasDanSusFilasYTotales()
        Dim D As New Date(2030, 3, 10)
        Preparar(D)
        Dim n = Sesion()
        ' Through the selector: type, dates and cancelled sales too; Aceptar opens the report with them.
        n.Publicar("TipoReporte", "3")
        ' Choosing the type above was a postback of its own, and the dates and Aceptar follow on
        ' the page it returned.
        n.Publicar("CFechaInicial", "10/03/2030", "CHoraInicial", "0600", "CFechaFinal", "11/03/2030", "CHoraFinal", "0600", "RadioVentas", "on", "BtnAceptar", "Aceptar")
        ' Aceptar answers with script that opens the report. Regex.Unescape undoes escapes in the
        ' captured string, and the expected URL shows the dates' slashes, space and colon
        ' URL-encoded.
        Dim Url = Regex.Unescape(Regex.Match(n.Html, "window\.open\('([^']+)'").Groups(1).Value)
        Assert.EndsWith("reporte_dispensarios.aspx?TipoReporte=3&FechaInicial=10%2f03%2f2030+06%3a00&FechaFinal=11%2f03%2f2030+06%3a00&Ventas=1", Url)
        n.Abrir(Url)
        ' With Ventas=1 the grid has the header plus four sales: the cancelled sale is included,
        ' while the type-6 sale and the one after the period are not.
        Assert.Equal(5, Filas(n.Html, "Datos").Count)
        Assert.Contains("|10/03/2030 08:00|1|71|MAGNA|CONTADO||10.00|$200.00", Filas(n.Html, "Datos")(1))
        ' Product 3 is 30 + 5 cancelled = 35 L and $660 + $110 = $770, and product 1 is 10 + 20 =
        ' 30 L for $600, for a total of 65 L and $1,370. Without Ventas the cancelled sale drops
        ' out, leaving 60 L and $1,260.
        Assert.Equal({"DIESEL|35.00|$770.00", "MAGNA|30.00|$600.00", "|65.00|$1,370.00"}, Filas(n.Html, "Totales").Skip(1))
        Reporte(n, "3", D)
        Assert.Equal({"DIESEL|30.00|$660.00", "MAGNA|30.00|$600.00", "|60.00|$1,260.00"}, Filas(n.Html, "Totales").Skip(1))
        Reporte(n, "4", D, "&PosCargas=71")
        ' Restricted to position 71, the report shows two sales totalling 30 L and $600.
        Assert.Equal({"1|71|MAGNA|30.000|600.00|2"}, Filas(n.Html, "Datos").Skip(1))
        Assert.Equal({"MAGNA|30.00|$600.00", "|30.00|$600.00"}, Filas(n.Html, "Totales").Skip(1))
        Reporte(n, "0", D)
        Assert.Contains("id=""LRazonSocial""", n.Html)
        Assert.Equal({"MAGNA|30.000|$600.00|2", "DIESEL|30.000|$660.00|1"}, Filas(n.Html, "Datos").Skip(1))
        ' Report 0's totals count receptions here: one reception of 1,000 L on product 1.
        Assert.Equal({"MAGNA|1|1,000.00", "|1|1,000.00"}, Filas(n.Html, "Totales").Skip(1))
        Reporte(n, "0", D, "&Ventas=1")
        Assert.Contains("DIESEL|35.000|$770.00|2", Filas(n.Html, "Datos"))
        Reporte(n, "20", D)
        ' Per product, IEPS rate × volume comes off the amount and the rest splits at 1.16. For
        ' product 3: 0.3 × 30 = 9, (660 − 9) / 1.16 = 561.21 and 651 − 561.21 = 89.79; product 1
        ' gives 15, 504.31 and 80.69. The footer sums 1,065.52 and 170.48.
        Assert.Equal({"DIESEL|0.3000|30.00|9.0000|$561.21|$89.79|$660.00", "MAGNA|0.5000|30.00|15.0000|$504.31|$80.69|$600.00"}, Filas(n.Html, "Datos").Skip(1))
        Assert.Contains("<td align='right'>1,065.52</td></tr><tr><td>IVA Total</td><td align='right'>170.48</td>", n.Html)
        Reporte(n, "16", D)
        ' Report 16 compares all sales with those not cancelled. Product 1 is 37 L on both sides
        ' because the type-6 sale counts here. Product 3 is 35 against 30, a 5 L, $110 difference,
        ' and 5 / 35 = 14.29 %.
        Assert.Contains("MAGNA|37.00|37.00|0.00|$0.00|0.00 %", Filas(n.Html, "Datos"))
        Assert.Contains("DIESEL|35.00|30.00|5.00|$110.00|14.29 %", Filas(n.Html, "Datos"))
        ' sinT=1 hides the title panel, station header included.
        Reporte(n, "19", D, "&sinT=1")
        Assert.DoesNotContain("id=""LRazonSocial""", n.Html)
        ' One row for the day: 72 L across all five sales, 67 L without the cancelled 5 L, and
        ' amounts of 1,510 − 110 = 1,400.
        Assert.Equal({"10/03/2030 06:00|72.00|67.00|5.00|1,510.00|1,400.00|110.00"}, Filas(n.Html, "Datos").Skip(1))
        ' The selector's database link goes to the database chooser.
        n.Abrir("dispensarios/reporte_ventas.aspx")
        ' No __EVENTARGUMENT pair is passed, so Formulario posts the page's own hidden input as
        ' found, when the page has one.
        n.Publicar("__EVENTTARGET", "LBD")
        Assert.EndsWith("/covesR/BD.aspx", n.Url)
    End Sub

    <Fact>
    Public Sub ReportesDeRecepcionesYExistenciasDanSusFilasYTotales()
        Dim D As New Date(2030, 4, 10)
        Dim Rec = Preparar(D)
        Dim n = Sesion()
        ' Report 2 shows the reception's date (cell 5) as date and time.
        Reporte(n, "2", D)
        ' Report 2 lists the DR row's own number, found through NumRelacion, while report 18 lists
        ' the header's number.
        Dim Dr = Datos.Ejecutar("Select NumRecepcion From TRecepcion Where NumRelacion = @p0 and TipoRegistro = 'DR'", Rec)
        Assert.Equal({Dr & "|71|TANQUE MAGNA 71|MAGNA|1000.000|10/04/2030 13:00"}, Filas(n.Html, "Datos").Skip(1))
        Assert.Equal({"MAGNA|1|1,000.00", "|1|1,000.00"}, Filas(n.Html, "Totales").Skip(1))
        ' Report 18 links the reception to its detail page.
        Reporte(n, "18", D)
        ' Documented 1010 against received 1000 gives a difference of 10.
        Assert.Equal({Rec & "|MAGNA|555|1010.00|1000.00|10.00|2030-04-10 13:00"}, Filas(n.Html, "Datos").Skip(1))
        Assert.Equal({"MAGNA|1|1,010.00|1,000.00|10.00", "|1|1,010.00|1,000.00|10.00"}, Filas(n.Html, "Totales").Skip(1))
        Assert.Contains("onclick='verRecepcion(" & Rec & ")'", n.Html)
        Assert.Contains("window.open('ver_recepcion.aspx?NumRecepcion=' + n", n.Html)
        n.Abrir("dispensarios/ver_recepcion.aspx?NumRecepcion=" & Rec)
        Assert.Matches("LNumRecepcion""[^>]*>" & Rec & "<", n.Html)
        Assert.Contains("1,010.00", n.Html)
        ' A reception with no documents or tank rows yet is shown too.
        Dim Sola = CInt(Datos.Ejecutar("Insert Into TRecepcion (NumEs, NumTanque, TipoRegistro, FechaRecepcion) Values (1, 71, '0', @p0) Select @@IDENTITY", D.AddDays(1).AddHours(12)))
        ' This header has no DR or DD rows and still opens. It is dated at noon the next day,
        ' outside day D's period, so D's reports never count it.
        n.Abrir("dispensarios/ver_recepcion.aspx?NumRecepcion=" & Sola)
        Assert.Matches("LNumRecepcion""[^>]*>" & Sola & "<", n.Html)
        Reporte(n, "9", D)
        ' Four readings plus the header. A product's total is the average of its readings, (5000 +
        ' 5965) / 2 = 5,482.50, and adding product 3's (3000 + 2970) / 2 = 2,985 gives 8,467.50.
        Assert.Equal(5, Filas(n.Html, "Datos").Count)
        Assert.Contains("1|71|TANQUE MAGNA 71|MAGNA|5000.000|20.00|10/04/2030 06:00", Filas(n.Html, "Datos")(1))
        Assert.Contains("MAGNA|5,482.50", Filas(n.Html, "Totales"))
        Assert.Contains("|8,467.50", Filas(n.Html, "Totales"))
        Reporte(n, "21", D)
        ' Opening stock plus received minus sales gives the expected stock, which is then compared
        ' with the closing reading. For product 1, 5000 + 1000 − 30 = 5970 against 5965 gives −5;
        ' product 3 has 3000 − 30 = 2970 and no difference. The cancelled and type-6 sales are
        ' left out.
        Assert.Contains("|MAGNA|5000.000|1000.000|30.000|5970.000|5965.000|-5.000", String.Join(vbLf, Filas(n.Html, "Datos")))
        Assert.Contains("|DIESEL|3000.000|0.000|30.000|2970.000|2970.000|0.000", String.Join(vbLf, Filas(n.Html, "Datos")))
        Reporte(n, "1", D)
        ' Report 1 gives the same balance, prefixed by the period's start and end.
        Assert.Contains("10/04/2030 06:00|11/04/2030 06:00|MAGNA|5000.000|1000.000|30.000|5970.000|5965.000|-5.000", Filas(n.Html, "Datos"))
        Assert.Contains("10/04/2030 06:00|11/04/2030 06:00|DIESEL|3000.000|0.000|30.000|2970.000|2970.000|0.000", Filas(n.Html, "Datos"))
        Reporte(n, "5", D, "&PosCargas=71,72")
        ' Position 71 runs from 1000 (the first meter 1010 minus its 10 L) to 1030, so 30 by meter
        ' matches the 30 L sold. Position 72 runs from 530 − 30 = 500 to 530.
        Assert.Equal({"71|MAGNA|1000.00|1030.00|30.00|30.00|0.00", "72|DIESEL|500.00|530.00|30.00|30.00|0.00"}, Filas(n.Html, "Datos").Skip(1))
        Reporte(n, "6", D)
        ' The log entry's row ends with its tank description, after an empty cell.
        Assert.Matches("\|Prueba de reportes\|2030-04-10 14:00\|\|TANQUE MAGNA 71$", Filas(n.Html, "Datos")(1))
    End Sub

    <Fact>
    Public Sub SinSubPermisosSeQuitanSusReportes()
        Dim Nombre = "rep" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' The stored password is the Base64 of the SHA-1 hash of the text the sign-in below sends.
        Dim Clave = Convert.ToBase64String(System.Security.Cryptography.SHA1.HashData(System.Text.Encoding.UTF8.GetBytes("clave8")))
        Dim n = Sesion()
        Dim Num = CInt(Datos.Ejecutar("Insert Into TUsuariosCoves (Nombre, SobreNombre, Clave, TipoUsuarioCoves) Values (@p0, @p0, @p1, 1) Select @@IDENTITY", Nombre, Clave))
        Datos.Ejecutar("Insert Into TOpcionesCovesAut (NumUsuarioCoves, Opcion) Values (@p0, 57)", Num)
        ' Reads the report radio buttons' values on the current page, without repeats and in
        ' numeric order, so the asserts compare exact sets.
        Dim Ofrecidos = Function() Regex.Matches(n.Html, "<input[^>]*name=""TipoReporte""[^>]*value=""(\d+)""").Select(Function(m) m.Groups(1).Value).Distinct().OrderBy(Function(v) CInt(v)).ToArray()
        Assert.Equal({"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "16", "18", "19", "20", "21"}, Ofrecidos())
        ' Without 93 (positions and totalizers), 95/97 (simplified and complete reports) and 99 (differential).
        n.Abrir("dispensarios/reporte_ventas.aspx?Bandera=1&NumEs=1&CSobreNombre=" & Nombre & "&CClave=clave8")
        ' Signing in through this page's URL switched the same session from the administrator to
        ' the new user.
        Assert.Equal({"2", "6", "8", "9", "18", "21"}, Ofrecidos())
        ' With 97 alone the complete reports come back, less 20, 7 and 8.
        Datos.Ejecutar("Insert Into TOpcionesCovesAut (NumUsuarioCoves, Opcion) Values (@p0, 97)", Num)
        ' The option inserted in the database takes effect on the next page load of this session,
        ' with no new sign-in.
        n.Abrir("dispensarios/reporte_ventas.aspx")
        Assert.Equal({"0", "1", "2", "3", "6", "9", "18", "21"}, Ofrecidos())
        ' Its reports take the sales in: the report's link carries Ventas=1.
        n.Publicar("TipoReporte", "3")
        ' No RadioVentas pair is posted, yet the link still carries Ventas=1.
        n.Publicar("CFechaInicial", "10/03/2030", "CHoraInicial", "0600", "CFechaFinal", "11/03/2030", "CHoraFinal", "0600", "BtnAceptar", "Aceptar")
        Assert.EndsWith("&Ventas=1", Regex.Unescape(Regex.Match(n.Html, "window\.open\('([^']+)'").Groups(1).Value))
    End Sub

    <Fact>
    Public Sub ExcelDescargaElMismoReporte()
        Dim D As New Date(2030, 5, 10)
        Preparar(D)
        Dim n = Sesion()
        Reporte(n, "3", D)
        Dim Pantalla = Filas(n.Html, "Datos")
        ' The LinkButton1 postback returns the same grid as Excel content: the header plus three
        ' sales.
        n.Publicar("__EVENTTARGET", "LinkButton1", "__EVENTARGUMENT", "")
        Assert.Equal("application/vnd.ms-excel", n.Tipo)
        Assert.Equal(Pantalla, Filas(n.Html, "Datos"))
        Assert.Equal(4, Pantalla.Count)
        ' The Excel variant of the page, with the station's header.
        Reporte(n, "0", D, "&NumEs=1&ConTitulo=1", "reporte_dispensarios_excel")
        Assert.Equal("application/vnd.ms-excel", n.Tipo)
        Assert.Contains("ESTACION DE SERVICIO", n.Html)
        ' This variant counts every sale in the period. Product 1 is 10 + 20 + 7 = 37 L and $740
        ' over three sales, and product 3 is 35 L and $770 including the cancelled sale.
        Assert.Equal({"MAGNA|37.000|$740.00|3", "DIESEL|35.000|$770.00|2"}, Filas(n.Html, "Datos").Skip(1))
        ' Its sales summary (11) also lists a product without sales.
        Reporte(n, "11", D, "&NumEs=1", "reporte_dispensarios_excel")
        ' For a product with no sales the percentage divides zero by zero and shows NaN.
        Assert.Contains("PREMIUM|0.00|0.00|0.00|NaN %", Filas(n.Html, "Datos"))
    End Sub

    <Fact>
    Public Sub ReportesDeArchivosSatLeenLosArchivosDeLaEstacion()
        ' COVES_ARCHIVOS names the files folder when set; otherwise the folder is
        ' controlvolumetrico under COVES_RUN or its default, and the reports sit in its reportes
        ' folder.
        Dim Carpeta = Path.Combine(If(Environment.GetEnvironmentVariable("COVES_ARCHIVOS"), Path.Combine(If(Environment.GetEnvironmentVariable("COVES_RUN"), "/tmp/coves-run"), "controlvolumetrico")), "reportes")
        Directory.CreateDirectory(Carpeta)
        ' Sales: D and N records in the period (its end left out), a header line and records outside it.
        File.WriteAllLines(Path.Combine(Carpeta, "1VTA20300610.txt"), {"H|1|20300610",
            "D|1|1|101|1|1|32011|10.000|20.00|200.00|2030-06-10 08:00:00", "N|1|1|102|1|2|34006|30.000|22.00|660.00|2030-06-10 10:00:00",
            "D|1|1|103|1|1|32011|20.000|20.00|400.00|2030-06-11 06:00:00", "D|1|1|104|2|1|32012|5.000|21.00|105.00|2030-06-10 05:59:00"})
        File.WriteAllLines(Path.Combine(Carpeta, "1REC20300610.txt"), {"R|0|0|81|32011|0|0|1000.000|0|0|0|0|0|1010.000|0|2030-06-10 13:00:00|0|DR|7"})
        Dim n = Sesion()
        ' The H line is skipped. The sale stamped exactly at the period's end and the one a minute
        ' before its start are both left out, while the totals still list a product with no sales.
        Reporte(n, "7", New Date(2030, 6, 10), "&Detallado=1")
        Assert.Equal({"101|1|1|Magna|10.00|$20.00|$200.00|10/06/2030 08:00", "102|1|2|Diesel|30.00|$22.00|$660.00|10/06/2030 10:00"}, Filas(n.Html, "Datos").Skip(1))
        Assert.Equal({"DIESEL|30.00|$660.00", "MAGNA|10.00|$200.00", "PREMIUM|0.00|$0.00", "|40.00|$860.00"}, Filas(n.Html, "Totales").Skip(1))
        Reporte(n, "8", New Date(2030, 6, 10))
        ' The reception file's row shows 1,010 documented and 1,000 received.
        Assert.Equal({"D. Recepcion|81|Magna|1,010.00|1,000.00|10/06/2030 13:00|7"}, Filas(n.Html, "Datos").Skip(1))
    End Sub

    <Fact>
    Public Sub GraficasDevuelvenSuImagen()
        Dim n As New Navegador()
        n.Abrir("dispensarios/reporte_grafico.aspx")
        ' The chart page embeds an image address, and opening it must return JPEG content.
        n.Abrir(Regex.Match(n.Html, "<img src='([^']+)'").Groups(1).Value)
        Assert.Equal("image/jpeg", n.Tipo)
        n.Abrir("comunes/ejemplo_imagen.aspx")
        Dim Src = System.Net.WebUtility.HtmlDecode(Regex.Match(n.Html, "<img[^>]*src=""([^""]+)""").Groups(1).Value)
        Assert.StartsWith("DibujaImagen.aspx?", Src)
        n.Abrir("comunes/" & Src)
        Assert.Equal(200, n.Codigo)
        Assert.Equal("image/png", n.Tipo)
        ' Nothing follows the PNG's closing IEND chunk (its type and CRC are the last 8 bytes).
        Using Cliente As New HttpClient()
            ' A separate client is used because Navegador reads answers only as text, while this
            ' check needs the raw bytes.
            Dim Imagen = Cliente.GetByteArrayAsync(Navegador.Base & "comunes/" & Src).Result
            Assert.Equal("IEND", System.Text.Encoding.ASCII.GetString(Imagen, Imagen.Length - 8, 4))
        End Using
    End Sub
End Class
