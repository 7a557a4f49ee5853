''' <summary>
''' Lets a signed-in user edit one printer record of a station and save it. Page_Load optionally
''' validates credentials sent with Bandera=1, requires a numeric user number in session and checks
''' permission 91. On the first request it also reads the row keyed by the NumImpresora and NumEs
''' query values into the form, keeping the original printer number in CNumImpresoraAnt.
''' BtnAceptar_Click writes the form back with an update keyed on that original number, adds a log
''' row in the same transaction, commits and returns to the printer list. CambiaTipoImpresora adapts
''' the form to the selected printer type, both on load and when the type changes.
''' </summary>
Public Class impresora
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        '
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        '
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here

        'Clases para acceder a la base de datos
        Dim oDataAdapter As SqlClient.SqlCommand
        Dim myDataReader As SqlClient.SqlDataReader
        Dim Conn As SqlClient.SqlConnection
        Dim strSQL As String
        Dim strConn As String

        ' Records this page's own address under the session key Action before any permission check
        ' or redirect can happen.
        Session("Action") = "/covesR/gasolinera/impresoras/impresora.aspx?algo=0"

        'validar la entrada del usuario desde la página default de Coves----------------------------
        If Request("Bandera") = "1" Then
            ' Credentials from the request are checked, and the resulting user number and nickname
            ' are stored in session; NumEs is copied straight from the request without validation.
            Dim oAcceso As New AccesoCoves
            oAcceso.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), Request("NumEs"))

            Session("Usuario_COVES") = oAcceso.NumUsuarioCOVES
            Session("SobreNombre") = oAcceso.SobreNombre
            Session("NumEs") = Request("NumEs")
            LUsuario.Text = Session("SobreNombre")
        End If

        'verificar que el usuario tenga acceso a la página------------------------------------------------
        If Not IsNumeric(Session("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If

        LUsuario.Text = Session("SobreNombre")

        Dim permiso As AccesoCoves
        permiso = New AccesoCoves
        ' A result of 0 redirects to the error page with the current Err description, and -1
        ' stores three message lines in session and redirects to the entry page with mensaje=1. A
        ' result of 1 falls through, so loading continues.
        Select Case permiso.Permiso(Application("Conexion"), Session("Usuario_COVES"), 91)  '91=Configuración de estación de carga

            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Alta Posicion de Carga"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Response.Redirect("/covesR/coves.aspx?mensaje=1")
            Case 1

        End Select

        '-------------------------------------------------------------------------------------------------------------

        Conn = Nothing
        ' The command object is created once and reused for the read; its connection is attached
        ' only if Open succeeds.
        oDataAdapter = New SqlClient.SqlCommand
        myDataReader = Nothing
        strSQL = ""
        strConn = Application("Conexion")
        Try
            Conn = New SqlClient.SqlConnection(strConn)
            Conn.Open()
            oDataAdapter.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try


        ' The record is loaded only on the first request; on postbacks the fields are left alone
        ' so the user's edits are not overwritten before the click handlers run.
        If Not Page.IsPostBack Then

            ' The original printer number is kept in its own field so the later update can still
            ' find the row if the user changes CNumImpresora.
            CNumImpresoraAnt.Text = Request("NumImpresora")
            CNumEs.Text = Request("NumEs")

            'Llenar los datos de configuración de la estación seleccionada para edición -----------------------------------
            Try
                strSQL = "Select NumImpresora, NumEs, Descripcion, TipoImpresora, NombreODireccion, MAC, EstadoConexion" &
                    " From TImpresoras" &
                    " Where NumImpresora = @NumImpresora and NumEs = @NumEs"
                oDataAdapter.CommandText = strSQL
                oDataAdapter.Parameters.Clear()
                oDataAdapter.Parameters.AddWithValue("@NumImpresora", CNumImpresoraAnt.Text)
                oDataAdapter.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                myDataReader = oDataAdapter.ExecuteReader()
                ' The result of Read is not checked; if no row matches, the field access that
                ' follows throws, and the catch redirects to the error page.
                myDataReader.Read()
                CNumImpresora.Text = Trim(CStr(myDataReader("NumImpresora")))
                LNumEs.Text = Trim(CStr(myDataReader("NumEs")))
                CDescripcion.Text = Trim(CStr(myDataReader("Descripcion")))
                CNombreODireccion.Text = Trim(CStr(myDataReader("NombreODireccion")))
                CMAC.Text = Trim(CStr(myDataReader("Mac")))
                ' FindByValue returns Nothing when the stored value is not among the list items,
                ' IndexOf then yields -1, and the list ends up with no selection.
                CEstadoConexion.SelectedIndex = CEstadoConexion.Items.IndexOf(CEstadoConexion.Items.FindByValue(myDataReader("EstadoConexion")))
                CTipoImpresora.SelectedIndex = CTipoImpresora.Items.IndexOf(CTipoImpresora.Items.FindByValue(myDataReader("TipoImpresora")))
                ' Runs after the type has been selected, so the labels and the MAC field match the
                ' stored type.
                CambiaTipoImpresora()

            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, strSQL))
            Finally
                ' The Finally block closes the reader and the connection whether or not the read
                ' succeeded.
                If myDataReader IsNot Nothing Then
                    myDataReader.Close()
                End If
                If Conn IsNot Nothing Then
                    Conn.Close()
                End If
            End Try
        End If

        ' Closes the connection on postbacks too, where the read block was skipped; closing an
        ' already closed SqlConnection is harmless.
        If Conn IsNot Nothing Then
            Conn.Close()
        End If

    End Sub

    ''' <summary>
    ''' All statements run on one connection inside one transaction, so the update and the log entry
    ''' are committed or rolled back together.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click

        'Actualizar los cambios a la base de datos ----------------------------------------------------------------------------
        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim oDataAdapter As SqlClient.SqlCommand
        Dim myDataReader As SqlClient.SqlDataReader
        Dim strSQL As String
        Dim strConn As String
        Dim oTransaction As SqlClient.SqlTransaction = Nothing

        myDataReader = Nothing
        oDataAdapter = New SqlClient.SqlCommand
        strSQL = ""
        strConn = Application("Conexion")

        Try
            Conn = New SqlClient.SqlConnection(strConn)
            Conn.Open()
            oTransaction = Conn.BeginTransaction
            oDataAdapter.Connection = Conn
            oDataAdapter.Transaction = oTransaction
        Catch
            If Conn IsNot Nothing Then
                Conn.Close()
            End If
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try


        ' Only this field is padded to a single space; the other empty text fields are saved as
        ' empty strings.
        If CNombreODireccion.Text = "" Then
            CNombreODireccion.Text = " "
        End If

        'Datos de las impresoras
        Try
            ' Set writes the possibly changed new number, while Where uses the number as loaded
            ' plus the station. For example, renumbering printer 3 to 5 at station 12 finds row
            ' 3/12 and stores 5; the station number itself is never changed.
            strSQL = "Update TImpresoras" & _
                     " Set NumImpresora = @NumImpresora," & _
                        " Descripcion = @Descripcion," & _
                        " NombreODireccion = @NombreODireccion," & _
                        " Mac = @Mac," & _
                        " EstadoConexion = @EstadoConexion," & _
                        " TipoImpresora = @TipoImpresora" & _
                     " Where NumImpresora = @NumImpresoraAnt" & _
                     " and NumEs = @NumEs"
            oDataAdapter.CommandText = strSQL
            oDataAdapter.Parameters.Clear()
            oDataAdapter.Parameters.AddWithValue("@NumImpresora", CNumImpresora.Text)
            oDataAdapter.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            oDataAdapter.Parameters.AddWithValue("@NombreODireccion", CNombreODireccion.Text)
            oDataAdapter.Parameters.AddWithValue("@Mac", CMAC.Text)
            ' The values of the two drop-down lists are saved as text taken from their selected
            ' items.
            oDataAdapter.Parameters.AddWithValue("@EstadoConexion", CEstadoConexion.SelectedItem.Value.ToString)
            oDataAdapter.Parameters.AddWithValue("@TipoImpresora", CTipoImpresora.SelectedItem.Value.ToString)
            oDataAdapter.Parameters.AddWithValue("@NumImpresoraAnt", CNumImpresoraAnt.Text)
            oDataAdapter.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            oDataAdapter.ExecuteNonQuery()
        Catch
            oTransaction.Rollback()
            Conn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, strSQL))
        End Try

        'bitácora
        Try
            ' The literal description marks the entry as a printer modification; it records the
            ' old printer number from CNumImpresoraAnt, not the new one.
            strSQL = "Insert Into TBitacoraCoves" &
                    " (NumUsuarioCoves, NumEs, NumImpresora, Descripcion)" &
                    " Values (@NumUsuarioCoves, @NumEs, @NumImpresora,'Modif de Impresora')"
            oDataAdapter.CommandText = strSQL
            oDataAdapter.Parameters.Clear()
            oDataAdapter.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_Coves").ToString)
            oDataAdapter.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            oDataAdapter.Parameters.AddWithValue("@NumImpresora", CNumImpresoraAnt.Text)
            oDataAdapter.ExecuteNonQuery()
        Catch
            oTransaction.Rollback()
            Conn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, strSQL))
        End Try

        Try
            ' If the commit fails, a rollback is attempted and the user is sent to the error page
            ' with err=145; Finally closes the connection in both cases.
            oTransaction.Commit()
        Catch
            oTransaction.Rollback()
            Response.Redirect(Application("PaginaError") & "?err=145&error=" & encripta.QuitarCambioDeLinea(Err.Description, strSQL))
        Finally
            Conn.Close()
        End Try

        ' -------------------------------------------------------------------------------------------------------

        Response.Redirect("/covesR/gasolinera/impresoras/listar_impresoras.aspx")

    End Sub

    ''' <summary>
    ''' Discards the form without touching the database and returns to the printer list.
    ''' </summary>
    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click

        Response.Redirect("/covesR/gasolinera/impresoras/listar_impresoras.aspx")
    End Sub

    ''' <summary>
    ''' Re-applies the type-specific layout whenever another printer type is chosen.
    ''' </summary>
    Private Sub CTipoImpresora_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CTipoImpresora.SelectedIndexChanged

        CambiaTipoImpresora()

    End Sub

    ''' <summary>
    ''' Shows the MAC field and its label only for network printers (value 1) and relabels the
    ''' address field as serial port, IP address or shared path. For any value other than 0, 1 or 2,
    ''' nothing is changed.
    ''' </summary>
    Protected Sub CambiaTipoImpresora()

        Select Case CTipoImpresora.SelectedItem.Value
            Case 0 'Impresora Serial
                CMAC.Visible = False
                LMAC.Visible = False
                LDireccionIP.Text = "Puerto Serial"
            Case 1 'Impresora red
                CMAC.Visible = True
                LMAC.Visible = True
                LDireccionIP.Text = "Direccion IP"
            Case 2 'Impresora compartida windows
                CMAC.Visible = False
                LMAC.Visible = False
                LDireccionIP.Text = "Ruta Compartida"
        End Select


    End Sub

End Class
