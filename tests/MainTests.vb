Imports System.Text.RegularExpressions

' The main page (coves.aspx) with its menus, the denial message, sign-out, and the database chooser (BD.aspx).
Public Class MainTests
    ''' <summary>
    ''' Collects each menu entry the page registers through aI("text=...;url=/covesR/...;") as
    ''' "text|relative url". Distinct drops repeats, so an entry drawn in two menus counts once and
    ''' the counts compared later measure distinct entries.
    ''' </summary>
    Private Shared Function Enlaces(ByVal Html As String) As List(Of String)
        Return Regex.Matches(Html, "aI\(""text=([^;""]+);url=/covesR/([^;""]+);""\)").Select(Function(m) m.Groups(1).Value & "|" & m.Groups(2).Value).Distinct().ToList()
    End Function

    <Fact>
    Public Sub MenusSegunOpcionesDelUsuario()
        Dim n As New Navegador()
        n.Entrar()
        Dim Todos = Enlaces(n.Abrir("coves.aspx"))
        Assert.Contains("/covesR/js/MenuArriba/mmenu.js", n.Html)
        ' The newest TVersiones row (by FechaAplicacion) must hold exactly this SistemaCoves
        ' value; Trim removes any padding the column returns around it.
        Assert.Equal("140723", CStr(Datos.Ejecutar("Select Top 1 SistemaCoves From TVersiones Order By FechaAplicacion Desc")).Trim())
        Assert.Contains("Usuarios|usuarios/listar_usuarios.aspx", Todos)
        Assert.Contains("SQL VELLARO|gasolinera/activacion/activacion.aspx", Todos)
        ' Each page must both appear in the administrator's menu and open for it. The final Url
        ' ending with the path shows no redirect sent it elsewhere, since a denied page lands on
        ' coves.aspx instead.
        For Each Pagina In {"usuarios/listar_usuarios.aspx", "gasolinera/cambiosprecio/listar_cambios_precio.aspx", "dispensarios/estado_dispensarios.aspx"}
            Assert.Contains(Todos, Function(e) e.EndsWith("|" & Pagina))
            n.Abrir(Pagina)
            Assert.Equal(200, n.Codigo)
            Assert.EndsWith(Pagina, n.Url)
            Assert.Contains("drawMenus()", n.Html) ' each carries the top menu
        Next

        Dim u As New Navegador()
        ' A second session signs in as a freshly created user. Its menu must keep the price-change
        ' entry, lose the two administrative entries and be strictly shorter than the
        ' administrator's.
        u.Entrar(UsuariosTests.CrearUsuario("Zz Prueba menu 55", "55", "clave1"), "clave1")
        Dim Pocos = Enlaces(u.Abrir("coves.aspx"))
        Assert.Contains("Cambio de Precios|gasolinera/cambiosprecio/listar_cambios_precio.aspx", Pocos)
        Assert.DoesNotContain("Usuarios|usuarios/listar_usuarios.aspx", Pocos)
        Assert.DoesNotContain("SQL VELLARO|gasolinera/activacion/activacion.aspx", Pocos)
        Assert.True(Pocos.Count < Todos.Count)
    End Sub

    <Fact>
    Public Sub PaginaDenegadaVuelveConMensaje()
        Dim u As New Navegador()
        u.Entrar(UsuariosTests.CrearUsuario("Zz Prueba sin 91", "55", "clave1"), "clave1")
        ' Opening a page without its privilege redirects to coves.aspx?mensaje=1. That page writes
        ' the three message texts into a query string for the dialog and leaves mensaje4 empty.
        u.Abrir("tanques/admintanques/tanque_nuevo.aspx")
        Assert.EndsWith("coves.aspx?mensaje=1", u.Url)
        Assert.Contains("mensaje1=Usuario no tiene Privilegios&mensaje2=Privilegio Denegado: Tanques&mensaje3=Opcion: Configuracion de estacion&mensaje4=""", u.Html)
        ' The dialog the page opens with them is served as HTML.
        u.Abrir("comunes/mensajes.asp?mensaje1=Usuario%20no%20tiene%20Privilegios")
        Assert.Equal("text/html", u.Tipo)
        Assert.Contains("[""mensaje1"", ""mensaje2"", ""mensaje3"", ""mensaje4""]", u.Html)
        ' Reloading with mensaje=1 now yields empty values, so the texts are kept only until the
        ' page first shows them.
        u.Abrir("coves.aspx?mensaje=1")
        Assert.Contains("direccion=""mensaje1=&mensaje2=&mensaje3=&mensaje4=""", u.Html) ' shown once, then cleared
    End Sub

    <Fact>
    Public Sub CerrarSesion()
        Dim n As New Navegador()
        n.Entrar()
        n.Abrir("usuarios/alta_usuario.aspx")
        Assert.EndsWith("usuarios/alta_usuario.aspx", n.Url)
        ' abandon=1 ends the session. The page that opened before now redirects to
        ' coves.aspx?session=1 with the expiry alert, so the cookie alone no longer grants access.
        n.Abrir("coves.aspx?abandon=1")
        n.Abrir("usuarios/alta_usuario.aspx")
        Assert.EndsWith("coves.aspx?session=1", n.Url)
        Assert.Contains("alert('Su Session a Expirado')", n.Html)
    End Sub

    <Fact>
    Public Sub ElegirBaseDeDatos()
        Dim n As New Navegador()
        n.Entrar()
        n.Abrir("dispensarios/reporte_ventas.aspx")
        ' The database link is a postback with LBD as its target, and it redirects to BD.aspx.
        n.Publicar("__EVENTTARGET", "LBD", "__EVENTARGUMENT", "")
        Assert.EndsWith("/covesR/BD.aspx", n.Url)
        Dim Bd = If(Environment.GetEnvironmentVariable("COVES_DB"), "radec_coves")
        ' Each database row pairs its name cell with a postback link whose target sits
        ' HTML-encoded between &#39; quotes. Posting the captured target chooses that database,
        ' and the chooser then returns to the page it came from, whose LBD link shows the chosen
        ' name.
        Dim Fila = Regex.Match(n.Html, "<td>" & Bd & "</td><td><a href=""javascript:__doPostBack\(&#39;([^&]+)&#39;")
        Assert.True(Fila.Success, "BD.aspx does not list " & Bd)
        n.Publicar("__EVENTTARGET", Fila.Groups(1).Value, "__EVENTARGUMENT", "")
        Assert.EndsWith("dispensarios/reporte_ventas.aspx", n.Url)
        Assert.Matches("id=""LBD""[^>]*>" & Bd & "<", n.Html)
    End Sub
End Class
