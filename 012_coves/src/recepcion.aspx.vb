' Shows one fuel delivery record (TipoRegistro 'DR') for the station kept in Session("NumEs"),
' with its document data, tank figures and two drawn tank images, and lets the user step to the
' previous or next delivery. Page_Load can log a user in from request fields, then requires a
' numeric Usuario_COVES in session and permission 105, then shows the station header. On the first
' request it picks a delivery and hands it to BuscarRecepcion. BuscarRecepcion fills every control
' and stores the neighbouring delivery numbers in CNumRecepcionAnterior and
' CNumRecepcionSiguiente, which the two button handlers read back to call it again.
Partial Public Class recepcion
    Inherits System.Web.UI.Page

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        '
        ' CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        '
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs on every request, postbacks included, in a fixed order: optional login, session check,
    ''' permission check, station header, and, only on the first request, the choice of delivery.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'variables
        Dim Comando As SqlClient.SqlCommand
        Dim Conexion As SqlClient.SqlConnection
        Dim Reader As SqlClient.SqlDataReader
        Dim SqlStr As String
        Dim Cn As String
        Dim objCoves As AccesoCoves

        ' Set before any of the checks below, so it is stored even when one of them redirects.
        Session("Action") = "/covesR/tanques/recepciones/recepcion.aspx?algo=0"
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '''''''   VALIDAR USUARIO  ///////////////////////////////////////////
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If Request("Bandera") = "1" Then
            Dim usuario As New AccesoCoves
            'valida el usuario COVES y CONTPAQ
            usuario.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), Request("NumEs"))
            'carga el usuario sus variables de sesion
            Session("Usuario_COVES") = usuario.NumUsuarioCOVES
            Session("SobreNombre") = usuario.SobreNombre
            Session("NumEs") = Request("NumEs")
            LUsuario.Text = Session("SobreNombre")

        End If

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '''''''   FIN VALIDAR USUARIO  ///////////////////////////////////////
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If Not IsNumeric(Session("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If
        LUsuario.Text = Session("SobreNombre")

        objCoves = New AccesoCoves

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '''''''   REVISAR PERMISOS        ////////////////////////////////////
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Select Case (objCoves.Permiso(Application("Conexion"), Session("Usuario_COVES"), 105))
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Recepciones"
                Session("mensaje3") = "Opcion: Recepciones Graficas"
                Response.Redirect("/covesR/coves.aspx?mensaje=1")
            Case 1
        End Select

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '       INICIALIZAR VARIABLES
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Conexion = Nothing
        Comando = New SqlClient.SqlCommand
        Reader = Nothing
        SqlStr = ""
        Cn = Application("Conexion")

        ' The query-string number is copied on every request and is empty when absent. On the
        ' first request an empty value means the latest delivery is used. Otherwise
        ' BuscarRecepcion overwrites this control.
        CNumRecepcion.Text = Request("NumRecepcion")


        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '              CREA LA CONEXION CON LA BASE DE DATOS
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            ' If the connection fails, the redirect ends the request, so the code below never runs
            ' with a null Conexion.
            Conexion = New SqlClient.SqlConnection(Cn)
            Conexion.Open()
            Comando.Connection = Conexion
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Muestra los datos de la estacion 

        Try
            ' Both this query and the first-request query below share Comando. The @NumEs
            ' parameter is added only once here and stays in the collection for the second query.
            ' A missing NumEs makes ToString or CInt throw, and a station with no row makes Read
            ' return False, so reading a column throws. Either case sends the user to coves.aspx.
            SqlStr = "Select RazonSocial, Siglas, RFC, ClavePemex From TEstaciones " & _
                     "Where NumEs = @NumEs"
            Comando.Parameters.AddWithValue("@NumEs", CInt(Session("NumEs").ToString))

            Comando.CommandText = SqlStr
            Reader = Comando.ExecuteReader
            Reader.Read()

            LRazonSocial.Text = Reader("RazonSocial")
            LSiglas.Text = Reader("Siglas")
            LRFC.Text = Reader("RFC")
            LClavePemex.Text = Reader("ClavePemex")
            Reader.Close()
        Catch
            Conexion.Close()
            Response.Redirect("/covesR/coves.aspx")
        End Try

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '       DETERMINADO EL RESULTADO LLENA LOS CONTROLES DE LA FORMA
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If Not Me.Page.IsPostBack Then
            Try
                ' Picks the most recent 'DR' delivery of the station by FechaRecepcion. Its number
                ' is used only when no number came in the query string.
                SqlStr = "Set DateFormat dmy Select Top 1 NumRecepcion From TRecepcion as TR " & _
                         "Where NumEs = @NumEs" & _
                           " and TipoRegistro = 'DR' " &
                         " Order By FechaRecepcion desc"
                Comando.CommandText = SqlStr
                Reader = Comando.ExecuteReader
                Reader.Read()
                ' This runs only on the first request and shows the requested delivery, else the
                ' latest 'DR' one. If there is none, reading the column throws and the Catch hides
                ' both navigation buttons.
                If CNumRecepcion.Text = "" Then CNumRecepcion.Text = Reader("NumRecepcion")
                ' Closed before BuscarRecepcion, which opens and closes its own connection.
                Conexion.Close()
                ' The text is converted to the Integer parameter here. A non-numeric query value
                ' throws at this point and ends in the Catch below, which hides both buttons.
                BuscarRecepcion(CNumRecepcion.Text)
            Catch
                BtnAtras.Visible = False
                BtnSiguiente.Visible = False
            End Try
           
        End If
        ' Runs on every path. On the first request the connection is already closed, and a second
        ' Close on a closed SqlConnection does nothing.
        Conexion.Close()
    End Sub
    ''' <summary>
    ''' Loads the 'DR' delivery with this number for the session station, fills all labels, draws
    ''' the before and after tank images and sets the navigation buttons. It is called from
    ''' Page_Load and from both button handlers.
    ''' </summary>
    Protected Sub BuscarRecepcion(ByVal NumRecepcion As Integer)
        'variables
        Dim Comando As SqlClient.SqlCommand
        Dim Conexion As SqlClient.SqlConnection = Nothing
        Dim Reader As SqlClient.SqlDataReader = Nothing
        Dim SqlStr As String = ""
        Dim Cn As String
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '       INICIALIZAR VARIABLES
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Comando = New SqlClient.SqlCommand
        Cn = Application("Conexion")
        ' Keeps the shown number in step with the delivery loaded, including after navigation.
        CNumRecepcion.Text = NumRecepcion

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '              CREA LA CONEXION CON LA BASE DE DATOS
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            Conexion = New SqlClient.SqlConnection(Cn)
            Conexion.Open()
            Comando.Connection = Conexion
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Muestra las recepciones y los volumenes relacionados dentro de la grafica a 
        Try
            ' The main row is the 'DR' delivery. 'DD' rows sharing its NumRelacion supply the
            ' document fields: terminal, folio, date and type come from one such row, and
            ' VolumenDocumentado is their sum. For example, DD volumes 10000 and 5000 give 15000,
            ' and no DD rows give 0. Tank and product data come from TTanques by NumTanque and
            ' NumEs. The previous and next numbers are the nearest earlier and later 'DR' rows of
            ' the same station by FechaRecepcion, or -1 when none exists.
            SqlStr = "Select " & _
                    "NumProducto=(Select Producto From TTanques Where NumTanque = TR.NumTanque and NumEs = TR.NumEs), " & _
                    "VolumenRecepcion, TemperaturaFinal, FechaRecepcion, VolumenInicial, VolumenFinal, " & _
                    "TerminalAlmacenamiento = isnull((Select top 1 TerminalAlmacenamiento From TRecepcion " & _
                    " Where	NumRelacion = TR.NumRelacion and  TipoRegistro = 'DD'), 0), " & _
                    "FolioDocumento = isnull((Select top 1 FolioDocumento  From TRecepcion" & _
                    " Where	NumRelacion = TR.NumRelacion and  TipoRegistro = 'DD'), 0), " & _
                    "FechaDocumento = isnull((Select top 1 FechaDocumento  From TRecepcion" & _
                    " Where	NumRelacion = TR.NumRelacion and  TipoRegistro = 'DD'), 0), " & _
                    "VolumenDocumentado = isnull((Select Sum(VolumenDocumentado) From TRecepcion" & _
                    " Where	NumRelacion = TR.NumRelacion and  TipoRegistro = 'DD'), 0), " & _
                    "TipoDocumento = isnull((Select top 1 TipoDocumento  From TRecepcion" & _
                    " Where	NumRelacion = TR.NumRelacion and  TipoRegistro = 'DD'), 0), " & _
                    "Tanque=(Select Descripcion From TTanques Where NumTanque = TR.NumTanque and NumEs = TR.NumEs), " & _
                    "Producto=(Select Descripcion From TProductos " & _
                    "Where Producto = (Select Producto From TTanques Where NumTanque = TR.NumTanque and NumEs = TR.NumEs)), " & _
                    "Capacidad=(Select Capacidad From TTanques Where NumTanque = TR.NumTanque and NumEs = TR.NumEs), " & _
                    "VolumenFondaje=(Select VolumenFondaje From TTanques Where NumTanque = TR.NumTanque and NumEs = TR.NumEs), " & _
                    "NumRecepcionAnterior =isnull((Select Top 1 NumRecepcion From TRecepcion Where FechaRecepcion < TR.FechaRecepcion and NumEs = TR.NumEs and TipoRegistro = 'DR' Order By FechaRecepcion desc),-1), " & _
                    "NumRecepcionSiguiente=isnull((Select Top 1 NumRecepcion From TRecepcion Where FechaRecepcion > TR.FechaRecepcion and NumEs = TR.NumEs and TipoRegistro = 'DR' Order By FechaRecepcion),-1) From TRecepcion as TR " &
                    "Where NumRecepcion = " & NumRecepcion.ToString & _
                      " and NumEs = @NumEs and TipoRegistro = 'DR' "
            ' This is a new command, so the parameter is added here again.
            Comando.Parameters.AddWithValue("@NumEs", CInt(Session("NumEs").ToString))
            Comando.CommandText = SqlStr
            Reader = Comando.ExecuteReader
            ' If no row matches, Read returns False and the first column access throws, which
            ' leads to the error redirect below.
            Reader.Read()

            CProducto.Text = Reader("NumProducto")

            ' Rounded to three decimals, so 12345.67891 is shown as 12345.679.
            LVolumenRecepcion.Text = Math.Round(Reader("VolumenRecepcion"), 3)
            LTemperaturaFinal.Text = Math.Round(Reader("TemperaturaFinal"), 3)
            LTerminalAlmacenamiento.Text = Reader("TerminalAlmacenamiento")
            LTipoDocumento.Text = Reader("TipoDocumento")

            ' With no 'DD' row the date falls back to 0. If FechaHora throws on the value it gets,
            ' the label shows "NO TIENE FECHA" instead of failing the whole load.
            Try
                LFechaDocumento.Text = Fechas.FechaHora(Reader("FechaDocumento"))
            Catch
                LFechaDocumento.Text = "NO TIENE FECHA"
            End Try

            LFolioDocumento.Text = Reader("FolioDocumento")
            LVolumenDocumentado.Text = Math.Round(Reader("VolumenDocumentado"), 3)
            LFechaRecepcion.Text = Fechas.FechaHora(Reader("FechaRecepcion"))

            ' The raw values go into the C-controls for the drawing calls. The L-controls get
            ' FormatNumber text with three decimals for display.
            CCapacidad.Text = Reader("Capacidad")
            LCapacidad.Text = FormatNumber(Reader("Capacidad"), 3)

            CVolumenFondaje.Text = Reader("VolumenFondaje")
            LFondaje.Text = FormatNumber(Reader("VolumenFondaje"), 3)

            LVolumenInicial.Text = FormatNumber(Reader("VolumenInicial"), 3)
            LVolumenFinal.Text = FormatNumber(Reader("VolumenFinal"), 3)

            LTanque.Text = Trim(Reader("Tanque"))
            LProducto.Text = Trim(Reader("Producto"))
            LDescProducto.Text = LProducto.Text
            LDescProducto2.Text = LProducto.Text
            Dim Cadena As String
            Dim ColorProducto As System.Drawing.Color

            CNumRecepcionAnterior.Text = Reader("NumRecepcionAnterior")
            CNumRecepcionSiguiente.Text = Reader("NumRecepcionSiguiente")

            ' Builds a suffix that makes each call's image file names distinct. The 32-digit GUID
            ' in "N" format alone is enough for that. The date parts are not zero-padded, so month
            ' 3 gives "3".
            Cadena = CType(Year(Now()), String) & _
                    CType(Month(Now()), String) & _
                    CType(Microsoft.VisualBasic.Day(Now()), String) & _
                    CType(Microsoft.VisualBasic.Minute(Now()), String) & _
                    CType(Microsoft.VisualBasic.Second(Now()), String) & _
                    System.Guid.NewGuid().ToString("N")

            ' The product description chooses the fill colour and the images. Any other
            ' description leaves ColorProducto at its default (Color.Empty) and the image URLs as
            ' they were.
            Select Case LProducto.Text
                Case "MAGNA"
                    ColorProducto = System.Drawing.Color.Green
                    ImgProducto.ImageUrl = "/covesR/design/Magna.jpg"
                    ImgProducto2.ImageUrl = "/covesR/design/Magna.jpg"
                    ImgFondaje.ImageUrl = "/covesR/design/FondajeNegro.jpg"
                Case "PREMIUM"
                    ColorProducto = System.Drawing.Color.Red
                    ImgProducto.ImageUrl = "/covesR/design/Premium.jpg"
                    ImgProducto2.ImageUrl = "/covesR/design/Premium.jpg"
                    ImgFondaje.ImageUrl = "/covesR/design/FondajeNegro.jpg"
                Case "DIESEL"
                    ImgProducto.ImageUrl = "/covesR/design/Diesel.jpg"
                    ImgProducto2.ImageUrl = "/covesR/design/Diesel.jpg"
                    ImgFondaje.ImageUrl = "/covesR/design/FondajeBlanco.jpg"
                    ColorProducto = System.Drawing.Color.Black

            End Select

            ' Draws the initial and final volume images into the physical graphics folder. The
            ' file name is "graficainicial" or "graficafinal", then the product, then Cadena, then
            ' ".jpg".
            dibujar_tanques.DibujaTanqueRecepciones(Server.MapPath(Application("FolderGraficos")) & "graficainicial" & LProducto.Text & Cadena & ".jpg", Server.MapPath(Application("FolderGraficos")), LVolumenInicial.Text, 0, CVolumenFondaje.Text, ColorProducto, CCapacidad.Text, LTanque.Text, 0, LProducto.Text, Fechas.FechaHora(Reader("FechaRecepcion")))
            dibujar_tanques.DibujaTanqueRecepciones(Server.MapPath(Application("FolderGraficos")) & "grafica" & "final" & LProducto.Text & Cadena & ".jpg", Server.MapPath(Application("FolderGraficos")), LVolumenFinal.Text, 0, CVolumenFondaje.Text, ColorProducto, CCapacidad.Text, LTanque.Text, 0, LProducto.Text, Fechas.FechaHora(Reader("FechaRecepcion")))
            ' These URLs use the virtual folder with the same names the two drawing calls wrote,
            ' so any change to a name must be made in both places.
            ImgVolumenInicial.ImageUrl = Application("FolderGraficos") + "graficainicial" + LProducto.Text + Cadena + ".jpg"
            ImgVolumenFinal.ImageUrl = Application("FolderGraficos") + "graficafinal" + LProducto.Text + Cadena + ".jpg"

            ' The -1 from the query's isnull means there is no neighbour in that direction, so
            ' that button is hidden.
            If CNumRecepcionAnterior.Text = "-1" Then
                BtnAtras.Visible = False
            Else
                BtnAtras.Visible = True
            End If

            If CNumRecepcionSiguiente.Text = "-1" Then
                BtnSiguiente.Visible = False
            Else
                BtnSiguiente.Visible = True
            End If
           
        Catch
            ' Any failure in the query, the conversions or the drawing closes the connection and
            ' redirects with the error text, passing SqlStr along.
            Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, SqlStr))
        End Try
        Conexion.Close()
    End Sub

    ''' <summary>
    ''' On this postback Page_Load runs first but skips its first-request branch, so only this call
    ''' loads a delivery. It uses the next number left by the last BuscarRecepcion.
    ''' </summary>
    Private Sub BtnSiguiente_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles BtnSiguiente.Click
        BuscarRecepcion(CNumRecepcionSiguiente.Text)
    End Sub

    ''' <summary>
    ''' Mirrors the next button, using the previous number stored by the last BuscarRecepcion.
    ''' </summary>
    Private Sub BtnAtras_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles BtnAtras.Click
        BuscarRecepcion(CNumRecepcionAnterior.Text)
    End Sub

End Class
