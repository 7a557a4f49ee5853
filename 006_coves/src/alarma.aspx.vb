' Shows one tank reception for the current station. Page_Load checks the user, fills the station
' header and, on the first request only, displays the station's newest reception. BuscarRecepcion
' loads one reception by number together with its tank data and neighbouring reception numbers,
' draws before and after tank images, and toggles the navigation buttons. The two button handlers
' page through receptions using the neighbour numbers that BuscarRecepcion last stored in
' CNumRecepcionAnterior and CNumRecepcionSiguiente. Database errors send the browser to the page
' named in Application("PaginaError").
Imports System.Web.UI.WebControls
Imports System.Math
Imports System.Drawing

Partial Public Class alarma
    Inherits System.Web.UI.Page
#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region
    ''' <summary>
    ''' Runs on every request, including the postbacks raised by BtnAtras and BtnSiguiente. It opens
    ''' its own connection, which is separate from the one BuscarRecepcion opens.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Conn As SqlClient.SqlConnection
        Dim Command As SqlClient.SqlCommand
        Dim Datos As SqlClient.SqlDataReader
        Dim strQuery, Conexion As String

        ' Records this page's address in the session on each load so that other pages can return
        ' here.
        Session("Action") = "/covesR/tanques/alarmas/alarma.aspx?algo=0"

        ' When Bandera is "1", the request carries credentials and a station number. These are
        ' validated, and the resulting user number, nickname and station are stored in the session
        ' before the session check below runs.
        If Request("Bandera") = "1" Then
            Dim acceso As New AccesoCoves
            acceso.ValidarUsuarioCOVES(CType(Application("Conexion"), String), Request("CSobreNombre"), Request("CClave"), CType(Request("NumEs"), Integer))
            Session("Usuario_COVES") = acceso.NumUsuarioCOVES
            Session("SobreNombre") = acceso.SobreNombre
            Session("NumEs") = Request("NumEs")
            LUsuario.Text = CType(Session("SobreNombre"), String)
        End If

        ' A missing or non-numeric user number in the session means nobody is logged in, so the
        ' request is sent back to the login page before any database work starts.
        If Not IsNumeric(Session("Usuario_COVES")) Then Response.Redirect("/covesR/coves.aspx?session=1")
        LUsuario.Text = CType(Session("SobreNombre"), String)

        Conn = Nothing
        Command = New SqlClient.SqlCommand
        Datos = Nothing
        strQuery = ""
        Conexion = CType(Application("Conexion"), String)
        CNumRecepcion.Text = Request("NumRecepcion")
        'Abrimos una conexión con la base de datos
        Try
            Conn = New SqlClient.SqlConnection(Conexion)
            Conn.Open()
            Command.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' Loads the header of the station held in Session("NumEs"). The parameters are cleared
        ' afterwards so that the same Command can be reused for the next query.
        Try
            strQuery = "Select RazonSocial, Siglas, RFC, ClavePemex From TEstaciones Where NumEs = @NumEs"
            Command.CommandText = strQuery
            Command.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
            Datos = Command.ExecuteReader()
            ' The result of Read is not checked. If no station row matches, the field access below
            ' throws and the catch redirects to the error page with the query text.
            Datos.Read()

            LRazonSocial.Text = CType(Datos("RazonSocial"), String)
            LSiglas.Text = CType(Datos("Siglas"), String)
            LRFC.Text = CType(Datos("RFC"), String)
            LClavePemex.Text = CType(Datos("ClavePemex"), String)
            Datos.Close()
            Command.Parameters.Clear()

        Catch
            'Cuando ocurre un error redireccionamos a la siguiente página
            If Conn IsNot Nothing Then Conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, strQuery))
        End Try

        ' Only the first GET picks a reception automatically. On postbacks, the button handlers
        ' choose which reception to show.
        If Page.IsPostBack = False Then
            Try
                ' TOP 1 with a descending order returns the highest NumRecepcion for the station.
                ' For example, if the station has receptions 5, 8 and 12, this returns 12.
                strQuery = "Select Top 1 NumRecepcion From TRecepcion as TR Where NumEs = @NumEs Order By NumRecepcion desc"
                Command.CommandText = strQuery
                Command.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
                Datos = Command.ExecuteReader()
                Datos.Read()

                ' If the station has no receptions, the field access throws and the empty catch
                ' leaves the reception fields as they are, with no redirect.
                BuscarRecepcion(CType(Datos("NumRecepcion"), Integer))
            Catch
            End Try
        End If

        ' Conn is only closed here on the paths that did not redirect earlier.
        Conn.Close()
    End Sub

    ''' <summary>
    ''' Fills every reception label for NumRecepcion within the current station. The previous and
    ''' next reception numbers are written into hidden fields, which the button handlers read on
    ''' later postbacks.
    ''' </summary>
    Protected Sub BuscarRecepcion(ByVal NumRecepcion As Integer)
        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim Command As New SqlClient.SqlCommand
        Dim Datos As SqlClient.SqlDataReader = Nothing
        Dim strQuery, Conexion As String
        Dim ColorProducto As Color

        strQuery = ""
        Conexion = CType(Application("Conexion"), String)
        CNumRecepcion.Text = CType(NumRecepcion, String)
        'Abrimos una conexión con la base de datos
        Try
            Conn = New SqlClient.SqlConnection(Conexion)
            Conn.Open()
            Command.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' Each subquery joins through TTanques on both NumTanque and NumEs. The anterior and
            ' siguiente subqueries pick the nearest lower and nearest higher reception of the same
            ' station, and ISNULL turns "none" into -1. For example, viewing 8 among 5, 8 and 12
            ' gives 5 and 12, while viewing 12 gives 8 and -1.
            strQuery = "Select " + _
                "VolumenRecepcion, " + _
                "TemperaturaFinal, " + _
                "TerminalAlmacenamiento, " + _
                "TipoDocumento, " + _
                "FechaDocumento, " + _
                "FolioDocumento, " + _
                "VolumenDocumentado, " + _
                "FechaRecepcion, " + _
                "VolumenInicial, " + _
                "VolumenFinal, " + _
                "Tanque=(Select Descripcion From TTanques Where NumTanque = TR.NumTanque and NumEs = TR.NumEs), " + _
                "Producto=(Select Descripcion From TProductos Where Producto = (Select Producto From TTanques Where NumTanque = TR.NumTanque and NumEs = TR.NumEs)), " + _
                "Capacidad=(Select Capacidad From TTanques Where NumTanque = TR.NumTanque and NumEs = TR.NumEs), " + _
                "VolumenFondaje=(Select VolumenFondaje From TTanques Where NumTanque = TR.NumTanque and NumEs = TR.NumEs), " + _
                "NumRecepcionAnterior=isnull((Select Top 1 NumRecepcion From TRecepcion Where NumEs = TR.NumEs and NumRecepcion < TR.NumRecepcion Order By NumRecepcion desc),-1), " + _
                "NumRecepcionSiguiente=isnull((Select Top 1 NumRecepcion From TRecepcion Where NumEs = TR.NumEs and NumRecepcion > TR.NumRecepcion Order By NumRecepcion),-1) " + _
                "From TRecepcion as TR " + _
                "Where NumRecepcion = @NumRecepcion and NumEs = @NumEs"
            Command.CommandText = strQuery
            Command.Parameters.AddWithValue("@NumRecepcion", NumRecepcion)
            Command.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
            Datos = Command.ExecuteReader()
            Datos.Read()

            ' Volumes and temperature are rounded to three decimals before display, so 12345.67891
            ' becomes 12345.679.
            LVolumenRecepcion.Text = CType(Math.Round(Datos("VolumenRecepcion"), 3), String)
            LTemperaturaFinal.Text = CType(Math.Round(Datos("TemperaturaFinal"), 3), String)
            LTerminalAlmacenamiento.Text = CType(Datos("TerminalAlmacenamiento"), String)
            LTipoDocumento.Text = CType(Datos("TipoDocumento"), String)
            Try
                ' A NULL FechaDocumento arrives as DBNull, which CType cannot convert to String.
                ' The resulting exception is caught here so that it does not reach the outer
                ' catch.
                LFechaDocumento.Text = CType(Datos("FechaDocumento"), String)
            Catch
                LFechaDocumento.Text = "NO TIENE FECHA"
            End Try
            LFolioDocumento.Text = CType(Datos("FolioDocumento"), String)
            LVolumenDocumentado.Text = CType(Math.Round(Datos("VolumenDocumentado"), 3), String)
            LFechaRecepcion.Text = CType(Datos("FechaRecepcion"), String)
            CCapacidad.Text = CType(Datos("Capacidad"), String)
            CVolumenFondaje.Text = CType(Datos("VolumenFondaje"), String)

            LVolumenInicial.Text = CType(Math.Round(Datos("VolumenInicial"), 3), String)
            LVolumenFinal.Text = CType(Math.Round(Datos("VolumenFinal"), 3), String)

            LTanque.Text = Trim(CType(Datos("Tanque"), String))
            LProducto.Text = Trim(CType(Datos("Producto"), String))
            CNumRecepcionAnterior.Text = CType(Datos("NumRecepcionAnterior"), String)
            CNumRecepcionSiguiente.Text = CType(Datos("NumRecepcionSiguiente"), String)

            ' From here on strQuery holds the return value of BorrarGraficos rather than the SQL
            ' text, so any later error passes that value to the error page.
            strQuery = dibujar_tanques.BorrarGraficos(Server.MapPath(CType(Application("FolderGraficos"), String)))

            Dim strNombreGraficaVolumenInicial As String
            strNombreGraficaVolumenInicial = Now.ToString("yyyyMMddHHmmss")
            ' Picks the fill colour from the trimmed product description. Any description other
            ' than these three leaves ColorProducto at its default value.
            Select Case LProducto.Text
                Case "MAGNA"
                    ColorProducto = Color.Green
                Case "PREMIUM"
                    ColorProducto = Color.Red
                Case "DIESEL"
                    ColorProducto = Color.Black
            End Select

            ' Both image URLs share the same time-based suffix, built from the product name and
            ' the current year, month, day, hour, minute and second.
            dibujar_tanques.DibujaTanqueRecepciones(Server.MapPath(Application("FolderGraficos")) & "graficainicial" & LProducto.Text & strNombreGraficaVolumenInicial & ".jpg", Server.MapPath(Application("FolderGraficos")), LVolumenInicial.Text, 0, CVolumenFondaje.Text, ColorProducto, CCapacidad.Text, LTanque.Text, 0, LProducto.Text, Fechas.FechaHora(Datos("FechaRecepcion")))
            ' Draws the same tank a second time, using the closing volume instead of the opening
            ' volume. All other arguments stay identical.
            dibujar_tanques.DibujaTanqueRecepciones(Server.MapPath(Application("FolderGraficos")) & "graficafinal" & LProducto.Text & strNombreGraficaVolumenInicial & ".jpg", Server.MapPath(Application("FolderGraficos")), LVolumenFinal.Text, 0, CVolumenFondaje.Text, ColorProducto, CCapacidad.Text, LTanque.Text, 0, LProducto.Text, Fechas.FechaHora(Datos("FechaRecepcion")))
            ' The image URLs use the virtual folder path, while the drawing calls above write to
            ' the physical path obtained through Server.MapPath.
            ImgVolumenInicial.ImageUrl = Application("FolderGraficos") + "graficainicial" + LProducto.Text + strNombreGraficaVolumenInicial + ".jpg"

            ImgVolumenFinal.ImageUrl = Application("FolderGraficos") + "graficafinal" + LProducto.Text + strNombreGraficaVolumenInicial + ".jpg"

            ' The value -1 is the sentinel produced by ISNULL in the query, meaning there is no
            ' earlier reception, so the back button is hidden.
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
            'Cuando ocurre un error redireccionamos a la siguiente página
            If Conn IsNot Nothing Then Conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, strQuery))
        End Try

        ' Conn is closed only when the catch above did not already redirect.
        If Conn IsNot Nothing Then Conn.Close()
    End Sub

    ''' <summary>
    ''' Moves to the next reception using the number BuscarRecepcion stored for the reception
    ''' currently shown.
    ''' </summary>
    Private Sub BtnSiguiente_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles BtnSiguiente.Click
        BuscarRecepcion(CType(CNumRecepcionSiguiente.Text, Integer))
    End Sub

    ''' <summary>
    ''' Moves to the previous reception. The button is visible only when that stored number is not
    ''' -1.
    ''' </summary>
    Private Sub BtnAtras_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles BtnAtras.Click
        BuscarRecepcion(CType(CNumRecepcionAnterior.Text, Integer))
    End Sub
End Class
