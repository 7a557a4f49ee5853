' Shows and edits one service station's row in TEstaciones. Page_Load checks the user's login and
' permission 91, then opens a connection. On the first request it fills the state and printer
' lists and resolves NumEs; unless CNUEVA says NUEVA, it loads the station into read-only labels
' and, on the first request only, into the edit controls. BtnModificar switches to the edit panel,
' and BtnGuardar writes the edits back in one transaction, along with shift closing, shift-cut
' counter syncing, dispatcher balance adjustment and an audit entry. COpcion3 and COpcion5 carry
' the options string as it was loaded, so the save can tell whether option 5 changed.
#Region " Imports "

Imports System.Web.HttpServerUtility
Imports System.Data.SqlClient
Imports System.Diagnostics
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Math
#End Region

Public Class estacionservicio1
    Inherits System.Web.UI.Page

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada.
        '
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' Runs on every request, first request and postbacks alike, before any button handler. A
    ''' handler therefore always sees the controls already filled from the database, or, on
    ''' postbacks, keeping what the user typed.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cmd As SqlCommand
        Dim cnn As SqlConnection
        Dim dr As SqlDataReader
        Dim strsql As String
        Dim Conex As String
        ' Stored before the security checks, so it is set even when the request is redirected away
        ' below.
        Session("Action") = "/covesR/gasolinera/estaciondeservicio/estacionservicio.aspx?algo=0"

        '*******************************************************************************
        'SECCION DE CODIGO DE SEGURIDAD

        'NIVEL DE ACCESO======================================================================


        If Request("Bandera") = "1" Then
            ' Only when the request carries Bandera=1 are the posted credentials validated. The
            ' resulting user number and nickname then replace the session values, and NumEs is
            ' copied from the request unchanged.
            Dim usuario As AccesoCoves = New AccesoCoves
            usuario.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), Request("NumEs"))
            Session("Usuario_COVES") = usuario.NumUsuarioCOVES

            Session("SobreNombre") = usuario.SobreNombre
            Session("NumEs") = Request("NumEs")
            LUsuario.Text = Session("SobreNombre")
        End If


        ' A session with no numeric user number goes back to the login page with session=1. This
        ' covers a session that never logged in and one where the validation above produced a
        ' non-numeric value.
        If Not IsNumeric(Session("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If
        ' Refreshed from the session on every request, so the nickname shows even when no login
        ' data was posted.
        LUsuario.Text = Session("SobreNombre")

        Dim AccesosCoves As AccesoCoves = New AccesoCoves

        ' Permission 91 returns 0 when the check itself failed, which leads to the error page with
        ' database and server names. It returns -1 when access is denied, which puts three
        ' messages in Session and sends the user to the main page with mensaje=1. It returns 1
        ' when access is allowed, which simply continues.
        Select Case AccesosCoves.Permiso(Application("Conexion"), Session("Usuario_COVES"), 91)
            '91, Configurar estacion servicio
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=" & "Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Alta Posicion de Carga"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Response.Redirect("/covesR/coves.aspx?mensaje=1")
            Case 1
        End Select

        '=========================================================================================

        cnn = Nothing
        ' The command is created here but only gets its connection once Open succeeds.
        cmd = New SqlCommand
        dr = Nothing

        strsql = ""
        Conex = Application("Conexion")

        Try
            ' Response.Redirect with a single argument ends the response, so a failed Open never
            ' reaches the queries below.
            cnn = New SqlConnection(Conex)
            cnn.Open()
            cmd.Connection = cnn
        Catch

            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=" & "Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        If Not Page.IsPostBack Then
            ' Starts from the query-string NumEs; the workstation lookup further down may replace
            ' it.
            CNumEs.Text = Request("NumEs")

            '---------------------------------------------------------------------------------------
            Dim da As SqlDataAdapter
            Dim ds As DataSet

            Try
                '
                'SE OBTIENEN LOS ESTADOS
                '

                strsql = "Select * From TEstados"
                ' The adapter and dataset are reused for the printer query, so this block must run
                ' first.
                da = New SqlDataAdapter(strsql, cnn)
                ds = New DataSet
                da.Fill(ds, "TEstados")

                CEstado.DataTextField = "Descripcion"
                CEstado.DataValueField = "Estado"
                CEstado.DataSource = ds.Tables("TEstados").DefaultView
                CEstado.DataBind()
                ' A blank entry goes at index 0 so that no state is preselected when the station's
                ' state is not found.
                CEstado.Items.Insert(0, " ")

            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=20&error=" & encripta.QuitarCambioDeLinea(Err.Description, strsql))
            End Try
            '
            'SE OBTIENEN LAS IMPRESORAS
            '
            Try

                ' Reuses the states adapter by swapping its command text and adding @NumEs. Only
                ' printers numbered above 0 for this station are listed. Any failure is ignored
                ' and leaves the list empty.
                strsql = "Select NumImpresora, Descripcion From TImpresoras Where NumImpresora > 0 and NumEs = @NumEs"
                da.SelectCommand.CommandText = strsql
                da.SelectCommand.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                da.Fill(ds, "TImpresoras")

                CNumImpAutoServicio.DataSource = ds.Tables("TImpresoras").DefaultView
                CNumImpAutoServicio.DataBind()
            Catch
            End Try
            '---------------------------------------------------------------------------------------
            Try
                ' Finds the station of the workstation whose Identificador equals
                ' Session("adaptador"). If the session value is missing or no row matches, reading
                ' the field throws and CNumEs keeps the query-string value.
                strsql = "Select NumEs, RazonSocial From TEstaciones Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador )"
                cmd.CommandText = strsql
                cmd.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString)
                dr = cmd.ExecuteReader
                dr.Read()
                CNumEs.Text = dr("NumEs")
                dr.Close()
            Catch
                ' The reader must be closed before this connection can run the station query
                ' below.
                If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            End Try
        End If
        ' For a new station there is no row to read yet, so the connection is simply closed and
        ' the controls stay empty.
        If CNUEVA.Text = "NUEVA" Then
            cnn.Close()
        Else
            Try
                ' Clears @Identificador left over from the workstation lookup so the command
                ' carries only @NumEs.
                cmd.Parameters.Clear()
                ' Returns the station row plus two looked-up descriptions. The printer description
                ' falls back to 0 through isnull when no printer of that station matches
                ' NumImpAutoServicio.
                strsql = "Select *, DescripcionEstado=(Select Descripcion From TEstados Where Estado = TEstaciones.Estado), ImpAutoServicio=isnull((Select Descripcion From TImpresoras Where NumImpresora = TEstaciones.NumImpAutoServicio and NumEs = TEstaciones.NumEs),0) From TEstaciones Where NumEs = @NumEs"
                cmd.CommandText = strsql
                cmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                dr = cmd.ExecuteReader
                ' Only the first row is used; NumEs is treated as identifying a single station.
                dr.Read()

                LRazonSocial.Text = dr("RazonSocial")
                LSiglas.Text = dr("Siglas")
                LClavePemex.Text = dr("ClavePemex")
                LDireccion.Text = dr("Direccion")
                LCiudad.Text = dr("Ciudad")
                LColonia.Text = dr("Colonia")
                LEstado.Text = dr("DescripcionEstado")
                LCodigoPostal.Text = dr("CodigoPostal")
                LRFC.Text = dr("RFC")
                LTelefono.Text = dr("Telefono")
                LFax.Text = dr("Fax")
                LIVA.Text = dr("IVA")
                LNumEs.Text = dr("NumEs")
                LHoraActPresupuestos.Text = FormatDateTime(dr("HoraActPresupuestos"), vbShortTime)
                LTimeOutImpresion.Text = dr("TimeOutImpresion").ToString & " Segundos"
                LPeriodoDeReintentos.Text = dr("PeriodoDeReintentos").ToString & " Minutos"
                LMontoImpAutomatica.Text = dr("MontoImpAutomatica").ToString
                LOpcionesEstacion.Text = Trim(dr("OpcionesEstacion"))
                LIntervaloMinutosCoves.Text = dr("IntervaloMinutosCoves").ToString
                CDespachoPorZonas.Text = dr("DespachoPorZonas")
                LHoraCorteGasolinera.Text = FormatDateTime(dr("HoraCorteGasolinera"), vbShortTime)
                ' A stored 0 means normal price; any other value is shown as billing price.
                If CInt(dr("PrecioEnVentasManuales")) = 0 Then
                    LPrecioEnVentasManuales.Text = "Precio Normal"
                Else : LPrecioEnVentasManuales.Text = "Precio Facturacion"
                End If

                ' Only the value 1 counts as enabled; 0 or any other number shows as disabled.
                If CInt(dr("DespachoPorZonas")) = 1 Then
                    LDespachoPorZonas.Text = "Habilitado"
                Else : LDespachoPorZonas.Text = "Deshabilitado"
                End If

                LDirIPCodiServer.Text = dr("DirIPCodiServer")
                LPuertoCodiServer.Text = dr("PuertoCodiServer")
                LDHCPServer.Text = dr("DHCPServer")
                LPuertaEnlace.Text = dr("PuertaEnlace")
                LMascaraSubred.Text = dr("MascaraSubred")
                LNumImpAutoServicio.Text = dr("ImpAutoServicio")
            Catch
                ' Any missing column or a failed read, including no station row at all, lands on
                ' the error page with code 171 and the SQL text.
                Response.Redirect(Application("PaginaError") & "?back=-1&err=171&ref=" & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, strsql))
            End Try

            ' Edit controls are filled only on the first request. On postbacks they keep the
            ' user's typing, while the labels above are refreshed every time.
            If Me.Page.IsPostBack = False Then
                CRazonSocial.Text = Trim(dr("RazonSocial"))
                CSiglas.Text = Trim(dr("Siglas"))
                CClavePemex.Text = Trim(dr("ClavePemex"))
                CDireccion.Text = Trim(dr("Direccion"))
                CCiudad.Text = Trim(dr("Ciudad"))
                CColonia.Text = Trim(dr("Colonia"))
                ' If no state has this value, FindByValue gives Nothing, IndexOf gives -1, and
                ' SelectedIndex -1 clears the selection.
                CEstado.SelectedIndex = CEstado.Items.IndexOf(CEstado.Items.FindByValue(dr("Estado")))
                CCodigoPostal.Text = Trim(dr("CodigoPostal"))
                CRFC.Text = Trim(dr("RFC"))
                CTelefono.Text = Trim(dr("Telefono"))
                CFax.Text = Trim(dr("Fax"))
                CIVA.Text = Trim(dr("IVA"))
                CHoraActPresupuestos.Text = Fechas.Hora4(FormatDateTime(dr("HoraActPresupuestos"), vbShortTime))
                CTimeOutImpresion.Text = Trim(dr("TimeOutImpresion"))
                CPeriodoDeReintentos.Text = Trim(dr("PeriodoDeReintentos"))
                CMontoImpAutomatica.Text = Trim(dr("MontoImpAutomatica"))

                CIntervaloMinutosCoves.Text = Trim(dr("IntervaloMinutosCoves"))


                COpcionesEstacion.Text = Trim(dr("OpcionesEstacion"))

                CHoraCorteGasolinera.Text = Fechas.Hora4(FormatDateTime(dr("HoraCorteGasolinera"), vbShortTime))
                ' Mid is 1-based and returns "" past the end. For example, options "01101" give
                ' COpcion3 "1" and COpcion5 "1", while a three-character string gives COpcion5 "".
                ' These hidden copies let BtnGuardar detect a change in position 5.
                COpcion3.Text = Mid(COpcionesEstacion.Text, 3, 1)
                COpcion5.Text = Mid(COpcionesEstacion.Text, 5, 1)

                ' Uses the same 0 versus non-zero rule as the price label, choosing radio index 0
                ' or 1.
                If CInt(dr("PrecioEnVentasManuales")) = 0 Then
                    RadioPrecioEnVentasManuales.SelectedIndex = 0
                Else : RadioPrecioEnVentasManuales.SelectedIndex = 1
                End If

                If CInt(dr("DespachoPorZonas")) = 1 Then
                    ChkDespachoPorZonas.Checked = True
                Else : ChkDespachoPorZonas.Checked = False
                End If

                CDirIPCodiServer.Text = Trim(dr("DirIPCodiServer"))
                CPuertoCodiServer.Text = Trim(dr("PuertoCodiServer"))
                CDHCPServer.Text = Trim(dr("DHCPServer"))
                CPuertaEnlace.Text = Trim(dr("PuertaEnlace"))
                CMascaraSubred.Text = Trim(dr("MascaraSubred"))
                ' An unknown printer number leaves nothing selected, and BtnGuardar then saves 0.
                CNumImpAutoServicio.SelectedIndex = CNumImpAutoServicio.Items.IndexOf(CNumImpAutoServicio.Items.FindByValue(dr("NumImpAutoServicio")))

                dr.Close()

            End If

            ' On postbacks the block above is skipped and the reader is still open, so it is
            ' closed here before the connection.
            If Not dr.IsClosed Then dr.Close()

            cnn.Close()

        End If

    End Sub

    ''' <summary>
    ''' Only switches panels; the edit controls were already filled by Page_Load.
    ''' </summary>
    Private Sub BtnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnModificar.Click
        PanelConsulta.Visible = False
        PanelModifica.Visible = True

    End Sub

    ''' <summary>
    ''' Every statement here runs on one connection inside one transaction. Each failure path rolls
    ''' back, closes and redirects, so either the whole save with its side effects is kept or none
    ''' of it is. A successful save ends by reloading the page.
    ''' </summary>
    Private Sub BtnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnGuardar.Click

        Dim CNE As SqlConnection = Nothing
        Dim i As Integer
        Dim DespPorZonas As String
        Dim NumImpAutoServicio As Integer
        Dim NumCorteTurnoPC, NumCorteTurnoEstacion As Integer
        Dim dr As SqlDataReader = Nothing
        Dim cmd As SqlCommand = New SqlCommand
        Dim StrSQL As String = ""
        Dim CoveScon As String = Application("Conexion")
        Dim trans As SqlTransaction = Nothing

        ' Resets the view to the read-only panel, which is what renders if the request is not
        ' redirected.
        PanelConsulta.Visible = True
        PanelModifica.Visible = False

        ' Turned into the literal "1" or "0" because it is placed straight into SQL text rather
        ' than passed as a parameter.
        If ChkDespachoPorZonas.Checked = True Then
            DespPorZonas = "1"
        Else
            DespPorZonas = "0"
        End If


        Try
            CNE = New SqlConnection(CoveScon)
            CNE.Open()
            ' cmd is bound to this transaction, so every later statement through cmd is undone by
            ' a Rollback.
            trans = CNE.BeginTransaction
            cmd.Connection = CNE
            cmd.Transaction = trans
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=" & "Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        '
        'Si la estacion NO va a controlar las ventas manuales por turno entonces se deben 
        'cerrar todos los turnos abiertos
        '
        If DespPorZonas = "0" Then
            Try
                ' Open shifts (Estado 0) of this station that have more than one detail row are
                ' closed, since the station will no longer manage shifts by zone.
                StrSQL = "Select NumCorteTurno, NumDespachador From TCortesTurno Where Estado = 0 and NumEs = @NumEs and (Select Count(*) From TCortesTurnoDetalle Where NumCorteTurno = TCortesTurno.NumCorteTurno) > 1"
                cmd.CommandText = StrSQL
                cmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                dr = cmd.ExecuteReader
                ' Binding the rows to the grid copies them out, so the reader can be closed before
                ' FinalizarTurno runs on the same connection.
                DatosCortes.DataSource = dr
                DatosCortes.DataBind()
                dr.Close()
                cmd.Parameters.Clear()
                For i = 0 To DatosCortes.Items.Count - 1
                    ' Cell 0 holds NumCorteTurno and cell 1 NumDespachador. For example, shift 120
                    ' of dispatcher 7 becomes "Exec FinalizarTurno 120, 7, 0".
                    StrSQL = "Exec FinalizarTurno " & DatosCortes.Items(i).Cells(0).Text & ", " & DatosCortes.Items(i).Cells(1).Text & ", 0"
                    cmd.CommandText = StrSQL
                    cmd.ExecuteNonQuery()
                Next
            Catch
                trans.Rollback()
                CNE.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, StrSQL))
            End Try
        End If

        Try
            ' With no printer selected, SelectedItem is Nothing and the access throws, so the
            ' saved printer number falls back to 0. Otherwise the item's value text is converted
            ' to Integer.
            NumImpAutoServicio = CNumImpAutoServicio.SelectedItem.Value
        Catch
            NumImpAutoServicio = 0
        End Try

        Try
            cmd.Parameters.Clear()

            ' The insert does not use NumImpAutoServicio, TimeOutImpresion, PeriodoDeReintentos,
            ' IntervaloMinutosCoves or HoraCorteGasolinera; those parameters are only added in the
            ' update branch.
            If CNUEVA.Text = "NUEVA" Then
                StrSQL = "Set DateFormat dmy " & _
                         "Insert Into TEstaciones " & _
                         "(NumEs, Siglas, RazonSocial, Direccion, Colonia, Ciudad, Estado, CodigoPostal, Telefono, Fax, RFC, DirIPCodiServer, PuertoCodiServer, PuertaEnlace, MascaraSubred, DHCPServer, iva, MontoImpAutomatica, HoraActPresupuestos, ClavePemex, DespachoPorZonas, PrecioEnVentasManuales, OpcionesEstacion) " & _
                         "Values (@NumEs, @Siglas, @RazonSocial, @Direccion, @Colonia, @Ciudad, @Estado, @CodigoPostal, @Telefono, " & _
                         "@Fax, @RFC, @DirIPCodiServer, @PuertoCodiServer, @PuertaEnlace, " & _
                         "@MascaraSubred, @DHCPServer, @IVA, @MontoImpAutomatica, " & _
                         "@HoraActPresupuestos, " & _
                         "@ClavePemex, " & DespPorZonas & ", @PrecioEnVentasManuales, @OpcionesEstacion)"
            Else

                ' Set DateFormat dmy makes the server read the date strings below as
                ' day-month-year. DespPorZonas and NumImpAutoServicio are placed into the text as
                ' numbers, and every other value is a parameter.
                StrSQL = "Set DateFormat dmy " & _
                         "Update TEstaciones set  RazonSocial = @RazonSocial" & _
                         ", Siglas= @Siglas, ClavePemex= @ClavePemex" & _
                         ", Direccion = @Direccion, Ciudad = @Ciudad" & _
                         ", Colonia = @Colonia, Estado = @Estado" & _
                         ", CodigoPostal = @CodigoPostal, RFC = @RFC" & _
                         ", Telefono = @Telefono, Fax= @Fax, IVA = @IVA" & _
                         ", TimeOutImpresion = @TimeOutImpresion, PeriodoDeReintentos = @PeriodoDeReintentos" & _
                         ", HoraActPresupuestos = @HoraActPresupuestos" & _
                         ", MontoImpAutomatica = @MontoImpAutomatica" & _
                         ", NumImpAutoServicio = " & NumImpAutoServicio.ToString & ", IntervaloMinutosCoves = " & _
                         "@IntervaloMinutosCoves, DirIPCodiServer = @DirIPCodiServer, PuertoCodiServer = " & _
                         "@PuertoCodiServer, PuertaEnlace = @PuertaEnlace, MascaraSubred = @MascaraSubred" & _
                         ", DHCPServer = @DHCPServer" & _
                         ", DespachoPorZonas = " & DespPorZonas & ", PrecioEnVentasManuales = " & _
                         "@PrecioEnVentasManuales, OpcionesEstacion = @OpcionesEstacion" & _
                         ", HoraCorteGasolinera = @HoraCorteGasolinera  Where NumEs = @NumEs"
                cmd.Parameters.AddWithValue("@TimeOutImpresion", CTimeOutImpresion.Text)
                cmd.Parameters.AddWithValue("@PeriodoDeReintentos", CPeriodoDeReintentos.Text)
                cmd.Parameters.AddWithValue("@IntervaloMinutosCoves", CIntervaloMinutosCoves.Text)
                ' Only the time matters here: it is attached to the fixed date 01-01-2001, the
                ' time string being passed through Fechas.Hora5.
                cmd.Parameters.AddWithValue("@HoraCorteGasolinera", Fechas.FechaHora("01-01-2001 " & Fechas.Hora5(CHoraCorteGasolinera.Text)))
            End If
            ' These parameters are shared by the insert and the update, so they are added after
            ' the branch.
            cmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            cmd.Parameters.AddWithValue("@Siglas", CSiglas.Text)
            cmd.Parameters.AddWithValue("@RazonSocial", CRazonSocial.Text)
            cmd.Parameters.AddWithValue("@Direccion", CDireccion.Text)
            cmd.Parameters.AddWithValue("@Colonia", CColonia.Text)
            cmd.Parameters.AddWithValue("@Ciudad", CCiudad.Text)
            ' If the blank first state is chosen, its value " " is what gets saved.
            cmd.Parameters.AddWithValue("@Estado", CEstado.SelectedItem.Value.ToString)
            cmd.Parameters.AddWithValue("@CodigoPostal", CCodigoPostal.Text)
            cmd.Parameters.AddWithValue("@Telefono", CTelefono.Text)
            cmd.Parameters.AddWithValue("@Fax", CFax.Text)
            cmd.Parameters.AddWithValue("@RFC", CRFC.Text)
            cmd.Parameters.AddWithValue("@DirIPCodiServer", CDirIPCodiServer.Text)
            cmd.Parameters.AddWithValue("@PuertoCodiServer", CPuertoCodiServer.Text)
            cmd.Parameters.AddWithValue("@PuertaEnlace", CPuertaEnlace.Text)
            cmd.Parameters.AddWithValue("@MascaraSubred", CMascaraSubred.Text)
            cmd.Parameters.AddWithValue("@DHCPServer", CDHCPServer.Text)
            cmd.Parameters.AddWithValue("@IVA", CIVA.Text)
            cmd.Parameters.AddWithValue("@MontoImpAutomatica", CMontoImpAutomatica.Text)
            ' The budget-update time is stored with today's date, formatted as a short date and
            ' read using the dmy setting above.
            cmd.Parameters.AddWithValue("@HoraActPresupuestos", FormatDateTime(Now(), vbShortDate) & " " & Fechas.Hora5(CHoraActPresupuestos.Text))
            cmd.Parameters.AddWithValue("@ClavePemex", CClavePemex.Text)
            cmd.Parameters.AddWithValue("@PrecioEnVentasManuales", RadioPrecioEnVentasManuales.SelectedItem.Value.ToString)
            cmd.Parameters.AddWithValue("@OpcionesEstacion", COpcionesEstacion.Text)
            cmd.CommandText = StrSQL
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
        Catch
            trans.Rollback()
            CNE.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, StrSQL))
        End Try

        '
        'Si tiene habilitados los Cargos o abonos Manual por producto entonces habilitar la tabla de comentarios para los movimientos
        '
        If Mid(COpcionesEstacion.Text, 3, 1) = "1" Then
            ' When character 3 of the options is "1", TDetallesMovs is created if sysobjects has
            ' no table by that name. Errors here are swallowed and do not stop the save.
            Try
                StrSQL = "If not Exists (Select * From sysobjects Where Name = 'TDetallesMovs') " & _
                         "Begin " & _
                         "CREATE TABLE dbo.TDetallesMovs ( " & _
                         "NumDetalle int NOT NULL IDENTITY (1, 1), " & _
                         "NumMov int NOT NULL, " & _
                         "Descripcion char(15) NOT NULL " & _
                         ")  ON [PRIMARY] " & _
                         "ALTER TABLE dbo.TDetallesMovs ADD CONSTRAINT " & _
                         "PK_TDetallesMovs PRIMARY KEY CLUSTERED ( " & _
                         "NumDetalle " & _
                         " ) ON [PRIMARY] " & _
                         "END "
                cmd.CommandText = StrSQL
                cmd.ExecuteNonQuery()

            Catch
            End Try
        End If

        ' Runs only when position 5 differs from the value loaded into COpcion5. For example,
        ' options loaded as "00000" and saved as "00001" compare "1" with "0" and enter this
        ' block.
        If Mid(COpcionesEstacion.Text, 5, 1) <> Trim(COpcion5.Text) Then

            Try
                ' The highest cut number over the whole table, with no station filter; isnull
                ' gives 0 when the table is empty.
                StrSQL = "Select isnull(Max(NumCorteTurno), 0) as NumCorteTurno From TCortesTurno "

                cmd.CommandText = StrSQL
                dr = cmd.ExecuteReader
                dr.Read()
                NumCorteTurnoEstacion = dr("NumCorteTurno")
                dr.Close()
            Catch
                trans.Rollback()
                CNE.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, StrSQL))
            End Try

            Try
                ' The same maximum for the load-position cut table, so the two counters can be
                ' compared below.
                StrSQL = "Select isnull(Max(NumCorteTurno), 0) as NumCorteTurno From TCortesTurnoPC "

                cmd.CommandText = StrSQL
                dr = cmd.ExecuteReader
                dr.Read()
                NumCorteTurnoPC = dr("NumCorteTurno")
                dr.Close()
            Catch
                trans.Rollback()
                CNE.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, StrSQL))
            End Try

            ' Position 5 switched to "1". The station-level counter is carried over to the
            ' load-position table and every dispatcher balance is brought to zero.
            If Mid(COpcionesEstacion.Text, 5, 1) = "1" Then
                '
                'Solo si se tienen registros de corte de turno de estacion de servicio
                '
                If NumCorteTurnoEstacion > NumCorteTurnoPC Then
                    ' Inserts a placeholder 'AVANCE FOLIO' row with an explicit identity equal to
                    ' the station maximum. For example, station 350 and PC 300 insert row 350, so
                    ' the next PC cut follows it. Entries with cut 0 are then marked -1.
                    Try
                        StrSQL = "SET IDENTITY_INSERT dbo.TCortesTurnoPC ON " & _
                                 "Insert Into TCortesTurnoPC (NumCorteTurno, Descripcion, VentaTotal) " & _
                                 "Values (" & NumCorteTurnoEstacion.ToString & ", 'AVANCE FOLIO', 0) " & _
                                 "SET IDENTITY_INSERT dbo.TCortesTurnoPC OFF " & _
                                 "Update TEntradasSalidas Set NumCorteTurno = -1 Where NumCorteTurno = 0 "

                        cmd.CommandText = StrSQL
                        cmd.ExecuteNonQuery()
                    Catch
                        trans.Rollback()
                        CNE.Close()
                        Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, StrSQL))
                    End Try
                End If

                Try
                    ' The cursor visits every dispatcher with NumDesp above 0 that is not marked
                    ' 'BORRADO.'. The absolute balance goes to AbonoDespachador when negative and
                    ' to CargoDespachador otherwise. For example, -150 gives a 150 credit, 80
                    ' gives an 80 charge, and 0 gives a charge of 0.
                    StrSQL = "Declare @NumDespachador int, @Saldo money, @AjustePor money " & _
                             "Declare AjusteDesp Cursor For Select NumDesp, Saldo From TDespachadores " & _
                             "Where NumDesp > 0 and SobreNombre <> 'BORRADO.' " & _
                             "Open AjusteDesp " & _
                             "Fetch Next From AjusteDesp into @NumDespachador, @Saldo " & _
                             "WHILE @@FETCH_STATUS = 0 " & _
                             "BEGIN " & _
                             "set @AjustePor = ABS(@Saldo) " & _
                             "If @Saldo < 0 " & _
                             "Exec dbo.AbonoDespachador @NumEs, @NumDespachador, @UsuarioCoves, @AjustePor, 'ABONO AJUSTE AUTOMATICO' " & _
                             "Else " & _
                             "Exec dbo.CargoDespachador @NumEs, @NumDespachador, @UsuarioCoves, @AjustePor, 'CARGO AJUSTE AUTOMATICO' " & _
                             "FETCH NEXT FROM AjusteDesp into @NumDespachador, @Saldo " & _
                             "End close AjusteDesp deallocate AjusteDesp"

                    cmd.CommandText = StrSQL
                    cmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                    cmd.Parameters.AddWithValue("@UsuarioCoves", Session("Usuario_COVES").ToString)
                    cmd.ExecuteNonQuery()
                    ' Each step clears its parameters, so the audit insert can add @UsuarioCoves
                    ' and @NumEs again without duplicate names.
                    cmd.Parameters.Clear()

                Catch
                    trans.Rollback()
                    CNE.Close()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, StrSQL))
                End Try

                Try
                    ' Stamps the current date on every load position and every dispatcher, with no
                    ' station filter.
                    StrSQL = "Update TPosCarga Set FechaCorte = GetDate() " & _
                             "Update TDespachadores Set FechaUltCorte = GetDate() "
                    cmd.CommandText = StrSQL
                    cmd.ExecuteNonQuery()

                Catch

                    trans.Rollback()
                    CNE.Close()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, StrSQL))
                End Try

            Else
                '
                'Solo si se tienen registros de corte de turno de punto de carga
                '
                If NumCorteTurnoPC > NumCorteTurnoEstacion Then
                    Try
                        ' The opposite direction: when the PC counter is ahead, a placeholder row
                        ' is inserted into TCortesTurno with that number and dispatcher 0. For
                        ' example, PC 410 and station 400 insert row 410 for this NumEs.
                        StrSQL = "SET IDENTITY_INSERT dbo.TCortesTurnoPC ON " & _
                                 "Insert Into TCortesTurno (NumCorteTurno, NumEs, Descripcion, NumDespachador) " & _
                                 "Values (" & NumCorteTurnoPC.ToString & ", @NumEs, 'AVANCE FOLIO', 0) " & _
                                 "SET IDENTITY_INSERT dbo.TCortesTurnoPC OFF"

                        cmd.CommandText = StrSQL
                        cmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                        cmd.ExecuteNonQuery()
                        cmd.Parameters.Clear()
                    Catch
                        trans.Rollback()
                        CNE.Close()
                        Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, StrSQL))
                    End Try
                End If
            End If
        End If

        Try

            ' The audit entry is written inside the same transaction, so it is kept only if the
            ' whole save commits.
            StrSQL = "Insert Into TBitacoraCoves (NumUsuarioCoves, NumEs, Descripcion) " & _
                     "Values (@UsuarioCoves, @NumEs,'Modif de Estacion Servicio')"
            cmd.CommandText = StrSQL
            cmd.Parameters.AddWithValue("@UsuarioCoves", Session("Usuario_Coves").ToString)
            cmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            cmd.ExecuteNonQuery()
        Catch
            trans.Rollback()
            CNE.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=118&ref=" & "Modificacion de Estacion de Servicio: " & CRazonSocial.Text & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, StrSQL))
        End Try



        Try
            ' Nothing above becomes permanent until this commit.
            trans.Commit()
        Catch
            trans.Rollback()
            CNE.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, StrSQL))
        End Try

        CNE.Close()

        ' Reloads with NumEs in the query string, so the next request is a first request that
        ' reads the saved row back fresh.
        Response.Redirect("/covesR/gasolinera/estaciondeservicio/estacionservicio.aspx?NumEs=" & CNumEs.Text)

    End Sub

    Private Sub Button1_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.ServerClick
        Salir()

    End Sub

    Private Sub BtnAtras_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAtras.ServerClick
        Salir()

    End Sub

    ''' <summary>
    ''' Shared exit used by both back buttons; it leads to the station list.
    ''' </summary>
    Protected Sub Salir()
        Response.Redirect("/covesR/gasolinera/estaciondeservicio/listar_estaciones_servicio.aspx")
    End Sub

    Private Sub BtnOpcionesAvanzadas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOpcionesAvanzadas.Click
        Response.Redirect("/covesR/gasolinera/cambiarfolio/cambiar_folio.aspx")
    End Sub

    ''' <summary>
    ''' Runs dbo.InicializarEstacion with no arguments in its own transaction. Page_Load has already
    ''' run for this postback. A failure rolls back and goes to the error page; on success no
    ''' redirect happens and the page renders as loaded.
    ''' </summary>
    Protected Sub BtnInicializarEstacion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnInicializarEstacion.Click
        '
        'Bloque para Inicializar estacion de servicio
        '
        Dim CNE As SqlConnection = Nothing
        Dim cmd As SqlCommand = New SqlCommand
        Dim StrSQL As String = ""
        Dim CoveScon As String = Application("Conexion")
        Dim trans As SqlTransaction = Nothing

        Try
            CNE = New SqlConnection(CoveScon)
            CNE.Open()
            trans = CNE.BeginTransaction
            cmd.Connection = CNE
            cmd.Transaction = trans
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=" & "Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try


            ' DateFormat dmy is set in the same batch so the procedure runs with day-month-year
            ' date parsing.
            StrSQL = "Set DateFormat dmy Exec dbo.InicializarEstacion "

            cmd.CommandText = StrSQL
            cmd.ExecuteNonQuery()
        Catch ex As Exception

            trans.Rollback()
            CNE.Close()
            CNE = Nothing
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, StrSQL))
        End Try

        Try
            trans.Commit()
        Catch ex As Exception

            trans.Rollback()
            CNE.Close()
            CNE = Nothing
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, StrSQL))
        End Try

        CNE.Close()
        CNE = Nothing


    End Sub

End Class
