Imports System.Text.RegularExpressions

' Price changes: alta_cambio_precio, listar_cambios_precio, cambios_precio.
Public Class PreciosTests
    ''' <summary>
    ''' Signs in through UsuariosTests.Entrar directly onto the new price-change form and checks
    ''' that no redirect moved it elsewhere, so the posts that follow reach that form.
    ''' </summary>
    Private Shared Function Alta() As Navegador
        Dim n = UsuariosTests.Entrar("gasolinera/cambiosprecio/alta_cambio_precio.aspx")
        Assert.Contains("alta_cambio_precio.aspx", n.Url)
        Return n
    End Function

    <Fact>
    Public Sub ProgramarListarAbrirYCancelarCambioDePrecio()
        ' A time limit no other change has marks this one in the list.
        Dim Limite = New Random().Next(1000, 30000).ToString()
        ' Random.Next excludes its upper bound, so the limit runs from 1000 to 29999.
        Dim n = Alta()
        ' Schedules the change for tomorrow at 06:30 for products 1 and 2. The hour is sent as
        ' "0630" and shown back as "06:30", and a successful save redirects to the list.
        n.Publicar("CFechaDeEjecucion", DateTime.Today.AddDays(1).ToString("dd/MM/yyyy"), "CHoraDeEjecucion", "0630", "CTiempoLimiteEjecucion", Limite,
                   "CNumProductoA", "1", "CPrecioProductoA", "21.50", "CNumProductoB", "2", "CPrecioProductoB", "23.10", "BtnAceptar", "Aceptar")
        Assert.Contains("cambiosprecio/listar_cambios_precio.aspx", n.Url)
        UsuariosTests.AbrirFila(n, Limite)
        Assert.Contains("cambios_precio.aspx?NumCambioDePrecio=", n.Url)
        ' The tempered group keeps the match inside the product's own cell. The very next cell's
        ' span must then hold the price, so a price in another row cannot satisfy the pattern.
        Assert.Matches("MAGNA(?:(?!<td).)*</td>\s*<td[^>]*>\s*<span[^>]*>21.50<", n.Html)
        Assert.Matches("PREMIUM(?:(?!<td).)*</td>\s*<td[^>]*>\s*<span[^>]*>23.10<", n.Html)
        Assert.Contains(">PENDIENTE<", n.Html)
        Assert.Contains("Alta de Cambio Precio con Fecha: " & DateTime.Today.AddDays(1).ToString("dd/MM/yyyy") & " 06:30", n.Html)

        ' Cancelling stays on the detail page, which now shows Cancelado and its log line and
        ' drops the cancel button, so the change cannot be cancelled twice.
        n.Publicar("BtnEliminar", "Cancelar")
        Assert.Contains(">Cancelado<", n.Html)
        Assert.Contains("Cancelacion de Cambio de Precio", n.Html)
        Assert.DoesNotContain("name=""BtnEliminar""", n.Html)

        n.Publicar("BtnSalir", "Salir")
        ' Isolates the list row that ends in the Limite cell; the tempered group cannot cross
        ' </tr>, so the text belongs to this change's row alone.
        Dim Fila = Regex.Match(n.Html, "<tr[^>]*>(?:(?!</tr>).)*>" & Limite & "<", RegexOptions.Singleline).Value
        Assert.Contains(">Cancelado<", Fila)
        Assert.Contains("Red", Fila)
    End Sub

    ' No product chosen: the page stays with its message. A price that is not a number: the insert
    ' fails and the error page shows instead of the list.
    <Fact>
    Public Sub CambioDePrecioInvalidoSeRechaza()
        Dim n = Alta()
        n.Publicar("CPrecioProductoA", "21.50", "BtnAceptar", "Aceptar")
        Assert.Contains("alta_cambio_precio.aspx", n.Url)
        Assert.Contains("Debe Seleccionar al Menos Un Producto", n.Html)

        n = Alta()
        ' Product 3 with a non-numeric price passes the page's own checks and reaches the insert.
        ' The insert then redirects to the error page with err=129 in its query.
        n.Publicar("CNumProductoA", "3", "CPrecioProductoA", "abc", "BtnAceptar", "Aceptar")
        Assert.Contains("comunes/error.aspx", n.Url)
        Assert.Contains("err=129", n.Url)
    End Sub
End Class
