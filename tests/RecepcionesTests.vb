Imports System.Globalization
Imports System.Text.RegularExpressions

' Fuel receptions: manual receptions, their grouping and document capture (tanques/adminrecepciones),
' the list and viewer of receptions (tanques/recepciones) and dispensarios/ver_recepcion.
Public Class RecepcionesTests
    ''' <summary>
    ''' Posted values and expected grid texts use the invariant culture, so they do not depend on
    ''' the test machine: 1234.5 posts as "1234.5" and the grids show it as "1,234.50".
    ''' </summary>
    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    ' Signs in as Administrador (station 1). Makes sure tank 61 (MAGNA) exists: tanks come from the tank
    ' pages, not from these.
    Private Shared Function Entrar() As Navegador
        ' Inserts tank 61 only when it is missing, so repeated runs keep one row: product 1,
        ' capacity 40000, bottom volume 1000.
        Datos.Ejecutar("If Not Exists (Select * From TTanques Where NumEs = 1 and NumTanque = 61) " &
            "Insert Into TTanques (NumEs, NumTanque, Descripcion, Producto, Capacidad, VolumenFondaje) Values (1, 61, 'TANQUE RECEPCIONES', 1, 40000, 1000)")
        Dim n As New Navegador()
        n.Entrar()
        Return n
    End Function

    ' A volume no other reception has, and how the grids show it ({0:n}).
    Private Shared Function Volumen() As Decimal
        ' Next excludes its upper bound, so values run from 1000.00 to 9999.98 with two decimals.
        ' Distinct volumes are what let the grids' rows be found by their text.
        Return Random.Shared.Next(100000, 999999) / 100D
    End Function

    Private Shared Function Texto(ByVal v As Decimal) As String
        ' For example, 4321.5 becomes "4,321.50".
        Return v.ToString("N2", Inv)
    End Function

    ' Saves a manual reception on recepcion_nueva (5000 L before, v received, on tank 61) and returns its
    ' number, read from admin_recep's pending list, where Guardar leads.
    Private Shared Function Registrar(ByVal n As Navegador, ByVal Fecha As Date, ByVal v As Decimal) As String
        n.Abrir("tanques/adminrecepciones/recepcion_nueva.aspx")
        ' The hour posts as HHmm, so 07:30 becomes "0730". The volume posts in invariant form with
        ' no group separator.
        n.Publicar("CNumTanque", "61", "CFechaRecepcion", Fecha.ToString("dd/MM/yyyy", Inv), "CHoraRecepcion", Fecha.ToString("HHmm", Inv),
                   "CVolumenInicial", "5000", "CVolumenRecepcion", v.ToString(Inv), "CTemperaturaFinal", "20", "BtnGuardar", "Guardar")
        Assert.Contains("admin_recep.aspx", n.Url)
        ' Finds the pending row by its formatted volume; that row's first cell is the reception
        ' number. Fila fails the test when no row matches.
        Return Celdas(Fila(n.Html, "DatosRecepciones", Texto(v)))(0)
    End Function

    ' Checks the given pending receptions on admin_recep, groups them and returns the new reception's
    ' number (the highest in the receptions list).
    Private Shared Function Agrupar(ByVal n As Navegador, ByVal ParamArray Nums() As String) As String
        n.Abrir("tanques/adminrecepciones/admin_recep.aspx")
        ' Starts with the button that triggers grouping, then adds, for each reception, its row's
        ' checkbox name set to "on". Formulario leaves out unchecked checkboxes, so only these
        ' receptions are selected.
        Dim Valores As New List(Of String) From {"BtnAgrupar", "Agrupar Seleccion"}
        For Each Num As String In Nums
            Valores.Add(Navegador.Atributo(Etiqueta(Fila(n.Html, "DatosRecepciones", Num), "checkbox"), "name"))
            Valores.Add("on")
        Next
        n.Publicar(Valores.ToArray())
        ' Header and pager cells are not numeric and are skipped; the highest remaining number is
        ' taken as the new group. Max throws when the grid has no numeric first cell.
        Return Filas(n.Html, "DatosRecepcionesCompletas").Select(Function(f) Celdas(f)(0)).Where(Function(c) IsNumeric(c)).Max(Function(c) CInt(c)).ToString()
    End Function

    ' Opens admin_recepcion for the reception through its Capturar button on admin_recep.
    Private Shared Sub Capturar(ByVal n As Navegador, ByVal Num As String)
        n.Abrir("tanques/adminrecepciones/admin_recep.aspx")
        ' Etiqueta takes the first submit input of that row, and its name and value are posted as
        ' if it were clicked. The redirect must then land on admin_recepcion for that number.
        Dim Boton = Etiqueta(Fila(n.Html, "DatosRecepcionesCompletas", Num), "submit")
        n.Publicar(Navegador.Atributo(Boton, "name"), Navegador.Atributo(Boton, "value"))
        Assert.Contains("admin_recepcion.aspx?NumRecepcion=" & Num, n.Url)
    End Sub

    Private Shared Sub AgregarDocumento(ByVal n As Navegador, ByVal Folio As String, ByVal v As Decimal)
        ' Terminal, document type and vehicle key are fixed values, while the folio and documented
        ' volume vary by test so that rows can be told apart.
        n.Publicar("CTerminalAlmacenamiento", "101", "CTipoDocumento", "RP", "CFolioDocumento", Folio, "CVolumenDocumentado", v.ToString(Inv),
                   "CClaveVehiculo", "PIPA1", "BtnAgregarDocumento", "Agregar Documento")
    End Sub

    ' Clicks a link button (X, Elegir) of the row.
    Private Shared Sub Pulsar(ByVal n As Navegador, ByVal Fila As String)
        ' The postback target appears either HTML-encoded with &#39; or between plain quotes. The
        ' alternative that did not match leaves its group empty, so the first successful group
        ' after the whole match is the target, posted as __EVENTTARGET to simulate the click.
        n.Publicar("__EVENTTARGET", Regex.Match(Fila, "__doPostBack\(&#39;([^&]+)&#39;|__doPostBack\('([^']+)'").Groups.Cast(Of Group)().Skip(1).First(Function(g) g.Success).Value, "__EVENTARGUMENT", "")
    End Sub

    ' The rows of a grid (none when the grid is not shown).
    Private Shared Function Filas(ByVal Html As String, ByVal Tabla As String) As List(Of String)
        ' When the table is absent the match fails and its Value is empty, so the result is an
        ' empty list rather than an error. Header and footer rows are included.
        Dim t = Regex.Match(Html, "<table[^>]*id=""" & Tabla & """.*?</table>", RegexOptions.Singleline)
        Return Regex.Matches(t.Value, "<tr.*?</tr>", RegexOptions.Singleline).Select(Function(m) m.Value).ToList()
    End Function

    Private Shared Function Fila(ByVal Html As String, ByVal Tabla As String, ByVal Celda As String) As String
        ' Compares whole cell texts, not substrings, so "7001" does not match a cell holding
        ' "17001".
        Dim f = Filas(Html, Tabla).FirstOrDefault(Function(r) Celdas(r).Contains(Celda))
        Assert.True(f IsNot Nothing, "no row " & Celda & " in " & Tabla)
        Return f
    End Function

    Private Shared Function Celdas(ByVal Fila As String) As List(Of String)
        ' Inner tags are stripped and the text is trimmed, so a cell wrapping a span or link
        ' yields only its visible text; entities are left undecoded.
        Return Regex.Matches(Fila, "<td[^>]*>(.*?)</td>", RegexOptions.Singleline).Select(Function(m) Regex.Replace(m.Groups(1).Value, "<[^>]*>", "").Trim()).ToList()
    End Function

    Private Shared Function Etiqueta(ByVal Html As String, ByVal Tipo As String) As String
        ' First throws when no input of that type exists, so the test fails inside the helper.
        Return Regex.Matches(Html, "<input[^>]*>").Select(Function(m) m.Value).First(Function(i) Navegador.Atributo(i, "type") = Tipo)
    End Function

    Private Shared Function Etiquetado(ByVal Html As String, ByVal Id As String) As String
        ' Returns an empty string when no span has that id, so a missing label fails the later
        ' equality assert instead of failing here.
        Return Regex.Match(Html, "<span id=""" & Id & """[^>]*>(.*?)</span>").Groups(1).Value
    End Function

    <Fact>
    Public Sub DosRecepcionesManualesSeAgrupan()
        Dim n = Entrar()
        ' Two receptions half an hour apart on the same morning. Their volumes add up in the
        ' grouped reception, shown with three decimals: 1000.10 + 2000.25 becomes "3,000.350".
        Dim Dia = Date.Today.AddHours(7)
        Dim v1 = Volumen(), v2 = Volumen()
        Dim r1 = Registrar(n, Dia, v1), r2 = Registrar(n, Dia.AddMinutes(30), v2)
        Dim Num = Agrupar(n, r1, r2)
        ' Grouped receptions leave the pending grid, and cell 2 of the grouped row holds the
        ' tank's product.
        Assert.DoesNotContain(Filas(n.Html, "DatosRecepciones").Select(Function(f) Celdas(f)(0)), Function(c) c = r1 OrElse c = r2)
        Assert.Equal("MAGNA", Celdas(Fila(n.Html, "DatosRecepcionesCompletas", Num))(2))
        Capturar(n, Num)
        Assert.Equal((v1 + v2).ToString("N3", Inv), Etiquetado(n.Html, "LVolumenRecepcion"))
    End Sub

    <Fact>
    Public Sub RecepcionNuevaSalirVuelveACapturarRecepciones()
        Dim n = Entrar()
        n.Abrir("tanques/adminrecepciones/recepcion_nueva.aspx")
        n.Publicar("BtnSalir", "Salir")
        Assert.Contains("tanques/adminrecepciones/admin_recep.aspx", n.Url)
    End Sub

    <Fact>
    Public Sub DocumentoSeCapturaYConMasDel10PorCientoPideConfirmar()
        Dim n = Entrar()
        Dim v = Volumen()
        ' The first document equals the received volume, so no warning appears. The second
        ' document brings the documented total to twice the received volume.
        Dim Num = Agrupar(n, Registrar(n, Date.Today.AddHours(8), v))
        Capturar(n, Num)
        AgregarDocumento(n, "7001", v)
        Assert.DoesNotContain("10% de diferencia", n.Html)
        Fila(n.Html, "DatosDocumentos", "7001")
        ' A second document doubles the documented volume: the page asks first, and adds it on "OK".
        AgregarDocumento(n, "7002", v)
        ' The page stops at the warning and does not add the row yet. Posting hid_f=1 with the
        ' same form repeats the request as confirmed, and then both documents appear.
        Assert.Contains("10% de diferencia", n.Html)
        Assert.False(Filas(n.Html, "DatosDocumentos").Any(Function(f) Celdas(f).Contains("7002")))
        n.Publicar("hid_f", "1")
        Fila(n.Html, "DatosDocumentos", "7002")
        ' Both documents carry the same volume text, so exactly two rows match it.
        Assert.Equal(2, Filas(n.Html, "DatosDocumentos").Where(Function(f) Celdas(f).Contains(Texto(v))).Count())
    End Sub

    <Fact>
    Public Sub DocumentoSeEliminaTrasConfirmar()
        Dim n = Entrar()
        Dim v = Volumen()
        Capturar(n, Agrupar(n, Registrar(n, Date.Today.AddHours(9), v)))
        AgregarDocumento(n, "7101", v)
        ' Clicking X only asks for confirmation, and the row stays until hid_f=1 confirms the
        ' deletion.
        Pulsar(n, Fila(n.Html, "DatosDocumentos", "7101"))
        Assert.Contains("Esta Seguro de Eliminar este Detalle de Documento?", n.Html)
        Fila(n.Html, "DatosDocumentos", "7101")
        n.Publicar("hid_f", "1")
        Assert.False(Filas(n.Html, "DatosDocumentos").Any(Function(f) Celdas(f).Contains("7101")))
    End Sub

    <Fact>
    Public Sub FinalizarVuelveConMensajeYLaRecepcionQuedaListaParaEnviarse()
        Dim n = Entrar()
        Dim v = Volumen()
        Dim Num = Agrupar(n, Registrar(n, Date.Today.AddHours(10), v))
        ' The color #009900 marks a finished row: it is absent before finishing and present after.
        Assert.DoesNotContain("#009900", Fila(n.Html, "DatosRecepcionesCompletas", Num))
        Capturar(n, Num)
        AgregarDocumento(n, "7201", v)
        n.Publicar("BtnFinalizarDocumentacion", "Finalizar Documentacion")
        Assert.Contains("admin_recep.aspx?mensaje=1", n.Url)
        Assert.Contains("Se Finalizo de Capturar esta Recepcion", n.Html)
        Assert.Contains("#009900", Fila(n.Html, "DatosRecepcionesCompletas", Num))
    End Sub

    <Fact>
    Public Sub RecepcionPendienteSeEliminaSoloTrasConfirmar()
        Dim n = Entrar()
        Dim Num = Registrar(n, Date.Today.AddHours(11), Volumen())
        ' The first click only shows the question. Reopening the page drops it and the row
        ' remains, so deletion needs the click and hid_f=1 on the same page.
        Pulsar(n, Fila(n.Html, "DatosRecepciones", Num))
        Assert.Contains("Esta Seguro de Eliminar esta Recepcion?", n.Html)
        n.Abrir("tanques/adminrecepciones/admin_recep.aspx")
        Pulsar(n, Fila(n.Html, "DatosRecepciones", Num))
        n.Publicar("hid_f", "1")
        Assert.EndsWith("admin_recep.aspx", n.Url)
        Assert.DoesNotContain(Filas(n.Html, "DatosRecepciones").Select(Function(f) Celdas(f)(0)), Function(c) c = Num)
    End Sub

    <Fact>
    Public Sub EliminarRecepcionDevuelveSusDescargasAPendientes()
        Dim n = Entrar()
        Dim r = Registrar(n, Date.Today.AddHours(12), Volumen())
        Dim Num = Agrupar(n, r)
        ' Confirming deletion of a grouped reception removes the group's row and puts its
        ' unloading r back among the pending ones.
        Pulsar(n, Fila(n.Html, "DatosRecepcionesCompletas", Num))
        n.Publicar("hid_f", "1")
        Fila(n.Html, "DatosRecepciones", r)
        Assert.DoesNotContain(Filas(n.Html, "DatosRecepcionesCompletas").Select(Function(f) Celdas(f)(0)), Function(c) c = Num)
    End Sub

    <Fact>
    Public Sub ListaPorFechaAbreLaElegidaConAnteriorYSiguiente()
        Dim n = Entrar()
        ' Three receptions on a day of their own, an hour apart.
        Dim Dia = New Date(2040, 1, 1).AddDays(Random.Shared.Next(0, 5000)).AddHours(10)
        ' The day is chosen at random from 5000 days after a fixed start, so this test's rows
        ' rarely share a day with another run's.
        Dim v = {Volumen(), Volumen(), Volumen()}
        Dim r = Enumerable.Range(0, 3).Select(Function(i) Registrar(n, Dia.AddHours(i), v(i))).ToList()
        ' Grouping writes the reception's own row (TipoRegistro '0'), which the list leaves out.
        Agrupar(n, r(0), r(1))
        ' The third reception is still pending, yet it is listed, so three data rows are expected.
        n.Abrir("tanques/recepciones/listar_recepciones.aspx")
        Assert.Contains("document.forma.CFechaInicial.focus()", n.Html)
        n.Publicar("CFechaInicial", Dia.ToString("dd/MM/yyyy", Inv), "CHoraInicial", "0000", "CFechaFinal", Dia.ToString("dd/MM/yyyy", Inv), "CHoraFinal", "2359", "BtnBuscar", "Buscar")
        ' The list hides the reception number: its rows are told apart by their volumes.
        Dim t = v.Select(Function(x) Texto(x)).ToList()
        ' Rows with more than three cells are the data rows plus header and footer. Skip(1) and
        ' SkipLast(1) drop those two, leaving the volumes in cell 3 in time order.
        Assert.Equal(t, Filas(n.Html, "DatosRecepciones").Select(Function(f) Celdas(f)).Where(Function(c) c.Count > 3).Skip(1).SkipLast(1).Select(Function(c) c(3)).ToList())
        Dim Elegir = Etiqueta(Fila(n.Html, "DatosRecepciones", t(1)), "submit")
        ' Choosing the middle row opens its viewer. LVolumenRecepcion shows three decimals with no
        ' separator, for example "1234.500".
        n.Publicar(Navegador.Atributo(Elegir, "name"), Navegador.Atributo(Elegir, "value"))
        Assert.Contains("recepcion.aspx?NumRecepcion=" & r(1), n.Url)
        Assert.Equal(v(1).ToString("0.000", Inv), Etiquetado(n.Html, "LVolumenRecepcion"))
        ' These are image buttons, so posting name.x and name.y coordinates is how the form
        ' reports their click. Siguiente moves to the next reception in time, and Atras twice
        ' returns to the first.
        n.Publicar("BtnSiguiente.x", "5", "BtnSiguiente.y", "5")
        Assert.Equal(v(2).ToString("0.000", Inv), Etiquetado(n.Html, "LVolumenRecepcion"))
        n.Publicar("BtnAtras.x", "5", "BtnAtras.y", "5")
        n.Publicar("BtnAtras.x", "5", "BtnAtras.y", "5")
        Assert.Equal(v(0).ToString("0.000", Inv), Etiquetado(n.Html, "LVolumenRecepcion"))
    End Sub

    ' recepcion_default shows the chart picture of the SAT files folder, by its path from the site root.
    <Fact>
    Public Sub RecepcionDefaultMuestraLaGrafica()
        Dim n As New Navegador()
        n.Abrir("tanques/recepciones/recepcion_default.aspx")
        Assert.Contains("<img id=""Imagen"" src=""/covesR/archivos/grafica5.jpg""", n.Html)
    End Sub

    <Fact>
    Public Sub VerRecepcionMuestraSusDescargasYDocumentos()
        Dim n = Entrar()
        Dim v1 = Volumen(), v2 = Volumen()
        ' Two unloadings are grouped, and a single document covers their combined volume.
        Dim Num = Agrupar(n, Registrar(n, Date.Today.AddHours(13), v1), Registrar(n, Date.Today.AddHours(14), v2))
        Capturar(n, Num)
        AgregarDocumento(n, "7301", v1 + v2)
        n.Abrir("dispensarios/ver_recepcion.aspx?NumRecepcion=" & Num)
        ' Here both totals use N2 format, unlike admin_recepcion's three decimals. In the
        ' unloadings grid cell 1 is the tank description; in the documents grid cell 5 is the
        ' vehicle key.
        Assert.Equal(Texto(v1 + v2), Etiquetado(n.Html, "LVolumenRecepcion"))
        Assert.Equal(Texto(v1 + v2), Etiquetado(n.Html, "LVolumenDocumentado"))
        Assert.Equal("MAGNA", Etiquetado(n.Html, "LProducto"))
        Assert.Equal("TANQUE RECEPCIONES", Celdas(Fila(n.Html, "DatosRecepciones", Texto(v2)))(1))
        Assert.Equal("PIPA1", Celdas(Fila(n.Html, "DatosDocumentos", "7301"))(5))
    End Sub
End Class
