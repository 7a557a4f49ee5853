' The site starts and serves both kinds of page: a generated page class through the handler factory,
' and first-commit markup compiled by the host.
Public Class InicioTests
    <Fact>
    Public Sub PaginaDeErrorMuestraReferenciasYError()
        Dim n As New Navegador()
        n.Abrir("comunes/error.aspx?err=-1&ref=prueba&ref2=dos&error=falla%20de%20prueba")
        Assert.Equal(200, n.Codigo)
        Assert.Contains("Pagina Debug", n.Html)
        Assert.Contains(">prueba<", n.Html)
        Assert.Contains(">dos<", n.Html)
        Assert.Contains("falla de prueba", n.Html)
    End Sub

    <Fact>
    Public Sub IndexSeSirve()
        Dim n As New Navegador()
        n.Abrir("index.aspx")
        Assert.Equal(200, n.Codigo)
        Assert.Contains("/covesR/movil.aspx", n.Html)
    End Sub
End Class
