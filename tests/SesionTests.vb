Imports System.Text.RegularExpressions

' Sign-in: index.aspx opens movil.aspx, which shows the station and posts nickname and password.
Public Class SesionTests
    Private Shared Function Accesos(ByVal Descripcion As String) As Integer
        Return CInt(Datos.Ejecutar("Select Count(*) From TBitacoraCoves Where Descripcion = @p0", Descripcion))
    End Function

    <Fact>
    Public Sub EntrarPorMovil()
        Call New Navegador().Entrar() ' the users exist (the first attempt on an empty table creates them)
        Dim n As New Navegador()
        Assert.Contains("abrir('/covesR/movil.aspx'", n.Abrir("index.aspx"))
        n.Abrir("movil.aspx")
        Assert.Contains("<title>.:Control Volumetrico:.</title>", n.Html)
        Assert.Matches("id=""LEstacion""[^>]*>[^<]+<", n.Html) ' the Siglas of a station (other tests add and edit stations)
        Assert.Matches("name=""NumEs""[^>]*value=""[1-9]\d*""", n.Html)

        Dim Negados = Accesos(" Acceso DENEGADO Sistema Coves: Administrador")
        n.Publicar("CSobreNombre", "Administrador", "CClave", "otra", "BtnAceptar.x", "1", "BtnAceptar.y", "1")
        Assert.EndsWith("movil.aspx", n.Url)
        Assert.Equal(Negados + 1, Accesos(" Acceso DENEGADO Sistema Coves: Administrador"))

        Dim Entradas = Accesos(" Acceso Sistema Coves: 1 Administrador")
        n.Publicar("CSobreNombre", "Administrador", "CClave", "ADMIN_PASSWORD_PLACEHOLDER", "BtnAceptar.x", "1", "BtnAceptar.y", "1")
        Assert.EndsWith("/covesR/coves.aspx", n.Url)
        Assert.Contains("text=Cerrar Session", n.Html)
        Assert.True(Accesos(" Acceso Sistema Coves: 1 Administrador") > Entradas) ' other tests sign in too
    End Sub

    ' Every page accepts the sign-in in its query (Bandera=1): the right password opens it, an unknown user is left as -1,
    ' which holds no option.
    <Fact>
    Public Sub EntrarConBanderaEnCualquierPagina()
        Call New Navegador().Entrar()
        Dim n As New Navegador()
        n.Abrir("tanques/admintanques/tanque_nuevo.aspx?Bandera=1&NumEs=1&CSobreNombre=Administrador&CClave=ADMIN_PASSWORD_PLACEHOLDER")
        Assert.Contains("tanques/admintanques/tanque_nuevo.aspx", n.Url)
        n.Abrir("tanques/admintanques/tanque_nuevo.aspx?Bandera=1&NumEs=1&CSobreNombre=nadie&CClave=otra")
        Assert.Contains("coves.aspx?mensaje=1", n.Url)
    End Sub
End Class
