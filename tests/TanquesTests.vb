Imports System.Text.RegularExpressions

' Tanks and stock: tank list, tank page, new tank, stock readings, stock at a date, deliveries (alarma).
' Run apart from the other classes: the pages show the station's newest reading and delivery, and
' drawing a picture clears the pictures folder.
<CollectionDefinition("Tanques", DisableParallelization:=True)>
Public Class ColeccionTanques
End Class

''' <summary>
''' Puts the class in the collection defined above. Because that collection disables
''' parallelization, these tests never overlap with another class's tests, so the readings and
''' deliveries they insert stay the station's newest while a page reads them.
''' </summary>
<Collection("Tanques")>
Public Class TanquesTests
    ''' <summary>
    ''' One generator is shared by all tests of the class. xUnit runs the tests of one class one
    ''' after another, so the instance is never used from two threads.
    ''' </summary>
    Private Shared ReadOnly Azar As New Random()

    ' A browser signed in as Administrador with tank Numero (MAGNA, 40000 l, bottom 1000 l) created
    ' through tanque_nuevo.aspx; the rows a previous run left for that number go first.
    Private Shared Function ConTanque(ByVal Numero As Integer, ByVal Descripcion As String, Optional ByVal Estado As String = "1") As Navegador
        ' Readings, deliveries and states for the tank number are deleted before the TTanques row
        ' itself. A tank left by an earlier run would make CrearTanque post a repeated number, and
        ' that ends on comunes/error.aspx instead of the list.
        For Each Tabla As String In {"TExistenciasTanques", "TRecepcion", "TEstadosTanques", "TTanques"}
            ' Only the fixed table names are concatenated; the tank number goes in as the @p0
            ' parameter.
            Datos.Ejecutar("Delete From " & Tabla & " Where NumEs = 1 and NumTanque = @p0", Numero)
        Next
        ' Adds a console only when the table is empty, leaving any existing console untouched, so
        ' the list row that ListaTanques checks for CONSOLA has one to show.
        Datos.Ejecutar("If Not Exists (Select * From TControladoresTanques) Insert Into TControladoresTanques (NumEs, Descripcion, Puerto, Velocidad, Paridad, BitsDatos, BitsStop, TimeOutTx, TimeOutRx, TipoConsolaTT) Values (1, 'CONSOLA 1', 'COM1', 9600, 'N', 8, 1, 1000, 1000, 1)")
        Dim n As New Navegador()
        n.Entrar()
        CrearTanque(n, Numero, Descripcion, Estado)
        ' A saved tank redirects to the list, so a failed create stops here rather than in the
        ' test.
        Assert.EndsWith("listar_tanques.aspx", n.Url)
        Return n
    End Function

    ''' <summary>
    ''' Capacity 40000 and bottom 1000 give the usable 39000 that the 'Alta' log entry in
    ''' CreaTanqueYRechazaUnNumeroRepetido must show (40000 - 1000 = 39000). The same number is sent
    ''' as both the tank number and the CNumTanqueVeederRoot field.
    ''' </summary>
    Private Shared Sub CrearTanque(ByVal n As Navegador, ByVal Numero As Integer, ByVal Descripcion As String, ByVal Estado As String)
        n.Abrir("tanques/admintanques/tanque_nuevo.aspx")
        n.Publicar("CNumEs", "1", "CNumTanque", Numero.ToString(), "CNumTanqueVeederRoot", Numero.ToString(), "CDescripcion", Descripcion,
                   "CProducto", "1", "CEstadoTanque", Estado, "CCapacidad", "40000", "CVolumenFondaje", "1000", "CVolumenMinimo", "2000", "BtnAceptar", "Aceptar")
    End Sub

    ' The jpeg a picture's URL points at.
    Private Shared Sub EsImagen(ByVal Url As String)
        Using c As New HttpClient()
            ' Picture URLs are site-rooted paths such as /covesR/temporales/..., so they are
            ' resolved against Navegador.Base.
            Dim r = c.GetAsync(New Uri(New Uri(Navegador.Base), Url)).Result
            Assert.Equal(200, CInt(r.StatusCode))
            Dim b = r.Content.ReadAsByteArrayAsync().Result
            ' More than 1000 bytes, starting with the JPEG start-of-image marker. The URL is the
            ' failure message.
            Assert.True(b.Length > 1000 AndAlso b(0) = &HFF AndAlso b(1) = &HD8, Url)
        End Using
    End Sub

    ' The row of tank Numero in the list: its cells and the name of its "Ver" button.
    Private Shared Function Fila(ByVal Html As String, ByVal Numero As Integer) As Match
        ' The number must fill the first cell exactly, so searching for 8 does not match 81. The
        ' lazy match in Singleline mode stops at that row's own </tr>.
        Return Regex.Match(Html, "<tr[^>]*>\s*<td>" & Numero & "</td>(.*?)</tr>", RegexOptions.Singleline)
    End Function

    <Fact>
    Public Sub ListaTanquesMarcaFueraDeOperacionYAbreUnTanque()
        ' State "0" is passed so that the row gets the out-of-operation colour.
        Dim n = ConTanque(81, "LISTA 81", "0")
        Dim f = Fila(n.Html, 81)
        Assert.True(f.Success, n.Html)
        Assert.Contains("<td>LISTA 81</td>", f.Value)
        Assert.Contains("<td>MAGNA</td>", f.Value)
        Assert.Contains("CONSOLA", f.Value)
        ' State 0 (out of operation) is painted red.
        Assert.Matches("(?i)<tr[^>]*background-color:\s*red", f.Value)
        ' The Ver button's name is generated per row, so it is read from this row's HTML and
        ' posted with its value.
        n.Publicar(Regex.Match(f.Value, "name=""([^""]+)""[^>]*value=""Ver""").Groups(1).Value, "Ver")
        Assert.Contains("tanque.aspx?NumTanque=81&NumEs=1", n.Url)
        Assert.Contains("LISTA 81", n.Html)
        Assert.Contains("FUERA DE OPERACION", n.Html)
        n.Abrir("tanques/admintanques/listar_tanques.aspx")
        ' The list's add button leads to the new-tank form.
        n.Publicar("BtnAgregarTanque", "Agregar Tanque")
        Assert.EndsWith("tanque_nuevo.aspx", n.Url)
    End Sub
    <Fact>
    Public Sub ModificaTanqueYSuCambioDeEstadoSaleEnElReporte()
        Dim n = ConTanque(82, "MODIF 82")
        n.Abrir("tanques/admintanques/tanque.aspx?NumTanque=82&NumEs=1")
        Assert.Contains("MODIF 82", n.Html)
        Assert.Contains("OPERANDO", n.Html)
        ' Same state: the description of a state change is not asked, and nothing goes to the report.
        n.Publicar("BtnModificar", "Modificar")
        Assert.DoesNotContain("Desc. Estado Tanque", n.Html)
        ' Changes capacity and description while keeping state OPERANDO, so this save must not
        ' reach the report either.
        n.Publicar("CCapacidad", "45000", "CDescripcion", "MODIF 82 B", "BtnGuardar", "Guardar")
        Assert.EndsWith("listar_tanques.aspx", n.Url)
        Assert.Contains("<td>MODIF 82 B</td>", Fila(n.Html, 82).Value)
        Assert.Contains("45000", Fila(n.Html, 82).Value)
        ' Yesterday to tomorrow, in dd/MM/yyyy, so that today's change falls inside the range.
        Dim Reporte = "tanques/reporte_tanques.aspx?TipoReporte=10&FechaInicial=" & Date.Now.AddDays(-1).ToString("dd/MM/yyyy") & "&FechaFinal=" & Date.Now.AddDays(1).ToString("dd/MM/yyyy")
        n.Abrir(Reporte)
        Assert.Contains("Reporte de Cambio de Estado en Tanques", n.Html)
        Assert.DoesNotContain("MODIF 82 B", n.Html)
        ' A new state asks for its description, which the report shows with the tank.
        Dim Motivo = "MANT" & Azar.Next(100000, 999999)
        n.Abrir("tanques/admintanques/tanque.aspx?NumTanque=82&NumEs=1")
        n.Publicar("BtnModificar", "Modificar")
        ' Posting the dropdown as __EVENTTARGET plays its autopostback, which is what brings up
        ' the state-description field before saving.
        n.Publicar("__EVENTTARGET", "CEstadoTanque", "CEstadoTanque", "2")
        Assert.Contains("Desc. Estado Tanque", n.Html)
        n.Publicar("CDescripcionEstadoTanque", Motivo, "BtnGuardar", "Guardar")
        Assert.EndsWith("listar_tanques.aspx", n.Url)
        ' The list shows the new state, 2, in the cell after the tank number.
        Assert.Matches("<td>82</td>\s*<td>2</td>", n.Html)
        n.Abrir(Reporte)
        ' Without Singleline, . does not cross a newline, so the reason, product and description
        ' must share one line of the report.
        Assert.Matches(Motivo & "</td>.*MAGNA</td>\s*<td>MODIF 82 B</td>", n.Html)
        ' Salir goes back to the list.
        n.Abrir("tanques/admintanques/tanque.aspx?NumTanque=82&NumEs=1")
        n.Publicar("BtnSalir", "Salir")
        Assert.EndsWith("listar_tanques.aspx", n.Url)
    End Sub

    <Fact>
    Public Sub CreaTanqueYRechazaUnNumeroRepetido()
        Dim n = ConTanque(83, "NUEVO 83")
        Assert.Contains("<td>NUEVO 83</td>", Fila(n.Html, 83).Value)
        ' Each run of the test adds a new 'Alta' entry for tank 83, so Top 1 by descending Folio
        ' takes the one just written.
        Assert.Contains(" CapTot40000 CapUti39000 CapFon1000 ", CStr(Datos.Ejecutar("Select Top 1 Descripcion From TBitacoraCoves Where NumEs = 1 and NumTanque = 83 and Descripcion Like 'Alta%' Order By Folio Desc")))
        ' Same number 83 again: the page rejects it and the first tank stays unchanged.
        CrearTanque(n, 83, "OTRO 83", "1")
        Assert.Contains("comunes/error.aspx", n.Url)
        n.Abrir("tanques/admintanques/listar_tanques.aspx")
        Assert.Contains("<td>NUEVO 83</td>", Fila(n.Html, 83).Value)
        Assert.DoesNotContain("OTRO 83", n.Html)
    End Sub
    <Fact>
    Public Sub RecorreLasExistenciasConElDibujoDeLosTanques()
        Dim n = ConTanque(84, "EXIST 84")
        ' Two readings, the newest of the station (as the station service writes them).
        Datos.Ejecutar("Insert Into TExistenciasTanques (NumEs, NumTanque, VolumenTotal, Temperatura, Fecha) Values (1, 84, 15000, 21.5, @p0)", New Date(2099, 1, 1, 10, 0, 0))
        Datos.Ejecutar("Insert Into TExistenciasTanques (NumEs, NumTanque, VolumenTotal, Temperatura, Fecha) Values (1, 84, 17000, 22, @p0)", New Date(2099, 1, 1, 11, 0, 0))
        n.Abrir("tanques/existencias/existencia.aspx")
        Assert.Matches("LHoraExistencia[^>]*>01/01/2099 11:00", n.Html)
        ' The picture's file name starts with existencia84_, which ties it to tank 84.
        Dim Imagen = Regex.Match(n.Html, "<img src=""(/covesR/temporales/graficos/existencia84_[^""]+)""")
        Assert.True(Imagen.Success, n.Html)
        EsImagen(Imagen.Groups(1).Value)
        ' On the newest reading there is no Next button.
        Assert.DoesNotContain("name=""BtnSiguiente""", n.Html)
        ' Image buttons post their click coordinates as .x and .y, and that pair is what the page
        ' takes as the click.
        n.Publicar("BtnAtras.x", "5", "BtnAtras.y", "5")
        Assert.Matches("LHoraExistencia[^>]*>01/01/2099 10:00", n.Html)
        EsImagen(Regex.Match(n.Html, "<img src=""(/covesR/temporales/graficos/existencia84_[^""]+)""").Groups(1).Value)
        n.Publicar("BtnSiguiente.x", "5", "BtnSiguiente.y", "5")
        Assert.Matches("LHoraExistencia[^>]*>01/01/2099 11:00", n.Html)
    End Sub

    <Fact>
    Public Sub ExistenciaAUnaFechaTomaLaLecturaMasCercana()
        Dim n = ConTanque(85, "FECHA 85")
        Datos.Ejecutar("Insert Into TExistenciasTanques (NumEs, NumTanque, VolumenTotal, Temperatura, Fecha) Values (1, 85, 12345.5, 20, @p0)", New Date(2091, 3, 5, 8, 0, 0))
        Datos.Ejecutar("Insert Into TExistenciasTanques (NumEs, NumTanque, VolumenTotal, Temperatura, Fecha) Values (1, 85, 23456.25, 20, @p0)", New Date(2091, 3, 5, 9, 0, 0))
        n.Abrir("tanques/existencias/existencia_auna_fecha.aspx")
        ' 08:20 is 20 minutes from the 08:00 reading and 40 from 09:00, so 08:00 is chosen. At
        ' 08:40 the distances swap and 09:00 wins. Volumes show three decimals.
        n.Publicar("CFecha", "05/03/2091", "CHora", "0820", "BtnBuscar", "Buscar")
        Assert.Matches("2091-03-05 08:00</td><td>MAGNA</td><td>\s*12345\.500</td>", n.Html)
        n.Publicar("CFecha", "05/03/2091", "CHora", "0840", "BtnBuscar", "Buscar")
        Assert.Matches("2091-03-05 09:00</td><td>MAGNA</td><td>\s*23456\.250</td>", n.Html)
    End Sub

    <Fact>
    Public Sub RecorreLasRecepcionesEnAlarmaConAmbosDibujos()
        Dim n = ConTanque(86, "RECEP 86")
        ' @p2 fills both the received and the documented volume; @p3 fills both the delivery date
        ' and the document date.
        Dim Insertar = "Insert Into TRecepcion (NumEs, NumTanque, TipoRegistro, VolumenInicial, VolumenFinal, VolumenRecepcion, TemperaturaFinal, FechaRecepcion, " &
                       "TerminalAlmacenamiento, TipoDocumento, FechaDocumento, FolioDocumento, VolumenDocumentado) Values (1, 86, 'DR', @p0, @p1, @p2, 21, @p3, 7, 'FA', @p3, @p4, @p2)"
        ' 5000 + 10000 = 15000, and the second delivery starts from that 15000 and ends at 35000.
        Datos.Ejecutar(Insertar, 5000, 15000, 10000, New Date(2092, 2, 1, 9, 0, 0), 860001)
        Datos.Ejecutar(Insertar, 15000, 35000, 20000, New Date(2092, 2, 2, 9, 0, 0), 860002)
        n.Abrir("tanques/alarmas/alarma.aspx")
        ' The page opens on the newest delivery, folio 860002.
        Assert.Contains(">860002<", n.Html)
        Assert.Contains(">RECEP 86<", n.Html)
        Assert.DoesNotContain("name=""BtnSiguiente""", n.Html)
        For Each Nombre As String In {"ImgVolumenInicial", "ImgVolumenFinal"}
            EsImagen(Regex.Match(n.Html, "<img id=""" & Nombre & """ src=""([^""]+)""").Groups(1).Value)
        Next
        n.Publicar("BtnAtras.x", "5", "BtnAtras.y", "5")
        Assert.Contains(">860001<", n.Html)
        EsImagen(Regex.Match(n.Html, "<img id=""ImgVolumenFinal"" src=""([^""]+)""").Groups(1).Value)
        n.Publicar("BtnSiguiente.x", "5", "BtnSiguiente.y", "5")
        Assert.Contains(">860002<", n.Html)
    End Sub
End Class
