Imports System.Text.RegularExpressions

' Event viewer, event detail and file browser.
Public Class VisorTests
    ''' <summary>
    ''' COVES_RUN, or /tmp/coves-run when unset, is the root under which the event log and the
    ''' default files folder live.
    ''' </summary>
    Private Shared ReadOnly Run As String = If(Environment.GetEnvironmentVariable("COVES_RUN"), "/tmp/coves-run")

    ' Writes an entry to the host's event log with EventLog.WriteEntry (Mono's local log, as the station service would).
    Private Shared Sub EscribirSuceso(ByVal Log As String, ByVal Origen As String, ByVal Texto As String)
        ' Builds a C# snippet for the csharp tool. It registers the source in the given log when
        ' the source does not exist yet, then writes a Warning with event id 7.
        Dim Codigo = "if (!System.Diagnostics.EventLog.SourceExists(""" & Origen & """)) System.Diagnostics.EventLog.CreateEventSource(""" & Origen & """, """ & Log & """); " &
                     "System.Diagnostics.EventLog.WriteEntry(""" & Origen & """, """ & Texto & """, System.Diagnostics.EventLogEntryType.Warning, 7);"
        Dim Inicio As New ProcessStartInfo("csharp", New String() {"-e", Codigo})
        ' Points Mono's local event log at Run/eventlog, where each entry is stored as a numbered
        ' .log file that SucesoPasaAlSiguiente reads back.
        Inicio.Environment("MONO_EVENTLOG_TYPE") = "local:" & Run & "/eventlog"
        Using p = Process.Start(Inicio)
            p.WaitForExit()
            ' A non-zero exit means the snippet failed and nothing was written.
            Assert.Equal(0, p.ExitCode)
        End Using
    End Sub

    <Fact>
    Public Sub VisorListaAmbosLogsYAbreUnSuceso()
        ' An eight-character marker so that the texts matched below belong to this run.
        Dim Marca = Guid.NewGuid().ToString("N").Substring(0, 8)
        EscribirSuceso("Application", "COVESAPP", "aplicacion " & Marca)
        EscribirSuceso("Security", "COVESSEG", "seguridad " & Marca)
        Dim n As New Navegador()
        n.Entrar()
        n.Abrir("gasolinera/visor/visor_sucesos.aspx")
        ' By default the viewer lists the Application log only.
        Assert.Contains(">COVESAPP<", n.Html)
        Assert.DoesNotContain(">COVESSEG<", n.Html)
        ' Plays the autopostback of the radio list's second item, which switches the viewer to the
        ' Security log.
        n.Publicar("__EVENTTARGET", "RadioTipoSuceso$1", "RadioTipoSuceso", "2")
        Assert.Contains(">COVESSEG<", n.Html)
        ' The date range leaves out entries outside it.
        n.Publicar("CFechaInicial", "01/01/2020", "CFechaFinal", "02/01/2020", "BtnBuscar", "Buscar")
        Assert.DoesNotContain(">COVESSEG<", n.Html)
        n.Publicar("CFechaInicial", Date.Now.ToString("dd/MM/yyyy"), "CFechaFinal", Date.Now.AddDays(1).ToString("dd/MM/yyyy"), "BtnBuscar", "Buscar")
        ' Takes the first postback link in the grid and posts it; the reply then holds a
        ' suceso.aspx link with the entry's id.
        Dim Boton = Regex.Match(n.Html, "__doPostBack\(&#39;([^&]+)&#39;").Groups(1).Value
        n.Publicar("__EVENTTARGET", Boton)
        Dim Abre = Regex.Match(n.Html, "suceso\.aspx\?TipoSuceso=2&IDSuceso=(\d+)")
        Assert.True(Abre.Success, n.Html)
        n.Abrir("gasolinera/visor/suceso.aspx?TipoSuceso=2&IDSuceso=" & Abre.Groups(1).Value)
        Assert.Contains("seguridad " & Marca, n.Html)
    End Sub

    <Fact>
    Public Sub SucesoPasaAlSiguiente()
        Dim Marca = Guid.NewGuid().ToString("N").Substring(0, 8)
        EscribirSuceso("Application", "COVESAPP", "uno " & Marca)
        EscribirSuceso("Application", "COVESAPP", "dos " & Marca)
        ' The highest file number in the Application folder is the "dos" entry, so Indice - 1 is
        ' "uno". This holds only when nothing else writes between the two calls above.
        Dim Indice = Directory.GetFiles(Path.Combine(Run, "eventlog", "Application"), "*.log").Select(Function(f) CInt(Path.GetFileNameWithoutExtension(f))).Max()
        Dim n As New Navegador()
        n.Abrir("gasolinera/visor/suceso.aspx?TipoSuceso=1&IDSuceso=" & (Indice - 1))
        Assert.Contains("uno " & Marca, n.Html)
        ' BtnArriba moves from "uno" to the entry with the next index.
        n.Publicar("BtnArriba.x", "5", "BtnArriba.y", "5")
        Assert.Contains("dos " & Marca, n.Html)
    End Sub

    <Fact>
    Public Sub VerArchivosRecorreLaCarpetaSatYUnaSubcarpeta()
        ' COVES_ARCHIVOS, or Run/controlvolumetrico, with a random subfolder so that runs do not
        ' see each other's files.
        Dim Carpeta = Path.Combine(If(Environment.GetEnvironmentVariable("COVES_ARCHIVOS"), Path.Combine(Run, "controlvolumetrico")), "prueba" & Guid.NewGuid().ToString("N").Substring(0, 6))
        Directory.CreateDirectory(Path.Combine(Carpeta, "sub"))
        File.WriteAllText(Path.Combine(Carpeta, "E1VTA.txt"), "venta")
        File.WriteAllText(Path.Combine(Carpeta, "E1REC.txt"), "recepcion")
        File.WriteAllText(Path.Combine(Carpeta, "sub", "E1EXI.txt"), "existencia")
        Dim n As New Navegador()
        ' Only a signed-in user browses the folders.
        n.Abrir("verarchivos/verarchivos.aspx?Path=/covesR/archivos/")
        ' Without a signed-in user the page redirects, and Redireccion keeps where it pointed.
        Assert.Contains("coves.aspx?session=1", n.Redireccion)
        n.Entrar()
        n.Abrir("verarchivos/verarchivos.aspx?Path=/covesR/archivos/")
        Dim Liga = Regex.Match(n.Html, "verarchivos\.aspx\?Path=([^']*" & Path.GetFileName(Carpeta) & ")'")
        Assert.True(Liga.Success, n.Html)
        n.Abrir("verarchivos/verarchivos.aspx?Path=" & Liga.Groups(1).Value)
        ' Each file and the subfolder are labelled with their own names, and each opens.
        Dim Archivos = Regex.Matches(n.Html, "href='([^']*)' target=_blank>([^<]*)</a>").ToDictionary(Function(m) m.Groups(2).Value, Function(m) m.Groups(1).Value)
        Assert.Equal({"E1REC.txt", "E1VTA.txt"}, Archivos.Keys.OrderBy(Function(k) k))
        ' A fresh, unsigned browser fetches each file straight from its href, and the body is the
        ' file's text.
        Assert.Equal("venta", New Navegador().Abrir(Archivos("E1VTA.txt")))
        Assert.Equal("recepcion", New Navegador().Abrir(Archivos("E1REC.txt")))
        Liga = Regex.Match(n.Html, "verarchivos\.aspx\?Path=([^']*sub)'>sub</a>")
        Assert.True(Liga.Success, n.Html)
        n.Abrir("verarchivos/verarchivos.aspx?Path=" & Liga.Groups(1).Value)
        Dim Archivo = Regex.Match(n.Html, "href='([^']*)' target=_blank>E1EXI\.txt</a>").Groups(1).Value
        Assert.Equal("existencia", n.Abrir(Archivo))
        ' Going up from the SAT folder reaches the site's folder, which lists it.
        n.Abrir("verarchivos/verarchivos.aspx?Path=/covesR/archivos")
        ' The first Path link on the archivos page is the way up.
        n.Abrir("verarchivos/verarchivos.aspx?Path=" & Regex.Match(n.Html, "verarchivos\.aspx\?Path=([^']*)'").Groups(1).Value)
        Assert.Equal(200, n.Codigo)
        Assert.Contains("'>archivos</a>", n.Html)
    End Sub
End Class
