Imports System.Text.RegularExpressions

' A browser session against the started site: cookies, GET, and posting a page's form with its hidden fields.
Public Class Navegador
    Public Shared ReadOnly Base As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("COVES_PORT"), "8085") & "/covesR/"
    Private ReadOnly Cliente As HttpClient
    Public Property Url As String
    Public Property Html As String
    Public Property Codigo As Integer
    Public Property Redireccion As String
    Public Property Tipo As String ' the answer's content type

    Public Sub New()
        Cliente = New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False, .CookieContainer = New System.Net.CookieContainer()})
        Cliente.Timeout = TimeSpan.FromMinutes(3)
    End Sub

    ' Opens a page (following redirects, as a browser does) and returns its HTML.
    Public Function Abrir(ByVal Ruta As String) As String
        Return Enviar(Ruta, Nothing)
    End Function

    ' Signs in as Administrador through the Bandera=1 sign-in every page accepts; on an empty user table the
    ' first attempt creates the default users, so it is made twice, one test at a time (tests run in parallel).
    Private Shared ReadOnly Turno As New Object()
    Public Sub Entrar(Optional ByVal Usuario As String = "Administrador", Optional ByVal Clave As String = "ADMIN_PASSWORD_PLACEHOLDER")
        SyncLock Turno
            For i As Integer = 1 To 2
                Abrir("coves.aspx?Bandera=1&NumEs=1&CSobreNombre=" & Uri.EscapeDataString(Usuario) & "&CClave=" & Uri.EscapeDataString(Clave))
            Next
        End SyncLock
    End Sub

    ' Posts the current page's form: its inputs (hidden fields included), changed by Valores.
    Public Function Publicar(ParamArray Valores As String()) As String
        Return Enviar(Destino(), New FormUrlEncodedContent(Formulario(Valores)))
    End Function

    ' The current page's form inputs, changed by Valores.
    Private Function Formulario(ByVal Valores As String()) As Dictionary(Of String, String)
        Dim Campos As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Html, "<input[^>]*>", RegexOptions.IgnoreCase)
            Dim Nombre = Atributo(m.Value, "name"), Tipo = Atributo(m.Value, "type").ToLowerInvariant()
            If Nombre Is Nothing OrElse Tipo = "submit" OrElse Tipo = "image" OrElse Tipo = "button" Then Continue For
            If (Tipo = "checkbox" OrElse Tipo = "radio") AndAlso Not Regex.IsMatch(m.Value, "\schecked", RegexOptions.IgnoreCase) Then Continue For
            Campos(Nombre) = System.Net.WebUtility.HtmlDecode(If(Atributo(m.Value, "value"), If(Tipo = "checkbox", "on", "")))
        Next
        For Each m As Match In Regex.Matches(Html, "<select[^>]*name=""([^""]+)""[^>]*>(.*?)</select>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim Elegida = Regex.Match(m.Groups(2).Value, "<option[^>]*selected[^>]*value=""([^""]*)""|<option[^>]*value=""([^""]*)""[^>]*selected", RegexOptions.IgnoreCase)
            Dim Primera = Regex.Match(m.Groups(2).Value, "<option[^>]*value=""([^""]*)""", RegexOptions.IgnoreCase)
            If Not Primera.Success Then Continue For ' a list with no options posts nothing
            Campos(m.Groups(1).Value) = System.Net.WebUtility.HtmlDecode(If(Elegida.Success, Elegida.Groups(1).Value & Elegida.Groups(2).Value, Primera.Groups(1).Value))
        Next
        For Each m As Match In Regex.Matches(Html, "<textarea[^>]*name=""([^""]+)""[^>]*>(.*?)</textarea>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Campos(m.Groups(1).Value) = System.Net.WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        For i As Integer = 0 To Valores.Length - 1 Step 2
            Campos(Valores(i)) = Valores(i + 1)
        Next
        Return Campos
    End Function

    ' Where the current page's form posts.
    Private Function Destino() As String
        Dim Accion = Regex.Match(Html, "<form[^>]*action=""([^""]*)""", RegexOptions.IgnoreCase)
        Return If(Accion.Success, New Uri(New Uri(Url), System.Net.WebUtility.HtmlDecode(Accion.Groups(1).Value)).ToString(), Url)
    End Function

    Private Function Enviar(ByVal Ruta As String, ByVal Contenido As HttpContent) As String
        Dim Destino As New Uri(New Uri(Base), Ruta)
        Redireccion = Nothing
        For Vuelta As Integer = 1 To 10
            Dim Respuesta As HttpResponseMessage
            If Contenido Is Nothing Then
                Respuesta = Cliente.GetAsync(Destino).Result
            Else
                Respuesta = Cliente.PostAsync(Destino, Contenido).Result
                Contenido = Nothing
            End If
            Codigo = CInt(Respuesta.StatusCode)
            If Codigo >= 300 AndAlso Codigo < 400 AndAlso Respuesta.Headers.Location IsNot Nothing Then
                Destino = New Uri(Destino, Respuesta.Headers.Location)
                Redireccion = Destino.ToString()
                Continue For
            End If
            Url = Destino.ToString()
            Tipo = If(Respuesta.Content.Headers.ContentType?.MediaType, "")
            Html = Respuesta.Content.ReadAsStringAsync().Result
            Return Html
        Next
        Throw New InvalidOperationException("too many redirects: " & Destino.ToString())
    End Function

    ' The value of an attribute of an HTML tag (Nothing when the tag has none).
    Public Shared Function Atributo(ByVal Etiqueta As String, ByVal Nombre As String) As String
        Dim m = Regex.Match(Etiqueta, "\s" & Nombre & "\s*=\s*(""([^""]*)""|'([^']*)'|([^\s>]+))", RegexOptions.IgnoreCase)
        If Not m.Success Then Return Nothing
        Return m.Groups(2).Value & m.Groups(3).Value & m.Groups(4).Value
    End Function
End Class
