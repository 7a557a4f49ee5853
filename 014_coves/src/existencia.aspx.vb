Imports System.Data.SqlClient

' Code-behind of ~/tanques/existencias/existencia.aspx (generated class ASP.tanques_existencias_existencia_aspx):
' browses the stock readings of TExistenciasTanques, newest first. A reading is the row of each tank
' taken together (within 30 seconds, as existencia_auna_fecha groups them); each tank is drawn into
' Application("FolderGraficos") and shown in LImagen. The generated class wires no events.
Public Class existencia
    Inherits System.Web.UI.Page

    Protected WithEvents Titulo As System.Web.UI.WebControls.Label
    Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents LRazonSocial As System.Web.UI.WebControls.Label
    Protected WithEvents LSiglas As System.Web.UI.WebControls.Label
    Protected WithEvents LRFC As System.Web.UI.WebControls.Label
    Protected WithEvents LClavePemex As System.Web.UI.WebControls.Label
    Protected WithEvents LHoraExistencia As System.Web.UI.WebControls.Label
    Protected WithEvents LImagen As System.Web.UI.WebControls.Label
    Protected WithEvents CNumExistencia As System.Web.UI.WebControls.TextBox
    Protected WithEvents CFechaAnterior As System.Web.UI.WebControls.TextBox
    Protected WithEvents CFechaSiguiente As System.Web.UI.WebControls.TextBox
    Protected WithEvents CCapacidad As System.Web.UI.WebControls.TextBox
    Protected WithEvents CVolumenFondaje As System.Web.UI.WebControls.TextBox
    Protected WithEvents BtnAtras As System.Web.UI.WebControls.ImageButton
    Protected WithEvents BtnSiguiente As System.Web.UI.WebControls.ImageButton
    Protected WithEvents forma As HtmlControls.HtmlForm

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set before the session check, so it already names this page when the request is
        ' redirected to coves.aspx below.
        Session("Action") = "/covesR/tanques/existencias/existencia.aspx?algo=0"
        ' Bandera=1 marks a request that carries the credentials (CSobreNombre, CClave, NumEs).
        ' The user is validated against them and the session is filled before the numeric check
        ' that follows.
        If Request("Bandera") = "1" Then
            Dim obj As New AccesoCoves
            obj.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), Request("NumEs"))
            Session("Usuario_COVES") = obj.NumUsuarioCOVES
            Session("SobreNombre") = obj.SobreNombre
            Session("NumEs") = Request("NumEs")
        End If
        ' Usuario_COVES is not numeric when it was never set or when validation gave no number.
        ' Response.Redirect ends the request, so the code below runs only for a session that holds
        ' a user number.
        If Not IsNumeric(Session("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If
        LUsuario.Text = Session("SobreNombre")

        Dim obj2 As New AccesoCoves
        ' Option 103 is checked against the Acceso values. 0 means the database was not reached
        ' and goes to the error page with Err.Description. -1 means the user lacks the option and
        ' goes back to coves.aspx with the three session messages. Any other value lets the page
        ' load.
        Select Case obj2.Permiso(Application("Conexion"), Session("Usuario_COVES"), 103)
            Case 0 : Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Existencias"
                Session("mensaje3") = "Opcion: Existencias"
                Response.Redirect("/covesR/coves.aspx?mensaje=1")
        End Select

        ' Only the first request shows the newest reading. Later requests are postbacks from the
        ' arrows, whose handlers call BuscarExistencia with a time.
        If Not Page.IsPostBack Then BuscarExistencia(Nothing)
    End Sub

    ' Shows the reading taken at Fecha (Nothing: the newest one) and keeps the times of the previous
    ' and next readings for the arrows, which are hidden at either end.
    Protected Sub BuscarExistencia(ByVal Fecha As Object)
        Dim Conexion As SqlConnection = Nothing
        Dim Comando As New SqlCommand
        Dim Reader As SqlDataReader
        Dim Tabla As New DataTable
        Dim SqlStr As String = ""
        ' If the connection cannot be opened, the request goes to the error page before any query
        ' runs.
        Try
            Conexion = New SqlConnection(Application("Conexion"))
            Conexion.Open()
            Comando.Connection = Conexion
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            SqlStr = "Select RazonSocial, Siglas, RFC, ClavePemex From TEstaciones Where NumEs = @NumEs"
            Comando.CommandText = SqlStr
            Comando.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString())
            Reader = Comando.ExecuteReader()
            Reader.Read()
            LRazonSocial.Text = Reader("RazonSocial")
            LSiglas.Text = Reader("Siglas")
            LRFC.Text = Reader("RFC")
            LClavePemex.Text = Reader("ClavePemex")
            Reader.Close()

            ' Nothing means no time was chosen, so the reading to show is the newest Fecha of the
            ' station.
            If Fecha Is Nothing Then
                SqlStr = "Select Max(Fecha) From TExistenciasTanques Where NumEs = @NumEs"
                Comando.CommandText = SqlStr
                Fecha = Comando.ExecuteScalar()
            End If
            ' One reading is every row of the station within 30 seconds either side of @Fecha, one
            ' row per tank. FechaAnterior and FechaSiguiente are the nearest times outside that
            ' window. For example, @Fecha 10:00:00 covers 09:59:30 to 10:00:30, and FechaAnterior
            ' must be earlier than 09:59:30. Both columns depend only on NumEs and @Fecha, so
            ' every row carries the same pair.
            SqlStr = "Select NumMovTanque, NumTanque, VolumenTotal, Temperatura, Fecha, " & _
                "Tanque=(Select Descripcion From TTanques Where NumTanque = TE.NumTanque and NumEs = TE.NumEs), " & _
                "Producto=(Select Descripcion From TProductos Where Producto = (Select Producto From TTanques Where NumTanque = TE.NumTanque and NumEs = TE.NumEs)), " & _
                "Capacidad=(Select Capacidad From TTanques Where NumTanque = TE.NumTanque and NumEs = TE.NumEs), " & _
                "VolumenFondaje=(Select VolumenFondaje From TTanques Where NumTanque = TE.NumTanque and NumEs = TE.NumEs), " & _
                "FechaAnterior=(Select Max(Fecha) From TExistenciasTanques Where NumEs = TE.NumEs and Fecha < DATEADD(second, -30, @Fecha)), " & _
                "FechaSiguiente=(Select Min(Fecha) From TExistenciasTanques Where NumEs = TE.NumEs and Fecha > DATEADD(second, 30, @Fecha)) " & _
                "From TExistenciasTanques as TE " & _
                "Where NumEs = @NumEs and Fecha Between DATEADD(second, -30, @Fecha) and DATEADD(second, 30, @Fecha) Order By NumTanque"
            Comando.CommandText = SqlStr
            Comando.Parameters.AddWithValue("@Fecha", Fecha)
            Dim Adaptador As New SqlDataAdapter(Comando)
            Adaptador.Fill(Tabla)

            ' The file names carry the time so that the browser does not show an older picture.
            Dim Carpeta As String = Server.MapPath(Application("FolderGraficos"))
            Dim Cadena As String = Now.ToString("yyyyMMddHHmmss")
            Dim ColorProducto As System.Drawing.Color
            dibujar_tanques.BorrarGraficos(Carpeta)
            LImagen.Text = ""
            ' The arrows start hidden. Each one is turned on only when a row reports a neighbour
            ' time, so they stay hidden at the oldest and newest readings and when the window
            ' holds no rows.
            BtnAtras.Visible = False
            BtnSiguiente.Visible = False
            For Each Fila As DataRow In Tabla.Rows
                CNumExistencia.Text = Fila("NumMovTanque")
                LHoraExistencia.Text = Fechas.FechaHora(Fila("Fecha"))
                CCapacidad.Text = Fila("Capacidad")
                CVolumenFondaje.Text = Fila("VolumenFondaje")
                ' Any other description keeps the colour of the previous tank, or Color's default
                ' value on the first row.
                Select Case Trim(Fila("Producto"))
                    Case "MAGNA" : ColorProducto = System.Drawing.Color.Green
                    Case "PREMIUM" : ColorProducto = System.Drawing.Color.Red
                    Case "DIESEL" : ColorProducto = System.Drawing.Color.Black
                End Select
                ' Tank 3, for example, gives existencia3_<Cadena>.jpg. The tank number keeps the
                ' files of one reading apart, since they all share Cadena.
                Dim Archivo As String = "existencia" & Fila("NumTanque") & "_" & Cadena & ".jpg"
                dibujar_tanques.DibujaTanque(Tabla.Rows.Count, Carpeta & Archivo, Carpeta, Fila("VolumenTotal"), 0, CVolumenFondaje.Text, ColorProducto, CCapacidad.Text, Trim(Fila("Tanque")), Fila("Temperatura"), Trim(Fila("Producto")), LHoraExistencia.Text)
                ' The file is written to the mapped physical folder, but the img tag points at the
                ' virtual folder of the same name.
                LImagen.Text &= "<img src=""" & Application("FolderGraficos") & Archivo & """>"
                If Not IsDBNull(Fila("FechaAnterior")) Then
                    ' The seconds-only format is what the click handler turns back with CDate.
                    ' Dropping fractions of a second still leaves the neighbour row inside the ±30
                    ' s window of the next search.
                    CFechaAnterior.Text = CDate(Fila("FechaAnterior")).ToString("yyyy-MM-dd HH:mm:ss")
                    BtnAtras.Visible = True
                End If
                If Not IsDBNull(Fila("FechaSiguiente")) Then
                    CFechaSiguiente.Text = CDate(Fila("FechaSiguiente")).ToString("yyyy-MM-dd HH:mm:ss")
                    BtnSiguiente.Visible = True
                End If
            Next
        Catch
            ' A failure in any query or drawing goes to the error page with the SQL text that was
            ' last assigned.
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, SqlStr))
        Finally
            Conexion.Close()
        End Try
    End Sub

    Private Sub BtnAtras_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles BtnAtras.Click
        ' The time comes from CFechaAnterior as it was kept from the last display. That reading
        ' becomes the centre of the new window.
        BuscarExistencia(CDate(CFechaAnterior.Text))
    End Sub

    Private Sub BtnSiguiente_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles BtnSiguiente.Click
        BuscarExistencia(CDate(CFechaSiguiente.Text))
    End Sub
End Class
