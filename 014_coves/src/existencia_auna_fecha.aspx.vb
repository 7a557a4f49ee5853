Imports System.Data.SqlClient


''' <summary>
''' Shows, per product, the total tank volume at the stored reading closest to a chosen date and
''' time, along with the station's header data. Page_Load can first log the user in from request
''' fields. It then requires a numeric user id in session and checks permission 103. On the first
''' request it fills in default date and time values and binds the data. The search button rebinds
''' with whatever the user has entered. DoDataBind opens one connection, runs both queries on the
''' same command, and closes the connection at the end.
''' </summary>
Public Class existencia_auna_fecha
    Inherits System.Web.UI.Page

#Region "Código generado por el Diseñador de Web Forms"

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Session.Item("Action") = "/covesR/gasolinera/corteturno/listar_cortes_turno.aspx?algo=0"

        ' When Bandera is "1", the credentials in the request replace the session identity, and
        ' the numeric check that follows decides whether the page continues.
        If Request.Item("Bandera") = "1" Then
            Dim obj As New AccesoCoves
            obj.ValidarUsuarioCOVES(Application.Item("Conexion"), Request.Item("CSobreNombre"), Request.Item("CClave"), Request.Item("NumEs"))
            Session.Item("Usuario_COVES") = obj.NumUsuarioCOVES
            Session.Item("SobreNombre") = obj.SobreNombre
            Session.Item("NumEs") = Request.Item("NumEs")
            LUsuario.Text = Session.Item("SobreNombre")
        End If

        If Not IsNumeric(Session.Item("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If

        LUsuario.Text = Session.Item("SobreNombre")

        Dim obj2 As New AccesoCoves
        ' Permiso returns 0 when the lookup fails, which leads to the error page with
        ' Err.Description; -1 stores the denial messages in session and redirects; 1 lets the page
        ' continue.
        Select Case obj2.Permiso(Application.Item("Conexion"), Session.Item("Usuario_COVES"), 103)

            Case 0 : Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application.Item("BD") & ", Servidor: " & Application.Item("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session.Item("mensaje1") = "Usuario no tiene Privilegios"
                Session.Item("mensaje2") = "Privilegio Denegado: Existencias"
                Session.Item("mensaje3") = "Opcion: Existencia a una Fecha"
                Response.Redirect("/covesR/coves.aspx?mensaje=1")
            Case 1
        End Select

        ' Defaults are set only on the first request, so entered values survive postbacks; errors
        ' here are ignored, which leaves the grid empty.
        If Not Page.IsPostBack Then
            Dim sSql As String = ""
            Try
                CFecha.Text = FormatDateTime(Now, DateFormat.ShortDate)
                CHora.Text = "0000"
                DoDataBind()
            Catch
                'No hace nada
            End Try
        End If
    End Sub

    Protected Sub DoDataBind()
        Dim conn As SqlConnection = Nothing
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader = Nothing

        Dim sSQL As String = ""
        Dim sConn As String = Application("Conexion")

        Try
            conn = New SqlConnection(sConn)
            conn.Open()
            cmd.Connection = conn
        Catch
            Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application.Item("BD") & ", Servidor: " & Application.Item("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' Finds the nearest reading at or after @Fecha (FechaFin) and at or before it
            ' (FechaIni), with their signed minute distances. A missing side gets the large isnull
            ' default, so it loses the comparison. The closer side wins, and ties go to the later
            ' reading. For example, with @Fecha at 10:00 and readings at 09:50 and 10:20, 10 < 20
            ' selects 09:50. Volumes within ±30 seconds of that reading are then summed per
            ' product. Dateformat dmy makes the text parameter parse as day-month-year.
            sSQL = "Declare @FechaIni Datetime, @FechaFin Datetime, @SecIni Float,@SecFin Float,@Fecha Datetime " & _
                    "Set Dateformat dmy " & _
                    "Set @Fecha = @FechaTexto " & _
                    "Select @FechaFin = Min(Fecha), @SecFin = isnull(DATEDIFF(minute, Min(Fecha), @Fecha), 52560000) " & _
                    "From TExistenciasTanques " & _
                    "Where Fecha >= @Fecha " & _
                   "Select @FechaIni = Max(Fecha), @SecIni = isnull(DATEDIFF(minute, Max(Fecha), @Fecha), 52560000) " & _
                    "From TExistenciasTanques " & _
                    "Where Fecha <= @Fecha " & _
                    "if Abs(@SecIni) < Abs(@SecFin) " & _
                    "Select Fecha = Convert(Char(16), Min(Fecha),21), TProductos.Descripcion, Str(Sum(VolumenTotal), 21,3) as VolumenTotal " & _
                    "From TExistenciasTanques, TTanques, TProductos " & _
                    "Where 	TExistenciasTanques.NumTanque = TTanques.NumTanque and " & _
                    "TTanques.Producto = TProductos.Producto and " & _
                    "Fecha Between DATEADD(second, -30, @FechaIni) and DATEADD(second, 30, @FechaIni) " & _
                    "Group by TProductos.Descripcion  " & _
                    "else " & _
                    "Select Fecha = Convert(Char(16), Min(Fecha),21), TProductos.Descripcion, Str(Sum(VolumenTotal), 21,3) as VolumenTotal " & _
                    "From TExistenciasTanques, TTanques, TProductos " & _
                    "Where 	TExistenciasTanques.NumTanque = TTanques.NumTanque and " & _
                    "TTanques.Producto = TProductos.Producto and " & _
                    "Fecha Between DATEADD(second, -30, @FechaFin) and DATEADD(second, 30, @FechaFin) " & _
                    "Group by TProductos.Descripcion "

            cmd.CommandText = sSQL
            ' The date and the hour field are joined into one text value, which SQL converts to a
            ' date under dmy.
            cmd.Parameters.AddWithValue("@FechaTexto", CFecha.Text & " " & Fechas.Hora5(CHora.Text))
            dr = cmd.ExecuteReader
            ' The reader is bound directly and closed in Finally only after the grid has consumed
            ' it.
            DatosExistencias.DataSource = dr
            DatosExistencias.DataBind()
        Catch
            If conn IsNot Nothing Then conn.Close()
            Response.Redirect(Application.Item("PaginaError") & "?back=-2&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, sSQL))
        Finally
            If dr IsNot Nothing Then dr.Close()
        End Try

        Try
            sSQL = "Select RazonSocial, Siglas, RFC, ClavePemex " & _
                   "From TEstaciones " & _
                   "Where NumEs = @NumEs"
            cmd.CommandText = sSQL
            ' The command is reused for the second query, so @FechaTexto is removed before @NumEs
            ' is added.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString())
            dr = cmd.ExecuteReader
            ' If no station row matches, reading the items throws, and the Catch sends the user to
            ' the error page.
            dr.Read()
            LRazonSocial.Text = dr.Item("RazonSocial")
            LSiglas.Text = dr.Item("Siglas")
            LRFC.Text = dr.Item("RFC")
            LClavePemex.Text = dr.Item("ClavePemex")
            dr.Close()
        Catch
            Response.Redirect(Application.Item("PaginaError") & "?back=-2&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, sSQL))
        Finally
            ' Closes the single connection that both queries used.
            conn.Close()
        End Try
    End Sub

    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        ' Rebinds using the current CFecha and CHora text.
        DoDataBind()
    End Sub

End Class
