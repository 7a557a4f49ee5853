Imports System.Text.RegularExpressions

' Station administration: the station and its configuration, tank-gauge consoles, printers, the activation
' console and sqlsat.
Public Class EstacionTests
    ''' <summary>
    ''' Shared source of random station numbers and option values.
    ''' </summary>
    Private Shared ReadOnly Azar As New Random()

    ' The __doPostBack target of the link Accion in the grid row that shows Texto.
    Friend Shared Function Enlace(ByVal Html As String, ByVal Texto As String, ByVal Accion As String) As String
        ' Every row is checked in page order, and the first one that holds Texto and a matching
        ' link wins. Unlike the helper in DispensariosTests, this one needs the &#39; encoding and
        ' an empty event argument, and it throws rather than returning Nothing.
        For Each Fila As Match In Regex.Matches(Html, "<tr[^>]*>(?:(?!</tr>).)*</tr>", RegexOptions.Singleline)
            Dim m = Regex.Match(Fila.Value, "__doPostBack\(&#39;([^&]+)&#39;,&#39;&#39;\)""[^>]*>" & Accion & "<")
            If Fila.Value.Contains(Texto) AndAlso m.Success Then Return m.Groups(1).Value
        Next
        Throw New Xunit.Sdk.XunitException("no " & Accion & " link in the row of " & Texto)
    End Function

    Friend Shared Function Etiqueta(ByVal Html As String, ByVal Id As String) As String
        ' Returns the element's text up to the first "<". When the id is absent the failed match
        ' yields an empty string.
        Return Regex.Match(Html, "id=""" & Id & """[^>]*>([^<]*)<").Groups(1).Value
    End Function

    Private Shared Function Marca() As String
        ' Gives "P" plus eight uppercase hex digits of a new GUID, such as P1A2B3C4D, so every run
        ' and test gets names of its own.
        Return "P" & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpperInvariant()
    End Function

    ' Adds a station through alta_estacion, which then shows it; returns its number.
    Private Shared Function AltaEstacion(ByVal n As Navegador, ByVal Nombre As String) As String
        ' The station number is random between 1000 and 999998. State 19 is shown back as NUEVO
        ' LEON.
        Dim NumEs = Azar.Next(1000, 999999).ToString()
        n.Abrir("gasolinera/estaciondeservicio/alta_estacion.aspx")
        n.Publicar("CNumEs", NumEs, "CRazonSocial", Nombre, "CSiglas", "ES" & NumEs, "CDireccion", "AV UNO 1", "CCiudad", "MONTERREY",
                   "CColonia", "CENTRO", "CEstado", "19", "CCodigoPostal", "64000", "CRFC", "XAXX010101000", "CTelefono", "8100000000",
                   "CFax", "8100000001", "CIVA", "16", "CClavePemex", "123", "BtnGuardar", "Guardar")
        ' Saving opens the new station's detail page, whose URL ends with its number.
        Assert.EndsWith("estacionservicio.aspx?NumEs=" & NumEs, n.Url)
        Return NumEs
    End Function

    <Fact>
    Public Sub EstacionSeDaDeAltaSeVeYSeModifica()
        Dim n As New Navegador()
        n.Entrar()
        Dim Nombre = "ESTACION " & Marca()
        Dim NumEs = AltaEstacion(n, Nombre)
        Assert.Equal(Nombre, Etiqueta(n.Html, "LRazonSocial"))
        Assert.Equal("NUEVO LEON", Etiqueta(n.Html, "LEstado"))
        ' No timeout was posted, so the station shows the 30-second value.
        Assert.Equal("30 Segundos", Etiqueta(n.Html, "LTimeOutImpresion"))
        n.Publicar("BtnModificar", "Modificar")
        ' The edit form is posted with a new city and a print timeout of 45.
        n.Publicar("CCiudad", "GUADALUPE", "CTimeOutImpresion", "45", "BtnGuardar", "Guardar")
        Assert.Equal("GUADALUPE", Etiqueta(n.Html, "LCiudad"))
        Assert.Equal("45 Segundos", Etiqueta(n.Html, "LTimeOutImpresion"))
        Assert.Equal(NumEs, Etiqueta(n.Html, "LNumEs"))
    End Sub

    ' configuracion and autoservicio_visual take the first station row, which SQL Server reads in key order.
    <Fact>
    Public Sub LaPrimeraEstacionSigueSiendoLaUnoTrasGuardarla()
        Dim n As New Navegador()
        n.Entrar()
        ' A station with a higher number is added first, so station 1 has another row after it.
        AltaEstacion(n, "ESTACION " & Marca())
        n.Abrir("gasolinera/estaciondeservicio/estacionservicio.aspx?NumEs=1")
        n.Publicar("BtnModificar", "Modificar")
        n.Publicar("BtnGuardar", "Guardar")
        ' Saving station 1 again keeps its number 1.
        Assert.Equal("1", Etiqueta(n.Html, "LNumEs"))
        n.Abrir("gasolinera/estaciondeservicio/configuracion.aspx")
        Assert.Equal(CStr(Datos.Ejecutar("Select RazonSocial From TEstaciones Where NumEs = 1")), Etiqueta(n.Html, "LRazonSocialEs"))
        ' The self-service board lists station 1's self-service positions.
        DispensariosTests.Posicion(80, 3, 1, 0)
        ' The self-service board shows the position that Posicion put in mode 3.
        Assert.Contains("CNumPosCarga.value=80;", DispensariosTests.Autoservicio().Html)
    End Sub

    <Fact>
    Public Sub ConfiguracionCambiaUnValorYUnaOpcionDeLaEstacion()
        Dim n As New Navegador()
        n.Entrar()
        n.Abrir("gasolinera/estaciondeservicio/configuracion.aspx")
        ' Random value from 10 to 98, so the change is visible against the previous run's value.
        Dim Dias = Azar.Next(10, 99).ToString()
        Dim Editar = Enlace(n.Html, "DiasRespaldo", "Modificar")
        n.Publicar("__EVENTTARGET", Editar)
        ' The edit box's name comes from the link's container: everything up to the last "$" plus
        ' txtValor. For example, Grid$ctl05$lnk gives Grid$ctl05$txtValor.
        n.Publicar("__EVENTTARGET", Enlace(n.Html, "DiasRespaldo", "Actualizar"), Editar.Substring(0, Editar.LastIndexOf("$"c) + 1) & "txtValor", Dias)
        Assert.Matches("DiasRespaldo</td><td>\s*<span>" & Dias & "</span>", n.Html)
        ' Option 2 of the station's option string, flipped.
        Const Opcion As String = "Envio de Config. de Tanques y Disp. cada 4 Horas"
        ' Reads the option's current digit so it can be flipped: 1 becomes 0, anything else
        ' becomes 1.
        Dim Antes = Regex.Match(n.Html, Regex.Escape(Opcion) & "</td><td>\s*<span[^>]*>(\d)</span>").Groups(1).Value
        Dim Nuevo = If(Antes = "1", "0", "1")
        Editar = Enlace(n.Html, Opcion, "Modificar")
        n.Publicar("__EVENTTARGET", Editar)
        n.Publicar("__EVENTTARGET", Enlace(n.Html, Opcion, "Actualizar"), Editar.Substring(0, Editar.LastIndexOf("$"c) + 1) & "txtValor", Nuevo)
        ' The page is reopened so the check reads the stored value, not the edit page.
        n.Abrir("gasolinera/estaciondeservicio/configuracion.aspx")
        Assert.Matches(Regex.Escape(Opcion) & "</td><td>\s*<span[^>]*>" & Nuevo & "</span>", n.Html)
        ' A cleared value leaves the option string as long as it was.
        Dim Opciones = CStr(Datos.Ejecutar("Select OpcionesEstacion From TEstaciones Where NumEs = 1"))
        Editar = Enlace(n.Html, Opcion, "Modificar")
        n.Publicar("__EVENTTARGET", Editar)
        n.Publicar("__EVENTTARGET", Enlace(n.Html, Opcion, "Actualizar"), Editar.Substring(0, Editar.LastIndexOf("$"c) + 1) & "txtValor", "")
        ' Only the length is compared, so the option's position in the string is kept.
        Assert.Equal(Opciones.Length, CStr(Datos.Ejecutar("Select OpcionesEstacion From TEstaciones Where NumEs = 1")).Length)
    End Sub

    <Fact>
    Public Sub ConsolaDeTelemedicionSeAgregaModificaYElimina()
        Dim n As New Navegador()
        n.Entrar()
        Dim Nombre = "CONSOLA " & Marca()
        n.Abrir("veeder-root/listar_veeder_roots.aspx")
        n.Publicar("BtnAlta", "Alta")
        ' Port COM3: at 9600 baud.
        n.Publicar("CDescripcion", Nombre, "CPuerto", "COM3:", "CVelocidad", "9600", "BtnGuardar", "Guardar")
        Assert.Contains("listar_veeder_roots.aspx", n.Url)
        Assert.Contains(Nombre, n.Html)
        n.Publicar("__EVENTTARGET", Enlace(n.Html, Nombre, "Modificar"))
        ' Accion=M is the edit mode of the same form.
        Assert.Contains("Accion=M", n.Url)
        ' The stored speed is preselected in the list.
        Assert.Matches("<option selected=""selected"" value=""9600"">", n.Html)
        n.Publicar("CDescripcion", Nombre & " B", "BtnGuardar", "Guardar")
        ' The edited row shows the new description, the port and the speed in order.
        Assert.Matches(Nombre & " B</td><td[^>]*>COM3:</td><td[^>]*>9600<", n.Html)
        n.Publicar("__EVENTTARGET", Enlace(n.Html, Nombre & " B", "Eliminar"))
        Assert.Contains("confirm(", n.Html)
        n.Publicar("hid_f", "1")
        Assert.DoesNotContain(Nombre, n.Html)
    End Sub

    <Fact>
    Public Sub ImpresoraSeAgregaModificaYElimina()
        Dim n As New Navegador()
        n.Entrar()
        Dim Nombre = Marca()
        n.Abrir("gasolinera/impresoras/listar_impresoras.aspx")
        ' Picks the first number from 2 to 100 that station 1 does not list yet.
        Dim Numero = Enumerable.Range(2, 99).First(Function(i) Not n.Html.Contains("<td>" & i & "</td><td>1</td>")).ToString()
        n.Publicar("BtnAlta", "Alta")
        n.Publicar("CNumImpresora", Numero, "CNumEs", "1", "CDescripcion", Nombre, "CTipoImpresora", "1", "CDireccionIP", "10.0.0.9", "CMAC", "AABBCCDDEEFF", "BtnAceptar", "Aceptar")
        Assert.Contains("<td>" & Numero & "</td><td>1</td><td>" & Nombre & "</td><td>10.0.0.9</td>", n.Html)
        ' A printer just added has no connection state of its own: the edit page still opens it.
        n.Publicar("__EVENTTARGET", Enlace(n.Html, Nombre, "Modificar"))
        Assert.Contains("impresora.aspx?NumImpresora=" & Numero, n.Url)
        Assert.Contains("value=""" & Nombre & """", n.Html)
        ' The edit also sets a connection state of 2.
        n.Publicar("CDescripcion", Nombre & "B", "CEstadoConexion", "2", "BtnAceptar", "Aceptar")
        Assert.Contains("<td>" & Nombre & "B</td>", n.Html)
        n.Publicar("__EVENTTARGET", Enlace(n.Html, Nombre & "B", "Eliminar"))
        n.Publicar("hid_f", "1")
        Assert.DoesNotContain(Nombre, n.Html)
    End Sub

    <Fact>
    Public Sub ActivacionEjecutaUnProcedimientoYLoRegistra()
        Dim n As New Navegador()
        n.Entrar()
        n.Abrir("gasolinera/activacion/activacion.aspx")
        ' A known procedure succeeds, and its message is shown in black.
        n.Publicar("CProceso", "FinalizarTurno 0, 0, 0", "BtnEjecutar", "Ejecutar")
        Assert.Matches("color:Black;"">\s*The command\(s\) completed successfully\.", n.Html)
        Dim Nombre = Marca()
        ' An unknown name is run as a procedure, and the error is shown in red with encoded
        ' quotes.
        n.Publicar("CProceso", Nombre, "BtnEjecutar", "Ejecutar")
        Assert.Matches("color:Red;"">\s*Could not find stored procedure &#39;" & Nombre & "&#39;", n.Html)
        ' The day's log file, named with the date as yyyy-MM-dd, records the command and the error
        ' with plain quotes.
        n.Abrir("/radecred/temporales/BitacoraProcesos" & Date.Now.ToString("yyyy-MM-dd") & ".TXT")
        Assert.Contains("Exec " & Nombre, n.Html)
        Assert.Contains("Could not find stored procedure '" & Nombre & "'", n.Html)
    End Sub

    <Fact>
    Public Sub ActivacionNecesitaLaOpcion120()
        Dim n As New Navegador()
        n.Entrar("SAT", "SAT_PASSWORD_PLACEHOLDER")
        n.Abrir("gasolinera/activacion/activacion.aspx")
        ' That user is sent to coves.aspx with mensaje=1 instead of the page.
        Assert.Contains("coves.aspx?mensaje=1", n.Redireccion)
    End Sub

    ' The upload pages of the SQL VELLARO menu frame the sibling application's upload page.
    <Fact>
    Public Sub SubirVellaroEnmarcaLaPaginaDeSubida()
        Dim n As New Navegador()
        n.Entrar()
        For Each Pagina In {"comunes/subir_vellaro0.aspx", "comunes/subir_vellaro1.aspx"}
            n.Abrir(Pagina)
            ' Both pages embed the same upload page of the sibling application.
            Assert.Contains("src=""/radecred/subirarchivo2.aspx""", n.Html)
        Next
    End Sub

    <Fact>
    Public Sub SqlsatConsultaYRechazaLoQueModifica()
        Dim n As New Navegador()
        n.Entrar()
        n.Abrir("comunes/sqlsat.aspx")
        n.Publicar("CSQL", "Select Descripcion From TEstados Where Estado = 19", "BtnExecutar", "Ejecutar")
        ' A SELECT runs and reports its row count.
        Assert.Contains("1 row(s) affected", n.Html)
        Assert.Contains("<td>NUEVO LEON</td>", n.Html)
        n.Publicar("CSQL", "Delete TEstados Where Estado = 19", "BtnExecutar", "Ejecutar")
        ' The refusal names the forbidden word it found.
        Assert.Contains("No esta permitida las Instrucciones con: DELETE", n.Html)
        ' An UPDATE is refused too; a name that only holds a refused word is taken.
        n.Publicar("CSQL", "Update TEstados Set Descripcion = RTrim(Descripcion) + 'X' Where Estado = 4", "BtnExecutar", "Ejecutar")
        Assert.Contains("No esta permitida las Instrucciones con: UPDATE", n.Html)
        ' The row keeps its value, so the refused UPDATE was not run.
        Assert.Equal("CAMPECHE", CStr(Datos.Ejecutar("Select Descripcion From TEstados Where Estado = 4")))
        ' CREATE only appears inside the alias FechaCreate, and the query runs.
        n.Publicar("CSQL", "Select FechaCreate = 1 From TEstados Where Estado = 19", "BtnExecutar", "Ejecutar")
        Assert.Contains("1 row(s) affected", n.Html)
        n.Publicar("CSQL", "Select Descripcion From TEstados Where Estado = 19", "BtnExecutar", "Ejecutar")
        ' The table still answers as before.
        Assert.Contains("<td>NUEVO LEON</td>", n.Html)
    End Sub
End Class

' Jobs that renumber or delete the operating records of the whole database: they run alone, after the
' tests that run in parallel.
<CollectionDefinition("Estacion, depuracion", DisableParallelization:=True)>
Public Class ColeccionDepuracion
End Class

''' <summary>
''' The name must match the CollectionDefinition exactly for these tests to run alone.
''' </summary>
<Collection("Estacion, depuracion")>
Public Class EstacionDepuracionTests
    <Fact>
    Public Sub FolioDeMovimientosYDeRecepcionesSeCambian()
        Dim n As New Navegador()
        n.Entrar()
        For Each Pagina In {"cambiar_folio.aspx", "cambiar_folio_recep.aspx"}
            n.Abrir("gasolinera/cambiarfolio/" & Pagina)
            ' The displayed folio loses its thousands separator and has 1000 added: "1,234" gives
            ' 2234. Both folio pages are handled the same way.
            Dim Folio = (CInt(EstacionTests.Etiqueta(n.Html, "LFolioActual").Replace(",", "")) + 1000).ToString()
            n.Publicar("CNumMov", Folio, "BtnCambiarFolio", "Cambiar Folio")
            Assert.Contains("confirm(", n.Html)
            ' OK to the confirm, after which the page shows the new folio.
            n.Publicar("hid_f", "1")
            Assert.Equal(Folio, EstacionTests.Etiqueta(n.Html, "LFolioActual").Replace(",", ""))
        Next
    End Sub

    <Fact>
    Public Sub FechasCovesSeReinicianAlInicializarLaEstacion()
        Dim n As New Navegador()
        n.Entrar()
        n.Abrir("fechascoves/fechas_coves.aspx")
        Assert.Contains("ULTIMO ARCHIVO DE VENTAS", n.Html)
        n.Abrir("gasolinera/estaciondeservicio/estacionservicio.aspx?NumEs=1")
        n.Publicar("BtnModificar", "Modificar")
        ' Initialising the station resets the dates, so the sales-file date becomes today.
        n.Publicar("BtnInicializarEstacion", "Inicializar Estacion")
        n.Abrir("fechascoves/fechas_coves.aspx")
        Assert.Matches("ULTIMO ARCHIVO DE VENTAS</td><td>" & Date.Now.ToString("yyyy-MM-dd"), n.Html)
    End Sub

    <Fact>
    Public Sub DepuracionInicialDepuraHastaLaFechaDada()
        Dim n As New Navegador()
        n.Entrar()
        n.Abrir("gasolinera/depuracioninicial/depuracion_inicial.aspx")
        Dim Hoy = Date.Now.ToString("dd/MM/yyyy")
        ' Purges up to the current date and time, then returns to the main page with mensaje=1.
        n.Publicar("CFechaFinal", Hoy, "CHoraFinal", Date.Now.ToString("HHmm"), "BtnAceptar", "Aceptar")
        Assert.Contains("coves.aspx?mensaje=1", n.Redireccion)
        n.Abrir("gasolinera/depuracioninicial/depuracion_inicial.aspx")
        ' The start date of the purge page now begins with today's date.
        Assert.StartsWith(Hoy & " ", EstacionTests.Etiqueta(n.Html, "LFechaInicial"))
    End Sub
End Class
