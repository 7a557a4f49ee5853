' Builds a report page for tank status changes. It opens a SQL connection from the
' application-level connection string and fills the header labels with the data of the session's
' station (NumEs). When TipoReporte is "10", it loads that station's TEstadosTanques rows between
' the two request dates and binds them to the Datos grid. Any failure to connect or query
' redirects to the configured error page with the error text.
Imports System.Data.SqlClient
Partial Public Class reporte_tanques
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada al método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dAdaptador As SqlDataAdapter
        Dim dComando As New SqlCommand
        Dim dConexion As SqlConnection = Nothing
        Dim dLector As SqlDataReader = Nothing
        Dim dTabla As DataSet
        Dim Sql As String
        Dim Cadena As String
        Dim Fecha1 As String
        Dim Fecha2 As String

        Sql = ("" = Request("Sql"))
        Cadena = Application("Conexion")
        Fecha1 = Request("FechaInicial")
        Fecha2 = Request("FechaFinal")
        ' The dates come straight from the request, so they are HTML-encoded before being shown as
        ' the report period.
        LPeriodo.Text = Server.HtmlEncode(Fecha1 + " a " + Fecha2)
        LFechaEmision.Text = FechaHora(Now)

        'Inicio funciones comunes para todos los reportes
        Try
            dConexion = New SqlConnection(Cadena)
            dConexion.Open()
            dComando.Connection = dConexion
        Catch ex As Exception
            ' Response.Redirect ends the response here, so the queries below never run without an
            ' open connection.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' Ciudad is built by appending the state description from TEstados, looked up through
            ' the station's Estado.
            Sql = "Select RazonSocial, Siglas, RFC, ClavePemex, Direccion=LTrim(RTrim(Direccion))+' Col. '+Colonia, Ciudad=Ciudad+(Select Descripcion From TEstados Where Estado = TEstaciones.Estado), Telefono, Fax From TEstaciones Where NumEs = " & Session("NumEs").ToString()
            dComando.CommandText = Sql
            dLector = dComando.ExecuteReader()
            ' The result of Read is not checked. If no station row exists, the first field read
            ' throws, and the Catch redirects.
            dLector.Read()
            LRazonSocial.Text = dLector("RazonSocial")
            LSiglas.Text = dLector("Siglas")
            LDireccion.Text = dLector("Direccion")
            LCiudad.Text = dLector("Ciudad")
            LTelefono.Text = dLector("Telefono")
            LFax.Text = dLector("Fax")
            LRFC.Text = dLector("RFC")
            dLector.Close()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            ' The connection is closed after the header query. The adapter reopens it for its own
            ' fill.
            dConexion.Close()
        End Try
        'Termino funciones comunes para mas de un reporte

        Select Case Request("TipoReporte")
            Case "10"  'Cambio de Estado de Tanques
                ' Set DateFormat dmy makes SQL Server read the two string date parameters as
                ' day-month-year when it compares them with Fecha.
                Sql = "Set DateFormat dmy " _
                    & "Select NumEstadoTanque, NumEs, Descripcion, Fecha, EstadoTanque, " _
                    & "Producto=(Select Descripcion From TProductos Where Producto = (Select Producto From TTanques Where NumTanque = TEstadosTanques.NumTanque and NumEs = TEstadosTanques.NumEs)), " _
                    & "Tanque=(Select Descripcion From TTanques Where NumTanque = TEstadosTanques.NumTanque and NumEs = TEstadosTanques.NumEs) " _
                    & "From TEstadosTanques Where Fecha Between @FechaInicial and @FechaFinal and NumEs = " & Session("NumEs").ToString() & " Order By Fecha"
                Titulo.Text = "Reporte de Cambio de Estado en Tanques"
        End Select

        Try
            dAdaptador = New SqlDataAdapter(Sql, dConexion)
            ' A date that is missing from the request is passed as an empty string, not Nothing.
            dAdaptador.SelectCommand.Parameters.AddWithValue("@FechaInicial", If(Fecha1, ""))
            dAdaptador.SelectCommand.Parameters.AddWithValue("@FechaFinal", If(Fecha2, ""))
            dTabla = New DataSet
            ' Fill opens the closed connection, loads the rows into the table named TABLA, and
            ' closes it again.
            dAdaptador.Fill(dTabla, "TABLA")
            Datos.DataSource = dTabla.Tables("TABLA").DefaultView
            Datos.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + QuitarCambioDeLinea(Err.Description, Sql))
        End Try

    End Sub

End Class
