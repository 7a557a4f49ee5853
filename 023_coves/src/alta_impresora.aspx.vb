' Registers a printer for a station through a Web Forms page. Page_Load can first sign the user in
' from request values, then requires a numeric user in session and permission 91, and on the first
' load fills the station list from TEstaciones. The accept button inserts the printer row and a
' log row under one transaction on one connection, commits, and returns to the printer list.
' Changing the printer type shows or hides the MAC field and relabels the address field.
Imports System.Data.SqlClient

Partial Public Class alta_impresora
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada.
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The page's own address is kept in session before any access check runs.
        Session("Action") = "/covesR/gasolinera/impresoras/alta_impresora.aspx?algo=0"
        ' When Bandera is "1", the credentials in the request are validated and the session is
        ' filled from the result; CInt throws if NumEs is not numeric.
        If Request("Bandera") = "1" Then

            Dim Acceso As New AccesoCoves
            Acceso.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), CInt(Request("NumEs")))
            Session("Usuario_COVES") = Acceso.NumUsuarioCOVES
            Session("SobreNombre") = Acceso.SobreNombre
            Session("NumEs") = Request("NumEs")
            LUsuario.Text = CStr(Session("SobreNombre"))
        End If
        ' A missing or non-numeric session user sends the browser to the sign-in page;
        ' Response.Redirect ends the request, so nothing below runs.
        If Not IsNumeric(Session("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If
        LUsuario.Text = CStr(Session("SobreNombre"))
        Dim Acc As New AccesoCoves
        ' A result of 0 goes to the error page and -1 goes to the denied-privilege message; 1 and
        ' any other value fall through to the rest of the load.
        Select Case Acc.Permiso(Application("Conexion"), CInt(Session("Usuario_COVES")), 91)
            Case Is = 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))

            Case Is = -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Alta Posicion de Carga"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Response.Redirect("/covesR/coves.aspx?mensaje=1")

            Case Is = 1

        End Select
        'SE CONECTA A LA BASE DE DATOS
        Dim ConexionCoves As SqlConnection = Nothing
        Dim Comando As New SqlCommand
        Dim Reader As SqlDataReader = Nothing
        Dim Resultado As String = ""
        Dim s As String = Application("Conexion")
        ' The connection is opened on every request, including postbacks where it is never
        ' queried.
        Try
            ConexionCoves = New SqlConnection(s)
            ConexionCoves.Open()
            Comando.Connection = ConexionCoves
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'TERMINA LA CONEXION
        If Not Page.IsPostBack Then
            Try
                ' Only stations with NumEs above 0 are listed, sorted by Siglas; the list binds
                ' straight from the open reader, so DataBind must finish before the Finally block
                ' closes it.
                Resultado = "Select NumEs, Siglas From TEstaciones Where NumEs > 0 Order By Siglas"
                Comando.CommandText = Resultado
                Reader = Comando.ExecuteReader()
                CNumEs.DataSource = Reader
                CNumEs.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, Resultado))

            Finally
                If Reader IsNot Nothing Then
                    Reader.Close()
                End If
                If ConexionCoves IsNot Nothing Then
                    ConexionCoves.Close()
                End If

            End Try

        End If
        ' This covers postbacks, where the Finally above never ran; closing an already closed
        ' SqlConnection does nothing.
        If ConexionCoves IsNot Nothing Then
            ConexionCoves.Close()
        End If

    End Sub

    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click


        Dim ConexionCoves As SqlConnection = Nothing
        Dim TransaccionInsertarNumimpresora As SqlTransaction = Nothing
        Dim Reader As SqlDataReader = Nothing
        Dim Comando As New SqlCommand
        Dim Resultado As String = ""

        '  Conexion de la base de datos.
        Dim s As String = Application("Conexion")
        Try
            ConexionCoves = New SqlConnection(s)
            ConexionCoves.Open()
            ' Both inserts run in this transaction, so a failed log insert also removes the
            ' printer row.
            TransaccionInsertarNumimpresora = ConexionCoves.BeginTransaction()

            'Comando de grabacion
            Comando.Connection = ConexionCoves
            Comando.Transaction = TransaccionInsertarNumimpresora

        Catch
            If ConexionCoves IsNot Nothing Then
                ConexionCoves.Close()
            End If
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))

        End Try
        'TERMINA LA CONEXION
        'inserta.
        If Me.CDireccionIP.Text = "" Then
            ' A blank address is stored as a single space rather than an empty string.
            Me.CDireccionIP.Text = " "
        End If
        Try
            ' Any failure of this insert is reported as the printer already existing, whatever the
            ' real cause; rollback and close come first because the redirect ends the request.
            Resultado = "Insert Into TImpresoras (NumEs, NumImpresora, TipoImpresora, Descripcion, NombreODireccion, Mac) Values (@NumEs, @NumImpresora, @TipoImpresora, @Descripcion, @NombreODireccion, @Mac) "
            Comando.CommandText = Resultado
            Comando.Parameters.Clear()
            ' All values go in as strings taken from the controls: the station and type come from
            ' the selected dropdown values, the rest from the text boxes.
            Comando.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString())
            Comando.Parameters.AddWithValue("@NumImpresora", Me.CNumImpresora.Text)
            Comando.Parameters.AddWithValue("@TipoImpresora", Me.CTipoImpresora.SelectedItem.Value.ToString())
            Comando.Parameters.AddWithValue("@Descripcion", Me.CDescripcion.Text)
            Comando.Parameters.AddWithValue("@NombreODireccion", Me.CDireccionIP.Text)
            Comando.Parameters.AddWithValue("@Mac", Me.CMAC.Text)
            Comando.ExecuteNonQuery()

        Catch
            TransaccionInsertarNumimpresora.Rollback()
            ConexionCoves.Close()

            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=La Impresora que quiere dar de Alta ya Existe&error=" + encripta.QuitarCambioDeLinea(Err.Description, Resultado))
            '  Comando de registro de bitacora 
        End Try
        Try
            ' The command is reused, so its parameters are cleared; the log row records the
            ' session user, station and printer number with a fixed description.
            Resultado = "Insert Into TBitacoraCoves (NumUsuarioCoves, NumEs, NumImpresora, Descripcion) Values (@NumUsuarioCoves, @NumEs, @NumImpresora, 'Alta de Impresora')"
            Comando.CommandText = Resultado
            Comando.Parameters.Clear()
            ' Session keys ignore case, so this reads the same value that Page_Load stored under
            ' Usuario_COVES.
            Comando.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_Coves").ToString)
            Comando.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString())
            Comando.Parameters.AddWithValue("@NumImpresora", Me.CNumImpresora.Text)
            Comando.ExecuteNonQuery()


        Catch
            TransaccionInsertarNumimpresora.Rollback()
            ConexionCoves.Close()

            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, Resultado))

        End Try

        Try
            ' If the commit fails, the transaction is rolled back and the error page gets code
            ' 145; the Finally closes the connection either way.
            TransaccionInsertarNumimpresora.Commit()


        Catch
            TransaccionInsertarNumimpresora.Rollback()
            Response.Redirect(Application("PaginaError") + "?err=145&error=" + encripta.QuitarCambioDeLinea(Err.Description, Resultado))


        Finally
            ConexionCoves.Close()

        End Try
        ' This is reached only after a successful commit, since every failure above redirects and
        ' ends the request.
        Response.Redirect("/covesR/gasolinera/impresoras/listar_impresoras.aspx")


    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/covesR/gasolinera/impresoras/listar_impresoras.aspx")

    End Sub

    Private Sub CTipoImpresora_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CTipoImpresora.SelectedIndexChanged

        CambiaTipoImpresora()

    End Sub

    ''' <summary>
    ''' For example, type value "1" shows the MAC field and labels the address "Direccion IP"; "0"
    ''' and "2" hide the MAC field and relabel it as a serial port or a shared path.
    ''' </summary>
    Protected Sub CambiaTipoImpresora()

        Dim Tipo As String = CTipoImpresora.SelectedItem.Value

        ' The string value is compared with numbers, so a value other than 0, 1 or 2 leaves labels
        ' and visibility as they were.
        Select Case Tipo
            Case 0

                CMAC.Visible = False
                LMac.Visible = False
                LDireccionIP.Text = "Puerto Serial"

            Case 1

                CMAC.Visible = True
                LMac.Visible = True
                LDireccionIP.Text = "Direccion IP"

            Case 2

                CMAC.Visible = False
                LMac.Visible = False
                LDireccionIP.Text = "Ruta Compartida"

        End Select

    End Sub

End Class
