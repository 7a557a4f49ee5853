Imports System.Data.SqlClient

Partial Class config_veeder
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState


    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init

        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Loads the page in three stages: it accepts a login passed in the request, checks the session
    ''' user and their permission, and on the first request only fills the station labels, the
    ''' console type list and, in edit mode, the controller fields.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim ObjetoConexion As AccesoCoves

        ' Sets the Action session entry to this page's address before any redirect below, so it is
        ' in place even when the user is sent away to log in.
        Session("Action") = "/covesR/veeder-root/config_veeder.aspx?algo=0"

        ' When Bandera is 1, the user name, key and station come in the request. They are checked
        ' here and copied into the session. A NumEs value that is not numeric makes the Integer
        ' conversion throw.
        If Request("Bandera") = "1" Then
            Dim dbCoves As New AccesoCoves
            dbCoves.ValidarUsuarioCOVES(CType(Application("Conexion"), String), Request("CSobreNombre"), Request("CClave"), CType(Request("NumEs"), Integer))
            Session("Usuario_COVES") = dbCoves.NumUsuarioCOVES
            Session("SobreNombre") = dbCoves.SobreNombre
            Session("NumEs") = Request("NumEs")
            LUsuario.Text = CType(Session("SobreNombre"), String)
        End If


        ' Whether the user number came from an earlier request or from the block above, a missing
        ' or non-numeric value sends the user back to the login page with session=1.
        If Not IsNumeric(Session("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If

        LUsuario.Text = CType(Session("SobreNombre"), String)

        ObjetoConexion = New AccesoCoves


        ' Permiso is called with the session user and the fixed code 91. A result of 0 goes to the
        ' error page, -1 stores three message lines and redirects, and 1 continues. Any other
        ' value also continues, because there is no Case Else.
        Select Case ObjetoConexion.Permiso(CType(Application("Conexion"), String), CType(Session("Usuario_COVES"), Integer), 91)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Consola de Telemedicion de Tanques"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Response.Redirect("/covesR/coves.aspx?mensaje=1")
            Case 1
        End Select

        ' Runs only on the first request. On a postback from BtnGuardar, the controls keep the
        ' user's edits instead of being reloaded from the database.
        If Not Page.IsPostBack Then

            'Variables para la conexion a la BD
            Dim cs As SqlClient.SqlCommand
            Dim conexion As SqlClient.SqlConnection = Nothing
            cs = New SqlClient.SqlCommand
            Dim cs_consulta As SqlClient.SqlDataReader = Nothing
            Dim sConexion As String
            Dim sSQL As String = ""
            sConexion = Application("Conexion")

            Try
                conexion = New SqlClient.SqlConnection(sConexion)
                conexion.Open()
                cs.Connection = conexion
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            ' Fills the station header labels for the session's NumEs. Read() is not checked, so a
            ' missing station row or a null column makes the field access fail and leads to the
            ' error page.
            Try
                sSQL = "Select RazonSocial, Siglas, RFC, ClavePemex " & _
                       "From TEstaciones Where NumEs = @NumEs"
                cs.CommandText = sSQL
                cs.Parameters.Clear()
                cs.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
                cs_consulta = cs.ExecuteReader
                cs_consulta.Read()
                LRazonSocial.Text = CType(cs_consulta("RazonSocial"), String)
                LSiglas.Text = CType(cs_consulta("Siglas"), String)
                LRFC.Text = CType(cs_consulta("RFC"), String)
                LClavePemex.Text = CType(cs_consulta("ClavePemex"), String)
                cs_consulta.Close()
            Catch
                If cs_consulta IsNot Nothing Then cs_consulta.Close()
                conexion.Close()
                Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, sSQL))
            End Try

            'TipoConsola Tanques
            Try
                ' The console type list must be bound before the edit block below, because that
                ' block selects an item by value and needs the items to be present.
                sSQL = "Select * From TTipoConsolaTT "
                cs.CommandText = sSQL
                cs.Parameters.Clear()
                cs_consulta = cs.ExecuteReader
                CTipoConsolaTT.DataTextField = "Descripcion"
                CTipoConsolaTT.DataValueField = "TipoConsolaTT"
                CTipoConsolaTT.DataSource = cs_consulta
                CTipoConsolaTT.DataBind()
                cs_consulta.Close()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, sSQL))
            End Try

            ' Accion=M opens an existing controller. The query filters on both the controller
            ' number and the session station, so for example controller 5 is loaded only when its
            ' NumEs matches the current station.
            If Request("Accion") = "M" Then
                'Configuracion de Controlador de Tanques
                Try
                    sSQL = "Select *, TConsola=(Select Descripcion From TTipoConsolaTT Where TipoConsolaTT = TControladoresTanques.TipoConsolaTT) " & _
                           "From TControladoresTanques " & _
                           "Where  NumControladorTanques = @NumControladorTanques And TControladoresTanques.NumEs = @NumEs"

                    cs.CommandText = sSQL
                    cs.Parameters.Clear()
                    cs.Parameters.AddWithValue("@NumControladorTanques", Request("NumControladorTanques").ToString)
                    cs.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
                    cs_consulta = cs.ExecuteReader
                    cs_consulta.Read()
                    ' FindByValue returns Nothing when no item matches, IndexOf then gives -1, and
                    ' SelectedIndex = -1 clears the selection instead of throwing.
                    CTipoConsolaTT.SelectedIndex = CTipoConsolaTT.Items.IndexOf(CTipoConsolaTT.Items.FindByValue(cs_consulta("TipoConsolaTT")))
                    CDescripcion.Text = CType(cs_consulta("Descripcion"), String)
                    ' The stored port is trimmed before matching, so trailing spaces in the column
                    ' do not stop it from matching a list value.
                    CPuerto.SelectedIndex = CPuerto.Items.IndexOf(CPuerto.Items.FindByValue(Trim(cs_consulta("Puerto"))))
                    CVelocidad.SelectedIndex = CVelocidad.Items.IndexOf(CVelocidad.Items.FindByValue(cs_consulta("Velocidad")))
                    CParidad.SelectedIndex = CParidad.Items.IndexOf(CParidad.Items.FindByValue(cs_consulta("Paridad")))
                    CBitsDatos.SelectedIndex = CBitsDatos.Items.IndexOf(CBitsDatos.Items.FindByValue(cs_consulta("BitsDatos")))
                    CBitsStop.SelectedIndex = CBitsStop.Items.IndexOf(CBitsStop.Items.FindByValue(cs_consulta("BitsStop")))
                    CTimeOutTx.Text = CType(cs_consulta("TimeOutTx"), String)
                    CTimeOutRx.Text = CType(cs_consulta("TimeOutRx"), String)

                    ' CNumControladorTanques carries the state between load and save: "-1" means
                    ' insert, and any other value is the key to update. It is set last, so if any
                    ' earlier field fails, the Catch leaves it at "-1".
                    CNumControladorTanques.Text = cs_consulta("NumControladorTanques").ToString

                Catch
                    ' If the row is missing or a field cannot be read, the form falls back to
                    ' new-record mode, and saving will insert instead of update.
                    CNumControladorTanques.Text = "-1"
                End Try

            Else 'Accion=A

                CNumControladorTanques.Text = "-1"

            End If

            conexion.Close()
        End If
    End Sub

    ''' <summary>
    ''' Leaves the form without saving.
    ''' </summary>
    Private Sub BtnSalir2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSalir2.Click
        Salir()
    End Sub

    'Salir de la pagina de configuración
    Protected Sub Salir()
        ' Returns to the controller list page.
        Response.Redirect("/covesR/veeder-root/listar_veeder_roots.aspx")
    End Sub

    ''' <summary>
    ''' Saves the form in one transaction: insert or update, then, for an insert, read the new key,
    ''' then write a log row. It commits and returns to the list only after all of these succeed.
    ''' </summary>
    Private Sub BtnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnGuardar.Click

        Dim cs As SqlClient.SqlCommand
        Dim conexion As SqlClient.SqlConnection = Nothing
        cs = New SqlClient.SqlCommand
        Dim cs_consulta As SqlClient.SqlDataReader = Nothing
        Dim sConexion, sSQL, sAccion As String
        Dim t As SqlClient.SqlTransaction = Nothing
        sSQL = ""
        sConexion = Application("Conexion")

        'Intenta la conexion con la Base de Datos
        Try
            conexion = New SqlClient.SqlConnection(sConexion)
            conexion.Open()
            ' The transaction is attached to the command, so every statement below, including the
            ' identity read, runs inside it.
            t = conexion.BeginTransaction
            cs.Connection = conexion
            cs.Transaction = t
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' "-1" is set at load time for new controllers and for edits whose row could not be read.
        If CNumControladorTanques.Text = "-1" Then
            sSQL = "Insert Into TControladoresTanques (NumEs, Descripcion, Puerto, Velocidad, Paridad, " & _
                   "BitsDatos, BitsStop, TimeOutTx, TimeOutRx, TipoConsolaTT) " & _
                   "Values (@NumEs, @Descripcion, @Puerto, @Velocidad, @Paridad, " & _
                   "@BitsDatos, @BitsStop, @TimeOutTx, @TimeOutRx, @TipoConsolaTT)"
            cs.Parameters.Clear()
            cs.Parameters.AddWithValue("@NumEs", Session("NumEs"))
            cs.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            cs.Parameters.AddWithValue("@Puerto", CPuerto.SelectedItem.Value.ToString)
            cs.Parameters.AddWithValue("@Velocidad", CVelocidad.SelectedItem.Value.ToString)
            cs.Parameters.AddWithValue("@Paridad", CParidad.SelectedItem.Value.ToString)
            cs.Parameters.AddWithValue("@BitsDatos", CBitsDatos.SelectedItem.Value.ToString)
            cs.Parameters.AddWithValue("@BitsStop", CBitsStop.SelectedItem.Value.ToString)
            cs.Parameters.AddWithValue("@TimeOutTx", CTimeOutTx.Text)
            cs.Parameters.AddWithValue("@TimeOutRx", CTimeOutRx.Text)
            cs.Parameters.AddWithValue("@TipoConsolaTT", CTipoConsolaTT.SelectedItem.Value.ToString)

            sAccion = "Nuevo Controlador Tanques"
        Else
            ' The WHERE clause also filters on the session station, so the update cannot change a
            ' controller that belongs to another station, even if the posted key names one.
            sSQL = "Update TControladoresTanques Set " & _
                        " Descripcion = @Descripcion, Puerto = @Puerto, " & _
                        "TipoConsolaTT = @TipoConsolaTT, Velocidad = @Velocidad, " & _
                        "Paridad = @Paridad, BitsDatos = @BitsDatos, " & _
                        "BitsStop = @BitsStop, TimeOutTx = @TimeOutTx, " & _
                        "TimeOutRx = @TimeOutRx Where NumControladorTanques = @NumControladorTanques And NumEs = @NumEs"
            cs.Parameters.Clear()
            cs.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            cs.Parameters.AddWithValue("@Puerto", CPuerto.SelectedItem.Value.ToString)
            cs.Parameters.AddWithValue("@TipoConsolaTT", CTipoConsolaTT.SelectedItem.Value.ToString)
            cs.Parameters.AddWithValue("@Velocidad", CVelocidad.SelectedItem.Value.ToString)
            cs.Parameters.AddWithValue("@Paridad", CParidad.SelectedItem.Value.ToString)
            cs.Parameters.AddWithValue("@BitsDatos", CBitsDatos.SelectedItem.Value.ToString)
            cs.Parameters.AddWithValue("@BitsStop", CBitsStop.SelectedItem.Value.ToString)
            cs.Parameters.AddWithValue("@TimeOutTx", CTimeOutTx.Text)
            cs.Parameters.AddWithValue("@TimeOutRx", CTimeOutRx.Text)
            cs.Parameters.AddWithValue("@NumControladorTanques", CNumControladorTanques.Text)
            cs.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)

            sAccion = "Modificacion Controlador Tanqu"

        End If

        'modificando o insertando en la tabla Tanques
        Try
            ' On failure the transaction is rolled back and the user is sent to the error page.
            ' The ref text there speaks of related records.
            cs.CommandText = sSQL
            cs.ExecuteNonQuery()
        Catch
            t.Rollback()
            conexion.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=El Numero de Tanque no pude ser Modificaco, ya que hay registros relacionados con el&error=" & encripta.QuitarCambioDeLinea(Err.Description, sSQL))
        End Try

        'cuando se inserta un nuevo registro le asigna la llave primaria obtenida por tablas de indentidad
        If CNumControladorTanques.Text = "-1" Then
            Try
                ' Reads the identity value just generated by the insert on this same connection.
                ' For example, if the insert produced key 37, the text box becomes "37" and the
                ' log row below refers to 37 instead of -1.
                cs.CommandText = "Select @@IDENTITY as ident"
                cs.Parameters.Clear()
                cs_consulta = cs.ExecuteReader
                cs_consulta.Read()
                CNumControladorTanques.Text = CType(cs_consulta("ident"), String)
                cs_consulta.Close()
            Catch
                t.Rollback()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, sSQL))
            End Try
        End If

        'Insertando en Bitácora
        Try
            ' The log row is written in the same transaction, so the commit keeps both it and the
            ' controller change, and a rollback discards both.
            sSQL = "Insert Into TBitacoraCoves (NumUsuarioCoves, NumEs, NumControladorTanques, Descripcion) " & _
                   "Values (@NumUsuarioCoves, @NumEs, @NumControladorTanques, @Descripcion)"
            cs.Parameters.Clear()
            cs.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES").ToString)
            cs.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
            ' For an insert this is the key read just above. For an update it is the key loaded
            ' with the form.
            cs.Parameters.AddWithValue("@NumControladorTanques", CNumControladorTanques.Text)
            cs.Parameters.AddWithValue("@Descripcion", sAccion)

            cs.CommandText = sSQL
            cs.ExecuteNonQuery()
        Catch
            t.Rollback()
            conexion.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, sSQL))
        End Try

        ' The Finally block closes the connection whether or not the commit succeeds.
        Try
            t.Commit()
        Catch
            t.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, sSQL))
        Finally
            conexion.Close()
        End Try

        ' Reached only after a successful commit.
        Salir()

    End Sub

End Class
