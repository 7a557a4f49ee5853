Imports System.Text.RegularExpressions

' Users and their options: listar_usuarios, alta_usuario, usuario.
Public Class UsuariosTests
    Friend Const Clave As String = "ADMIN_PASSWORD_PLACEHOLDER"

    ' Signs in (Navegador.Entrar, through the main page) and opens a page.
    Friend Shared Function Entrar(ByVal Pagina As String, Optional ByVal Usuario As String = "Administrador", Optional ByVal Contrasena As String = Clave) As Navegador
        Dim n As New Navegador()
        n.Entrar(Usuario, Contrasena)
        n.Abrir(Pagina)
        Return n
    End Function

    ' Posts the grid's "Abrir" link of the row that shows Texto.
    Friend Shared Sub AbrirFila(ByVal n As Navegador, ByVal Texto As String)
        Dim Fila = Regex.Match(n.Html, "<tr[^>]*>(?:(?!</tr>).)*>" & Regex.Escape(Texto) & "<(?:(?!</tr>).)*</tr>", RegexOptions.Singleline)
        Assert.True(Fila.Success, "no row shows " & Texto)
        n.Publicar("__EVENTTARGET", Regex.Match(Fila.Value, "__doPostBack\((?:'|&#39;)([^'&]+)").Groups(1).Value, "__EVENTARGUMENT", "")
    End Sub

    ' Creates a user (the list orders by Nombre) with the given options (comma-separated, as Request("OpcionesAut") reads a
    ' multiple select) through alta_usuario and returns its SobreNombre.
    Friend Shared Function CrearUsuario(ByVal Nombre As String, ByVal Opciones As String, ByVal Contrasena As String) As String
        Dim SobreNombre = "u" & Guid.NewGuid().ToString("N").Substring(0, 10)
        Dim n = Entrar("usuarios/alta_usuario.aspx")
        Assert.Contains(">Usuarios<", n.Html)
        n.Publicar("CNombre", Nombre, "CSobreNombre2", SobreNombre, "CClave2", Contrasena, "CClave3", Contrasena, "OpcionesAut", Opciones, "BtnAceptar", "Aceptar")
        Assert.Contains("usuarios/listar_usuarios.aspx", n.Url)
        Assert.Contains(">" & SobreNombre & "<", n.Html)
        Return SobreNombre
    End Function

    <Fact>
    Public Sub CrearEntrarModificarYEliminarUsuario()
        Dim Nuevo = CrearUsuario("Prueba", "43,55", "clave1")

        ' Signed in, the new user sees the menus of its options only (the menu a generated page writes).
        Dim u = Entrar("gasolinera/cambiosprecio/alta_cambio_precio.aspx", Nuevo, "clave1")
        Assert.Contains("alta_cambio_precio.aspx", u.Url)
        Assert.Contains("text=Usuarios;", u.Html)
        Assert.Contains("text=Cambio de Precios;", u.Html)
        Assert.DoesNotContain("text=Registro Bitacora;", u.Html)
        Assert.DoesNotContain("text=Reportes Generales;", u.Html)

        ' Administrador opens it from the list, takes option 43 away and changes the password.
        Dim n = Entrar("usuarios/listar_usuarios.aspx")
        AbrirFila(n, Nuevo)
        Dim Num = Regex.Match(n.Url, "usuario\.aspx\?NumUsuario=(\d+)").Groups(1).Value
        Assert.NotEqual("", Num)
        n.Publicar("BtnModificar", "Modificar")
        ' New passwords that differ are not saved: the page stays and the old password still signs in.
        n.Publicar("CClave2", "clave2", "CClave3", "clave3", "OpcionesAut", "55", "BtnGuardar", "Guardar")
        Assert.DoesNotContain("usuarios/listar_usuarios.aspx", n.Url)
        Assert.Contains("alta_cambio_precio.aspx", Entrar("gasolinera/cambiosprecio/alta_cambio_precio.aspx", Nuevo, "clave1").Url)
        n.Publicar("CClave2", "clave2", "CClave3", "clave2", "OpcionesAut", "55", "BtnGuardar", "Guardar")
        Assert.Contains("usuarios/listar_usuarios.aspx", n.Url)
        Assert.Contains("coves.aspx", Entrar("gasolinera/cambiosprecio/alta_cambio_precio.aspx", Nuevo, "clave1").Url)
        u = Entrar("gasolinera/cambiosprecio/alta_cambio_precio.aspx", Nuevo, "clave2")
        Assert.Contains("alta_cambio_precio.aspx", u.Url)
        Assert.DoesNotContain("text=Usuarios;", u.Html)
        Assert.Contains("text=Cambio de Precios;", u.Html)
        Assert.Equal(1, CInt(Datos.Ejecutar("Select Count(*) From TBitacoraCoves Where NumUsu = @p0 and Descripcion = 'Modificacion de Usuario'", Num)))

        ' Delete: the page asks, the answer (hid_f = 1) deletes; the user's bitacora entries pass to the
        ' user named 'BORRADO.' (usuario finds it by Nombre, the list hides it by SobreNombre).
        If CInt(Datos.Ejecutar("Select Count(*) From TUsuariosCoves Where Nombre = 'BORRADO.'")) = 0 Then
            Datos.Ejecutar("Insert Into TUsuariosCoves (Nombre, SobreNombre, Clave, TipoUsuarioCoves) Values ('BORRADO.', 'BORRADO.', '-', 0)")
        End If
        AbrirFila(n, Nuevo)
        n.Publicar("BtnEliminar", "Eliminar")
        Assert.Contains("confirm(", n.Html)
        n.Publicar("hid_f", "1")
        Assert.Contains("usuarios/listar_usuarios.aspx", n.Url)
        Assert.DoesNotContain(">" & Nuevo & "<", n.Html)
        Assert.DoesNotContain(">BORRADO.<", n.Html)
        Assert.Equal(Datos.Ejecutar("Select NumUsuarioCoves From TUsuariosCoves Where Nombre = 'BORRADO.'"),
                     Datos.Ejecutar("Select Max(NumUsuarioCoves) From TBitacoraCoves Where Descripcion = @p0", " Acceso Sistema Coves: " & Num & " " & Nuevo))
        Assert.Contains("coves.aspx", Entrar("gasolinera/cambiosprecio/alta_cambio_precio.aspx", Nuevo, "clave2").Url)
    End Sub

    ' With no option chosen the user is saved with no option row.
    <Fact>
    Public Sub UsuarioSinOpcionesSeGuarda()
        Dim Nuevo = CrearUsuario("Zz Prueba sin opciones", "", "clave1")
        Assert.Equal(0, CInt(Datos.Ejecutar("Select Count(*) From TOpcionesCovesAut Where NumUsuarioCoves = (Select NumUsuarioCoves From TUsuariosCoves Where SobreNombre = @p0)", Nuevo)))
    End Sub

    ' Without option 43 the list shows no way to open a user, and without 42 (Enumerados.PuedeCavesE.
    ' AltaUsuarios) alta_usuario sends the user back to the main page with the denial message.
    <Fact>
    Public Sub UsuarioSinOpcion43NoAbreUsuarios()
        Dim Nuevo = CrearUsuario("Zz Prueba sin 43", "55", "clave1")
        Dim u = Entrar("usuarios/listar_usuarios.aspx", Nuevo, "clave1")
        Assert.Contains("usuarios/listar_usuarios.aspx", u.Url)
        Assert.Contains(">" & Nuevo & "<", u.Html)
        Assert.DoesNotMatch("__doPostBack\((?:'|&#39;)DatosUsuarios", u.Html)
        Assert.Contains("<a class=""aspNetDisabled"">Abrir</a>", u.Html)
        u.Abrir("usuarios/alta_usuario.aspx")
        Assert.Contains("coves.aspx?mensaje=1", u.Url)
    End Sub
End Class
