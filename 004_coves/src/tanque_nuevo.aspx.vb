' Implements a page for adding a storage tank to a station, with its data and a log entry written
' together in one database transaction. Page_Load checks the session user, which can come from
' credentials in the query string. It then requires permission 91 and, on the first load only,
' fills the station, product, controller and state drop-downs from one shared connection.
' BtnAceptar_Click reads the station's ClavePemex, inserts the tank, and reads the product's
' ClavePemex through the new tank row. It then builds a summary text and inserts it into
' TBitacoraCoves before committing. Any failing step rolls back and redirects to the application
' error page, and success returns to the tank list.
Imports System.Data.SqlClient
Partial Public Class tanque_nuevo
    Inherits System.Web.UI.Page


    Private Sub Page_Init(sender As Object, e As System.EventArgs) Handles Me.Init
        'CODEGEN: El Diseñador de Web Forms de ASP.NET requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Stores this page's address under "Action" on every request, before any of the redirects
        ' below can end the request.
        Session("Action") = "/covesR/tanques/admintanques/tanque_nuevo.aspx?algo=0"


        ' With Bandera=1 the request carries the nickname, password and station. They are
        ' validated, and the resulting user number, nickname and station are copied into the
        ' session, which later requests and the insert handler read.
        If Request("Bandera") = "1" Then 'Ingresa por primera vez al menu
            Dim AccesoCoves As New AccesoCoves
            AccesoCoves.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), Request("NumEs"))
            Session("Usuario_COVES") = AccesoCoves.NumUsuarioCOVES
            Session("SobreNombre") = AccesoCoves.SobreNombre
            Session("NumEs") = Request("NumEs")
            LUsuario.Text = Session("SobreNombre")
        End If
        ' A non-numeric user number means validation failed or the session has no user. The
        ' redirect ends the request, so the permission check and the data loading below never run
        ' for it.
        If Not IsNumeric(Session("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If
        LUsuario.Text = Session("SobreNombre")

        Dim AccesoCoves2 As New AccesoCoves
        ' Permiso returns 0 on error, -1 when the user lacks privilege 91 and 1 when it is
        ' granted. Only case 1 lets execution continue past this block.
        Select Case AccesoCoves2.Permiso(Application("Conexion"), Session("Usuario_COVES"), 91)

            Case 0 'Error
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'Permiso denegado
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Tanques"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Response.Redirect("/covesR/coves.aspx?mensaje=1")
            Case 1
                'Permiso concedido
        End Select

        ' The drop-downs are bound only on the first request. On postbacks their items and the
        ' user's selections come back from view state, so rebinding would reset the choices before
        ' BtnAceptar_Click reads them.
        If Not Page.IsPostBack Then

            Dim CONNECTIONSTRING As String     'Se declaran cadena de conexion a la base de datos
            Dim SQLSTRING As String     'Se declaran variables para almacenar instruccion SQL
            Dim myconnection As SqlConnection = Nothing  'Se declaran variables para conexion
            ' One command object is reused for all four queries. Each reader is closed before the
            ' next ExecuteReader, because a connection can have only one open reader at a time.
            Dim mvarcommand As New SqlCommand
            Dim thisReader As SqlDataReader = Nothing
            SQLSTRING = ""

            CONNECTIONSTRING = Application("Conexion")

            Try
                myconnection = New SqlConnection(CONNECTIONSTRING)
                myconnection.Open()
                mvarcommand.Connection = myconnection

            Catch
                ' If the connection cannot be opened, the redirect ends the request, so the
                ' queries below never run with a closed connection.
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            'Número de Estacion
            Try
                SQLSTRING = "Select NumEs, Siglas From TEstaciones Where NumEs > 0"
                mvarcommand.CommandText = SQLSTRING
                thisReader = mvarcommand.ExecuteReader()
                CNumEs.DataSource = (thisReader)
                CNumEs.DataBind()
                ' Preselects the station remembered in the session when it is positive. If no item
                ' has that value, no station ends up selected.
                If Session("NumES") > 0 Then
                    CNumEs.SelectedIndex = CNumEs.Items.IndexOf(CNumEs.Items.FindByValue(Session("NumEs")))
                End If
                thisReader.Close()

            Catch
                ' On a query failure, the failing SQL text is passed with the error description to
                ' the error page.
                Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, SQLSTRING))
            End Try

            'Producto
            Try
                SQLSTRING = "Select * From TProductos Where Tipo = 1 and Producto > 0"
                mvarcommand.CommandText = SQLSTRING
                thisReader = mvarcommand.ExecuteReader()
                CProducto.DataSource = (thisReader)
                CProducto.DataBind()
                thisReader.Close()

            Catch
                Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, SQLSTRING))
            End Try

            'Controladores Tanques
            Try
                SQLSTRING = "Select * From TControladoresTanques Where NumControladorTanques>0"
                mvarcommand.CommandText = SQLSTRING
                thisReader = mvarcommand.ExecuteReader()
                CNumControladorTanques.DataSource = (thisReader)
                CNumControladorTanques.DataBind()
                thisReader.Close()

            Catch
                Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, SQLSTRING))
            End Try

            'Estado Tanque
            Try
                SQLSTRING = "Select EstadoPemex, Descripcion From TTEstadoPemex "
                mvarcommand.CommandText = SQLSTRING
                thisReader = mvarcommand.ExecuteReader()
                CEstadoTanque.DataSource = (thisReader)
                CEstadoTanque.DataBind()
                thisReader.Close()

            Catch
                Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, SQLSTRING))
            Finally
                ' Only this last block closes the connection. The earlier catch blocks leave the
                ' page through a redirect instead.
                myconnection.Close()
            End Try
        End If


    End Sub

    Private Sub BtnSalir2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSalir2.Click
        ' Leaves without saving anything and returns to the tank list.
        Response.Redirect("/covesR/tanques/admintanques/listar_tanques.aspx")
    End Sub


    ''' <summary>
    ''' Writes the tank and its log entry as one unit of work. The order matters because the product
    ''' key lookup reads the row inserted just before it.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim SQLSTRING As String     'Se declaran variables para almacenar instruccion SQL
        Dim CONNECTIONSTRING As String     'Se declaran cadena de conexion a la base de datos
        Dim myconnection As SqlConnection = Nothing  'Se declaran variables para conexion
        Dim mvarcommand As New SqlCommand
        Dim thisReader As SqlDataReader = Nothing
        Dim myTransaction As SqlTransaction = Nothing
        SQLSTRING = ""

        CONNECTIONSTRING = Application("Conexion")   'Leer cadena de conexion

        Try
            myconnection = New SqlConnection(CONNECTIONSTRING)   'Se inicializan conexiones
            myconnection.Open()
            ' Every statement below must run on this transaction. A SqlCommand on a connection
            ' with a pending transaction fails unless its Transaction property is set.
            myTransaction = myconnection.BeginTransaction()
            mvarcommand.Connection = myconnection
            mvarcommand.Transaction = myTransaction

        Catch
            ' The connection is closed here because this catch redirects before any later cleanup
            ' could run.
            If myconnection IsNot Nothing Then myconnection.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Obtener Clave Pemex Estacion
        Dim ClavePemexEstacion As String
        Try
            SQLSTRING = "Select ClavePemex From TEstaciones Where NumEs = @NumEs"
            ' The command is reused for each statement, so parameters from the previous statement
            ' are cleared first.
            mvarcommand.Parameters.Clear()
            mvarcommand.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString())
            mvarcommand.CommandText = SQLSTRING
            thisReader = mvarcommand.ExecuteReader()
            ' If the station has no row, Read returns False and reading the column throws. The
            ' catch below then rolls back and redirects.
            thisReader.Read()
            ClavePemexEstacion = thisReader("ClavePemex")
            thisReader.Close()
        Catch
            myTransaction.Rollback()
            myconnection.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, SQLSTRING))
        End Try

        'Insertar Tanque
        Try
            SQLSTRING = "Insert Into TTanques " & _
                        "(NumEs, NumTanque, NumTanqueVeederRoot, Descripcion, Producto, EstadoTanque, Capacidad, " & _
                        "VolumenFondaje, VolumenMinimo, NumControladorTanques) Values (" & _
                        "@NumEs, @NumTanque, @NumTanqueVeederRoot, @Descripcion, @Producto, " & _
                        "@EstadoTanque, @Capacidad, @VolumenFondaje, @VolumenMinimo, @NumControladorTanques)"
            mvarcommand.Parameters.Clear()
            ' All values are sent as strings, so the database converts them to the column types.
            ' An entry it cannot convert makes the insert fail, and the transaction is rolled
            ' back.
            mvarcommand.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString())
            mvarcommand.Parameters.AddWithValue("@NumTanque", CNumTanque.Text)
            mvarcommand.Parameters.AddWithValue("@NumTanqueVeederRoot", CNumTanqueVeederRoot.Text)
            mvarcommand.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            mvarcommand.Parameters.AddWithValue("@Producto", CProducto.SelectedItem.Value.ToString())
            mvarcommand.Parameters.AddWithValue("@EstadoTanque", CEstadoTanque.SelectedItem.Value.ToString())
            mvarcommand.Parameters.AddWithValue("@Capacidad", CCapacidad.Text)
            mvarcommand.Parameters.AddWithValue("@VolumenFondaje", CVolumenFondaje.Text)
            mvarcommand.Parameters.AddWithValue("@VolumenMinimo", CVolumenMinimo.Text)
            mvarcommand.Parameters.AddWithValue("@NumControladorTanques", CNumControladorTanques.SelectedItem.Value.ToString())
            mvarcommand.CommandText = SQLSTRING
            mvarcommand.ExecuteNonQuery()
        Catch
            ' Rolling back here undoes nothing yet written except this failed insert, and the
            ' redirect stops the remaining steps.
            myTransaction.Rollback()
            myconnection.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, SQLSTRING))
        End Try

        'Obtener Clave Pemex Producto
        Dim ClavePemexProducto As String
        Try
            ' The product key is found through the tank just inserted, matched by tank number and
            ' station. This works because the query runs inside the same uncommitted transaction,
            ' which can see its own insert.
            SQLSTRING = "Select ClavePemex From TProductos Where Producto = (Select Producto From TTanques Where NumTanque = @NumTanque and NumEs = @NumEs)"
            mvarcommand.Parameters.Clear()
            mvarcommand.Parameters.AddWithValue("@NumTanque", CNumTanque.Text)
            mvarcommand.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString())
            mvarcommand.CommandText = SQLSTRING
            thisReader = mvarcommand.ExecuteReader()
            thisReader.Read()
            ' If no tank or product matches, reading the column throws and the whole transaction
            ' is rolled back.
            ClavePemexProducto = thisReader("ClavePemex")
            thisReader.Close()
        Catch
            myTransaction.Rollback()
            myconnection.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, SQLSTRING))
        End Try

        'Generar Descripcion
        Dim Descripcion As String

        ' Usable capacity is capacity minus bottom volume, appended right after the label. For
        ' example, capacity 20000 and bottom 500 give "CapTot20000 CapUti19500 CapFon500". The
        ' state is written by its displayed text, not its value.
        Descripcion = "Alta CliPem" & ClavePemexEstacion & " TQ" & CNumTanque.Text & " Prod" & ClavePemexProducto & " CapTot" & _
                      CCapacidad.Text & " CapUti" & (CDbl(CCapacidad.Text) - CDbl(CVolumenFondaje.Text)).ToString & " CapFon" & _
                      CVolumenFondaje.Text & " " & CEstadoTanque.SelectedItem.Text
        'Insertar Bitácora
        Try
            ' The log row ties the current session user to the station, the tank number and the
            ' composed summary text.
            SQLSTRING = "Insert Into TBitacoraCoves (NumUsuarioCoves, NumEs, NumTanque, Descripcion) Values (@NumUsuarioCoves, @NumEs, @NumTanque, @Descripcion)"
            mvarcommand.Parameters.Clear()
            mvarcommand.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES").ToString())
            mvarcommand.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString())
            mvarcommand.Parameters.AddWithValue("@NumTanque", CNumTanque.Text)
            mvarcommand.Parameters.AddWithValue("@Descripcion", Descripcion)
            mvarcommand.CommandText = SQLSTRING
            mvarcommand.ExecuteNonQuery()
        Catch
            ' A failed log insert also discards the tank insert, so a tank is never saved without
            ' its log entry.
            myTransaction.Rollback()
            myconnection.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, SQLSTRING))
        End Try

        Try
            ' Committing makes the tank row and the log row permanent together. Any earlier
            ' failure has already rolled back and redirected, so this point is reached only after
            ' all four statements succeeded.
            myTransaction.Commit()
        Catch
            myTransaction.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, SQLSTRING))
        Finally
            ' The connection is closed whether the commit succeeds or fails.
            myconnection.Close()
        End Try

        Try
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' Reached only when no earlier redirect has ended the request, that is, after a successful
        ' commit.
        Response.Redirect("/covesR/tanques/admintanques/listar_tanques.aspx")
    End Sub
End Class
