Imports System.Text.RegularExpressions

' Dispensers, load positions and pumps, through their pages as a browser uses them. The rows only the
' station service writes (pump states, sales, applied prices) are put in through Datos. Each test uses
' its own dispenser and position numbers (91-94, 81-89; EstacionTests uses 80).
Public Class DispensariosTests
    ''' <summary>
    ''' Prefix of the dispenser configuration pages. Page names are appended to it before they are
    ''' passed to Navegador.Abrir.
    ''' </summary>
    Private Const Config As String = "gasolinera/configdispensarios/"

    ''' <summary>
    ''' Builds a new Navegador and signs it in, by default as the administrator. Each test gets its
    ''' own signed-in browser this way instead of sharing one.
    ''' </summary>
    Private Shared Function Entrar(Optional ByVal Usuario As String = "Administrador", Optional ByVal Clave As String = "ADMIN_PASSWORD_PLACEHOLDER") As Navegador
        Dim n As New Navegador()
        n.Entrar(Usuario, Clave)
        Return n
    End Function

    ' The __doPostBack target of the link Texto in the grid row that holds Fila.
    Private Shared Function Enlace(ByVal Html As String, ByVal Fila As String, ByVal Texto As String) As String
        ' Only the text from the first match of Fila up to the next "</tr>" is searched. So only
        ' link cells that follow the row's matching text are seen.
        Dim Inicio = Html.IndexOf(Fila)
        ' The row has to be found before Substring runs; a missing row would otherwise give a
        ' negative start.
        Assert.True(Inicio >= 0, Fila & " is not listed")
        Dim Renglon = Html.Substring(Inicio, Html.IndexOf("</tr>", Inicio) - Inicio)
        ' Both a literal quote and the HTML-encoded &#39; are accepted. The target is captured up
        ' to the first quote or ampersand. Returning Nothing when no link matches lets a test
        ' assert that a link is absent, not only present.
        Dim m = Regex.Match(Renglon, "__doPostBack\((?:'|&#39;)([^'&]+)[^>]*>" & Texto & "<")
        Return If(m.Success, m.Groups(1).Value, Nothing)
    End Function

    ''' <summary>
    ''' Removes rows left by earlier runs so the dispenser can be added again under the same number.
    ''' Positions go first, both by their own number and by belonging to the dispenser. Callers that
    ''' add no position pass 0.
    ''' </summary>
    Private Shared Sub Borrar(ByVal NumDispensario As Integer, ByVal NumPosCarga As Integer)
        Datos.Ejecutar("Delete From TPosCarga Where NumEs = 1 and (NumPosCarga = @p0 or NumDispensario = @p1)", NumPosCarga, NumDispensario)
        Datos.Ejecutar("Delete From TDispensarios Where NumEs = 1 and NumDispensario = @p0", NumDispensario)
    End Sub

    Private Shared Sub CrearDispensario(ByVal n As Navegador, ByVal Num As Integer, ByVal Descripcion As String)
        n.Abrir(Config & "alta_dispensario.aspx")
        n.Publicar("CNumDispensario", Num.ToString(), "CDescripcion", Descripcion, "CDireccionIP", "10.0.0." & Num, "CMAC", "00AABBCC00" & Num, "CTipoDisp", "2", "BtnAceptar", "Aceptar")
    End Sub

    ''' <summary>
    ''' The position form needs printer 79, which is created only if missing, so repeated calls and
    ''' runs do not duplicate it.
    ''' </summary>
    Private Shared Sub AgregarPosicion(ByVal n As Navegador, ByVal Disp As Integer, ByVal Pos As Integer, ByVal Descripcion As String)
        Datos.Ejecutar("If Not Exists (Select * From TImpresoras Where NumEs = 1 and NumImpresora = 79) Insert Into TImpresoras (NumEs, NumImpresora, Descripcion) Values (1, 79, 'IMPRESORA 79')")
        n.Abrir(Config & "dispensario.aspx?NumDispensario=" & Disp & "&NumEs=1")
        n.Publicar("BtnAlta", "Agregar Posicion de Carga")
        Assert.Contains("alta_poscarga.aspx", n.Url)
        ' This posts the postback of the product list choosing product 1, as the browser would
        ' when the list changes. The save below is posted on the page this postback returns.
        n.Publicar("__EVENTTARGET", "CProducto1", "CProducto1", "1")
        n.Publicar("CNumPosCarga", Pos.ToString(), "CDescripcion", Descripcion, "CNumLadoDisp", "1", "CNumManguera1", "1", "CNumImpresora", "79", "BtnAceptar", "Aceptar")
    End Sub

    ' A load position as the station service leaves it.
    Friend Shared Sub Posicion(ByVal Pos As Integer, ByVal Modo As Integer, ByVal Estado As Integer, ByVal Prepago As Decimal)
        ' The row is deleted and inserted again, so the position holds exactly the given mode,
        ' state and prepayment whatever a previous run left. Modo goes into both ModoOperacion and
        ' ModoActual. The amount is fixed at 123.45 and the volume at 5.5. "BOMBA PRUEBA n" is the
        ' text that Bomba searches for.
        Datos.Ejecutar("Delete From TPosCarga Where NumEs = 1 and NumPosCarga = @p0", Pos)
        Datos.Ejecutar("Insert Into TPosCarga (NumEs, NumPosCarga, Descripcion, ModoOperacion, ModoActual, EstadoActual, Producto, Producto1, NumManguera1, Monto, Volumen, Prepago) " &
                       "Values (1, @p0, @p1, @p2, @p2, @p3, 1, 1, 1, 123.45, 5.5, @p4)", Pos, "BOMBA PRUEBA " & Pos, Modo, Estado, Prepago)
    End Sub

    <Fact>
    Public Sub AltaDeDispensarioApareceEnLaLista()
        Borrar(91, 0)
        Dim n = Entrar()
        CrearDispensario(n, 91, "DISP PRUEBA 91")
        Assert.Contains("listar_dispensarios.aspx", n.Url)
        Assert.Contains("DISP PRUEBA 91", n.Html)
        Assert.Equal("DISP PRUEBA 91", CStr(Datos.Ejecutar("Select Descripcion From TDispensarios Where NumEs = 1 and NumDispensario = 91")))
        ' A dispenser without positions shows a delete link. Compare the check at the end of
        ' AgregarYModificarPosicionDeCarga.
        Assert.NotNull(Enlace(n.Html, "DISP PRUEBA 91", "Eliminar"))
    End Sub

    <Fact>
    Public Sub ModificarDispensario()
        Borrar(92, 0)
        Dim n = Entrar()
        CrearDispensario(n, 92, "DISP PRUEBA 92")
        ' Clicking a grid link means posting its target as __EVENTTARGET, as the page's
        ' __doPostBack script does.
        n.Publicar("__EVENTTARGET", Enlace(n.Html, "DISP PRUEBA 92", "Modificar"))
        Assert.Contains("dispensario.aspx?NumDispensario=92", n.Url)
        n.Publicar("CDescripcion", "DISP CAMBIADO 92", "BtnAceptar", "Aceptar")
        Assert.Contains("listar_dispensarios.aspx", n.Url)
        Assert.Contains("DISP CAMBIADO 92", n.Html)
    End Sub

    <Fact>
    Public Sub AgregarYModificarPosicionDeCarga()
        Borrar(93, 83)
        Dim n = Entrar()
        CrearDispensario(n, 93, "DISP PRUEBA 93")
        AgregarPosicion(n, 93, 83, "POS PRUEBA 83")
        Assert.Contains("dispensario.aspx?NumDispensario=93", n.Url)
        Assert.Contains("POS PRUEBA 83", n.Html)
        ' The row is matched by position, dispenser and product. Hose 1 with product 1 shows that
        ' the product postback was applied before saving.
        Assert.Equal(1, CInt(Datos.Ejecutar("Select NumManguera1 From TPosCarga Where NumEs = 1 and NumPosCarga = 83 and NumDispensario = 93 and Producto1 = 1")))
        n.Publicar("__EVENTTARGET", Enlace(n.Html, "POS PRUEBA 83", "Modificar"))
        Assert.Contains("poscarga.aspx", n.Url)
        n.Publicar("CDescripcion", "POS CAMBIADA 83", "BtnAceptar", "Aceptar")
        Assert.Contains("dispensario.aspx?NumDispensario=93", n.Url)
        Assert.Contains("POS CAMBIADA 83", n.Html)
        ' The list counts the dispenser's positions and offers no delete while it has any.
        n.Abrir(Config & "listar_dispensarios.aspx")
        ' The dispenser's row is still listed, since Enlace asserts that, but it has no delete
        ' link.
        Assert.Null(Enlace(n.Html, "DISP PRUEBA 93", "Eliminar"))
    End Sub

    <Fact>
    Public Sub EliminarPosicionYDispensarioConConfirmacion()
        Borrar(94, 84)
        Dim n = Entrar()
        CrearDispensario(n, 94, "DISP PRUEBA 94")
        AgregarPosicion(n, 94, 84, "POS PRUEBA 84")
        ' A number typed into the dispenser box but not saved does not change the page the delete goes back to.
        n.Publicar("__EVENTTARGET", Enlace(n.Html, "POS PRUEBA 84", "Eliminar"), "CNumDispensario", "95")
        ' The delete does not happen yet: the page renders a confirm script instead.
        Assert.Contains("confirm(", n.Html)
        ' Posting hid_f as "1" is the OK answer to that confirm.
        n.Publicar("hid_f", "1")
        ' The trailing "&" pins the number to exactly 94. That rules out the unsaved 95 typed in
        ' the box, and numbers such as 940.
        Assert.Contains("dispensario.aspx?NumDispensario=94&", n.Url)
        Assert.DoesNotContain("POS PRUEBA 84", n.Html)
        Assert.Equal(0, CInt(Datos.Ejecutar("Select Count(*) From TPosCarga Where NumEs = 1 and NumPosCarga = 84")))
        n.Abrir(Config & "listar_dispensarios.aspx")
        n.Publicar("__EVENTTARGET", Enlace(n.Html, "DISP PRUEBA 94", "Eliminar"))
        Assert.Contains("confirm(", n.Html)
        ' The dispenser is still stored while the confirm is unanswered.
        Assert.Equal(1, CInt(Datos.Ejecutar("Select Count(*) From TDispensarios Where NumEs = 1 and NumDispensario = 94")))
        n.Publicar("hid_f", "1")
        Assert.DoesNotContain("DISP PRUEBA 94", n.Html)
        Assert.Equal(0, CInt(Datos.Ejecutar("Select Count(*) From TDispensarios Where NumEs = 1 and NumDispensario = 94")))
    End Sub

    ' The block of one pump on the state page: its hose and digit images and its state.
    Private Shared Function Bomba(ByVal Html As String, ByVal Pos As Integer) As String
        ' The "<" after the number keeps pump 85 from matching the text of pump 850. A position of
        ' 0 would also mean it is missing.
        Dim Fin = Html.IndexOf("BOMBA PRUEBA " & Pos & "<")
        Assert.True(Fin > 0, "pump " & Pos & " is not shown")
        ' Searching backward from the pump's name finds the nearest table start before it. The cut
        ' then runs to the following "</table><hr>", so the checks see only this pump's block.
        Dim Inicio = Html.LastIndexOf("<table border='1' cellspacing='0' width='75'", Fin)
        Return Html.Substring(Inicio, Html.IndexOf("</table><hr>", Fin) - Inicio)
    End Function

    <Fact>
    Public Sub EstadoDeDispensariosSigueAPosCarga()
        ' Position 85 is set in mode 2 and state 7.
        Posicion(85, 2, 7, 0)
        Dim n = Entrar()
        n.Abrir("dispensarios/estado_dispensarios.aspx")
        Dim b = Bomba(n.Html, 85)
        ' In state 7 the product image carries the state number.
        Assert.Contains("imagenes/Magna7.gif", b)
        ' The position number 85 is drawn as digit images 8G and 5G, 10 pixels wide.
        Assert.Contains("numeros/8G.jpg'><img width='10' src='/covesR/design/imagenes/numeros/5G.jpg", b)
        ' The amount 123.45 is drawn as narrow digit images, here the 3, the decimal point and the
        ' 4.
        Assert.Contains("numeros/3.jpg'><img width='5' src='/covesR/design/imagenes/numeros/Punto.jpg'><img width='5' src='/covesR/design/imagenes/numeros/4.jpg", b)
        Assert.Contains("DESPACHANDO", b)
        ' The station service ending the sale is simulated: state 8, amount 0.
        Datos.Ejecutar("Update TPosCarga Set EstadoActual = 8, Monto = 0 Where NumEs = 1 and NumPosCarga = 85")
        ' An image button is clicked by posting its name with .x and .y click coordinates, as
        ' browsers do.
        n.Publicar("BtnActualizar.x", "3", "BtnActualizar.y", "3")
        b = Bomba(n.Html, 85)
        ' In state 8 the image is the one numbered 1 and the text changes to FIN DE DESPACHO.
        Assert.Contains("imagenes/Magna1.gif", b)
        Assert.Contains("FIN DE DESPACHO", b)
    End Sub

    <Fact>
    Public Sub CambiarModoDeUnaPosicion()
        Posicion(86, 2, 1, 0)
        Dim n = Entrar()
        n.Abrir(Config & "listar_modo_operacion.aspx")
        ' Each position's mode list calls CambiarPC with its number. That script fills the hidden
        ' fields the test posts directly.
        Assert.Contains("CambiarPC(86, this.options", n.Html)
        n.Publicar("hdnNumPosCarga", "86", "hdnModoOper", "1", "hdnDescripcion", "DETENIDO", "btnAplicarPC", "Aplicar")
        Assert.Equal(1, CInt(Datos.Ejecutar("Select ModoOperacion From TPosCarga Where NumEs = 1 and NumPosCarga = 86")))
        ' The newest log entry of the position, by Folio, records the change with the mode's name.
        Assert.Equal("Cambio Modo Operacion:DETENIDO", CStr(Datos.Ejecutar("Select Top 1 Descripcion From TBitacoraCoves Where NumPosCarga = 86 Order By Folio Desc")))
        Assert.Matches("BOMBA PRUEBA 86</td><td>COVES\s*</td><td[^>]*>DETENIDO", n.Html)
    End Sub

    <Fact>
    Public Sub CambiarModoDeTodasLasPosiciones()
        ' Positions 86 and 89 start in modes 2 and 1. The bulk change to 3 then has something to
        ' change.
        Posicion(86, 2, 1, 0)
        Posicion(89, 1, 1, 0)
        ' Every position's mode, put back at the end.
        Dim Modos As New Dictionary(Of Integer, Object)
        ' The apply below changes every position of station 1, including other tests' positions.
        ' Their modes are read first with a reader, because Ejecutar returns only one value.
        Using Conn As New Microsoft.Data.SqlClient.SqlConnection(Datos.Conexion), Cmd As New Microsoft.Data.SqlClient.SqlCommand("Select NumPosCarga, ModoOperacion From TPosCarga Where NumEs = 1 and NumPosCarga > 0", Conn)
            Conn.Open()
            Using Dr = Cmd.ExecuteReader()
                While Dr.Read()
                    ' Values are kept as Object, so a DBNull mode is written back as it was.
                    Modos(CInt(Dr(0))) = Dr(1)
                End While
            End Using
        End Using
        ' The Finally restores the modes even when an assertion fails.
        Try
            Dim n = Entrar()
            n.Abrir(Config & "listar_modo_operacion.aspx")
            ' Applying the "-Seleccione Modo-" placeholder changes no position and keeps the page.
            n.Publicar("CModoOperPc", "-Seleccione Modo-", "btnAplicar", "Aplicar")
            ' The placeholder post is only checked to return status 200.
            Assert.Equal(200, n.Codigo)
            n.Publicar("CModoOperPc", "3", "btnAplicar", "Aplicar")
            ' No position of station 1 is left with a mode other than 3.
            Assert.Equal(0, CInt(Datos.Ejecutar("Select Count(*) From TPosCarga Where NumEs = 1 and NumPosCarga > 0 and ModoOperacion <> 3")))
        Finally
            For Each Modo In Modos
                ' Each position's saved mode is written back by its number.
                Datos.Ejecutar("Update TPosCarga Set ModoOperacion = @p0 Where NumEs = 1 and NumPosCarga = @p1", Modo.Value, Modo.Key)
            Next
        End Try
    End Sub

    ' Self-service: signed in as a dispatcher (a user whose type is the dispatcher's number).
    Friend Shared Function Autoservicio() As Navegador
        Entrar()
        ' Dispatcher 77 is inserted only if missing, so runs can repeat.
        Datos.Ejecutar("If Not Exists (Select * From TDespachadores Where NumDesp = 77) Insert Into TDespachadores (NumDesp, Nombre, SobreNombre, Identificador) Values (77, 'DESPACHADOR PRUEBA', 'DESP77', 'ID77')")
        ' The key is stored as the Base64 of the SHA-1 of its UTF-8 bytes. Signing in below with
        ' the plain key relies on that stored form.
        Dim Clave = Convert.ToBase64String(Security.Cryptography.SHA1.HashData(Text.Encoding.UTF8.GetBytes("clave77")))
        ' The user is looked up by nickname so the insert is not repeated.
        Datos.Ejecutar("If Not Exists (Select * From TUsuariosCoves Where SobreNombre = 'DESP77') Insert Into TUsuariosCoves (Nombre, SobreNombre, Clave, TipoUsuarioCoves) Values ('DESPACHADOR PRUEBA', 'DESP77', @p0, 77)", Clave)
        Dim n = Entrar("DESP77", "clave77")
        n.Abrir("comunes/autoservicio_visual.aspx?Bandera=152")
        ' The self-service page shows the signed-in dispatcher's name.
        Assert.Contains("DESPACHADOR PRUEBA", n.Html)
        Return n
    End Function

    Private Shared Function Prepago(ByVal Pos As Integer) As Decimal
        ' A missing row gives Nothing, which the conversion to Decimal turns into 0.
        Return Datos.Ejecutar("Select Prepago From TPosCarga Where NumEs = 1 and NumPosCarga = @p0", Pos)
    End Function

    <Fact>
    Public Sub PrepagoEnAutoservicio()
        ' Position 87 is in mode 3 and state 1 with no prepayment. The self-service board's script
        ' for it sets CNumPosCarga to 87.
        Posicion(87, 3, 1, 0)
        Dim n = Autoservicio()
        Assert.Contains("CNumPosCarga.value=87;", n.Html)
        n.Publicar("CNumPosCarga", "87", "CMontoPrepago", "200", "BtnPrepago.x", "5", "BtnPrepago.y", "5")
        Assert.Equal(200D, Prepago(87))
        ' A second prepayment asks first (BtnMasPrepago) and then adds to the first.
        n.Publicar("CNumPosCarga", "87", "CMontoPrepago", "50", "BtnPrepago.x", "5", "BtnPrepago.y", "5")
        ' With a prepayment already set, the page renders a BtnMasPrepago call showing the current
        ' $200.00, and the stored amount stays the same.
        Assert.Contains("BtnMasPrepago('$200.00')", n.Html)
        Assert.Equal(200D, Prepago(87))
        ' This post names no amount, yet the total becomes 200 + 50 = 250, so the 50 posted before
        ' is what gets added.
        n.Publicar("BtnMasPrepago", "Mas Prepago")
        Assert.Equal(250D, Prepago(87))
    End Sub

    <Fact>
    Public Sub PrepagoRechazadoMientrasDespacha()
        ' State 7 is a pump that is dispensing, so the prepayment is refused and the prepayment
        ' stays 0.
        Posicion(87, 3, 7, 0)
        Dim n = Autoservicio()
        n.Publicar("CNumPosCarga", "87", "CMontoPrepago", "200", "BtnPrepago.x", "5", "BtnPrepago.y", "5")
        Assert.Contains("su estado no lo permite", n.Html)
        Assert.Equal(0D, Prepago(87))
        ' A position the station does not have goes to the error page.
        Datos.Ejecutar("Delete From TPosCarga Where NumEs = 1 and NumPosCarga = 86")
        n.Publicar("CNumPosCarga", "86", "CMontoPrepago", "200", "BtnPrepago.x", "5", "BtnPrepago.y", "5")
        ' Redireccion holds where the response sent the browser.
        Assert.Contains("error.aspx", n.Redireccion)
    End Sub

    <Fact>
    Public Sub RegresarCambio()
        ' State 8 with 35.50 of prepayment left over.
        Posicion(87, 3, 8, 35.5D)
        Dim n = Autoservicio()
        n.Publicar("CNumPosCarga", "87", "BtnCambio.x", "5", "BtnCambio.y", "5")
        Assert.Equal(0D, Prepago(87))
        ' Returning the change clears the prepayment and puts the position back in state 1.
        Assert.Equal(1, CInt(Datos.Ejecutar("Select EstadoActual From TPosCarga Where NumEs = 1 and NumPosCarga = 87")))
    End Sub

    <Fact>
    Public Sub ReautorizarConConfirmacion()
        ' State 11 is a pump waiting for authorisation, with 80 prepaid.
        Posicion(87, 3, 11, 80)
        Dim n = Autoservicio()
        n.Publicar("CNumPosCarga", "87", "BtnReautorizar.x", "5", "BtnReautorizar.y", "5")
        Assert.Contains("confirm(", n.Html)
        ' The state stays 11 until the confirm is answered.
        Assert.Equal(11, CInt(Datos.Ejecutar("Select EstadoActual From TPosCarga Where NumEs = 1 and NumPosCarga = 87")))
        n.Publicar("hid_f", "1")
        ' After OK the position is back in state 1.
        Assert.Equal(1, CInt(Datos.Ejecutar("Select EstadoActual From TPosCarga Where NumEs = 1 and NumPosCarga = 87")))
    End Sub

    <Fact>
    Public Sub TicketALaColaDeImpresion()
        Posicion(87, 3, 8, 0)
        ' A sale for position 87 of 215.50 is stored, and its NumMov is linked to the position.
        ' The highest number for 87 is taken as the row just inserted.
        Datos.Ejecutar("Insert Into TMovs (NumEs, NumPosCarga, Producto, Volumen, Monto, Descripcion) Values (1, 87, 1, 10, 215.5, 'VENTA AUTOSERVICIO')")
        Dim NumMov = Datos.Ejecutar("Select Max(NumMov) From TMovs Where NumPosCarga = 87")
        Datos.Ejecutar("Update TPosCarga Set NumMov = @p0 Where NumEs = 1 and NumPosCarga = 87", NumMov)
        Dim n = Autoservicio()
        n.Publicar("CNumPosCarga", "87", "BtnTicket.x", "5", "BtnTicket.y", "5")
        ' The ticket request queues a print whose amount is the sale's 215.50.
        Assert.Equal(215.5D, CDec(Datos.Ejecutar("Select Monto From TImpresionesPend Where NumEs = 1 and NumMov = @p0", NumMov)))
        n.Publicar("CNumPosCarga", "87", "BtnTicket.x", "5", "BtnTicket.y", "5")
        ' Asking again for the same movement is refused because it is already queued.
        Assert.Contains("ya esta en la Cola de Impresion", n.Html)
    End Sub

    <Fact>
    Public Sub DetalleDeBombaMuestraMontoAutorizado()
        Posicion(87, 3, 7, 0)
        ' The detail page shows the authorised amount and the first display line.
        Datos.Ejecutar("Update TPosCarga Set SecDespacho = 2, MontoAut = 350, DisplayR1 = 'LINEA UNO' Where NumEs = 1 and NumPosCarga = 87")
        ' The same position number of another station does not show.
        Datos.Ejecutar("Delete From TPosCarga Where NumEs = 0 and NumPosCarga = 87")
        ' This row belongs to station 0. It is removed in the Finally, so it does not stay behind
        ' even if the post fails.
        Datos.Ejecutar("Insert Into TPosCarga (NumEs, NumPosCarga, Descripcion, DisplayR1) Values (0, 87, 'OTRA ESTACION', 'LINEA OTRA')")
        Dim n = Autoservicio()
        Try
            n.Publicar("CNumPosCarga", "87", "BtnActualizar", "Actualizar")
        Finally
            Datos.Ejecutar("Delete From TPosCarga Where NumEs = 0 and NumPosCarga = 87")
        End Try
        Assert.Contains("LINEA UNO", n.Html)
        Assert.Contains(">Monto Aut.</span>", n.Html)
        ' The authorised 350 is shown in currency form, $350.00.
        Assert.Matches("id=""LMontoAutDatoS""[^>]*>\$350.00<", n.Html)
    End Sub

    <Fact>
    Public Sub TableroDeBombasDeAutoservicio()
        Posicion(87, 3, 7, 0)
        ' The board is opened with a browser that has not signed in.
        Dim n As New Navegador()
        n.Abrir("comunes/tposcarga.aspx")
        Assert.Contains("http-equiv=""refresh""", n.Html)
        ' The pump image name carries the position number 87 and the state 7.
        Assert.Contains("/covesR/design/imgautoservicio/PC87-7-M.jpg", n.Html)
        Assert.Contains("$123.45", n.Html)
        ' A pump waiting for authorisation (state 11) sounds the warning.
        Posicion(87, 3, 11, 0)
        n.Abrir("comunes/tposcarga.aspx")
        Assert.Contains("NoAutorizado.wav", n.Html)
    End Sub

    ' A load position that sells MAGNA at an applied price of 21.50.
    Private Shared Function VentaManual() As Navegador
        ' Position 88 is in mode 2. An applied price change (Estado 2, run now) sets product 1 at
        ' 21.50, so 10 litres cost 10 × 21.50 = 215.00. Each call adds another price row.
        Posicion(88, 2, 1, 0)
        Datos.Ejecutar("Insert Into TCambiosDePrecio (NumEs, Estado, FechaDeEjecucion, NumProductoA, PrecioProductoA) Values (1, 2, getdate(), 1, 21.5)")
        Dim n = Entrar()
        n.Abrir("gasolinera/registrarventas/registrar_ventas.aspx")
        Return n
    End Function

    <Fact>
    Public Sub RegistrarVentaManualLaLlevaAlReporteDeVentas()
        Dim n = VentaManual()
        ' IsNull gives 0 when the position has no sales yet, so the comparison below also works on
        ' a first run.
        Dim Antes = Datos.Ejecutar("Select IsNull(Max(NumMov), 0) From TMovs Where NumPosCarga = 88")
        n.Publicar("CNumPosCarga", "88", "CProducto", "1", "txtVolumen", "10", "btnRegistrar", "Registrar")
        Assert.Contains("Venta Registrada", n.Html)
        Dim NumMov = Datos.Ejecutar("Select Max(NumMov) From TMovs Where NumPosCarga = 88 and Descripcion = 'VENTA MANUAL'")
        ' The new manual sale got a movement number above every earlier one for position 88.
        Assert.True(CInt(NumMov) > CInt(Antes))
        Assert.StartsWith("Venta Manual Prod 1", CStr(Datos.Ejecutar("Select Top 1 Descripcion From TBitacoraCoves Where NumPosCarga = 88 Order By Folio Desc")))
        ' Today's sales report (type 3) lists it, priced at 21.50.
        n.Abrir("dispensarios/reporte_dispensarios.aspx?TipoReporte=3&FechaInicial=" & Uri.EscapeDataString(Today.ToString("dd/MM/yyyy") & " 00:00") &
                "&FechaFinal=" & Uri.EscapeDataString(Today.ToString("dd/MM/yyyy") & " 23:59"))
        ' The row is found by its leading movement number and its trailing cells: station 1,
        ' position 88, MAGNA, VENTA MANUAL, 10.00 litres, and $215.00 from 10 × 21.50.
        Assert.Contains(ReportesTests.Filas(n.Html, "Datos"), Function(f) f.StartsWith(NumMov & "|") AndAlso f.EndsWith("|1|88|MAGNA|CONTADO|VENTA MANUAL|10.00|$215.00"))
    End Sub

    <Fact>
    Public Sub VentaManualSinVolumenSeRechaza()
        Dim n = VentaManual()
        Dim Antes = Datos.Ejecutar("Select Count(*) From TMovs Where NumPosCarga = 88")
        n.Publicar("CNumPosCarga", "88", "CProducto", "1", "txtVolumen", "diez", "btnRegistrar", "Registrar")
        ' A volume that is not a number shows an alert, and no movement is added, as the count
        ' comparison shows.
        Assert.Contains("alert(", n.Html)
        Assert.Equal(CInt(Antes), CInt(Datos.Ejecutar("Select Count(*) From TMovs Where NumPosCarga = 88")))
    End Sub
End Class
