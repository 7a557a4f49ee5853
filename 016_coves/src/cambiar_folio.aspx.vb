''' <summary>
''' Lets a user with privilege 91 restart movement numbering in TMovs at a chosen folio. Page_Load
''' first authenticates the user, either from request parameters when Bandera is 1 or from the
''' existing session. On a first load it then shows the highest NumMov and proposes the next one,
''' bounded by RangeValidator1. The change button only stores the chosen number in session and asks
''' for confirmation through the hid_f field. A later postback with hid_f equal to 1 makes Page_Load
''' call CambiaFolio, which deletes every movement, inserts one adjustment row carrying that number
''' and reloads the shown values.
''' </summary>
Public Class cambiar_folio
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Session("Action") = "/covesR/gasolinera/excluirmovimientos/excluir_movimientos.aspx?algo=0"
        Dim AccesoCoves As AccesoCoves
        ' With Bandera equal to 1 the request carries the nickname, key and station number, and
        ' the session is rebuilt from what ValidarUsuarioCOVES leaves in the bean; otherwise the
        ' earlier session is used as it is.
        If Request.Item("Bandera") = "1" Then
            Dim bean As New AccesoCoves
            bean.ValidarUsuarioCOVES(Application("Conexion"), Request.Item("CSobreNombre"), Request.Item("CClave"), Request.Item("NumEs"))
            Session("Usuario_COVES") = bean.NumUsuarioCOVES
            Session("SobreNombre") = bean.SobreNombre
            Session("NumEs") = Request.Item("NumEs")
            LUsuario.text = Session("SobreNombre")
        End If
        ' A non-numeric user number means there is no valid login from either path;
        ' Response.Redirect ends the request here.
        If Not IsNumeric(Session("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If
        LUsuario.Text = Session("SobreNombre")
        AccesoCoves = New AccesoCoves
        ' Permiso for option 91 returns 0, -1 or 1. On 0 the user goes to the error page with the
        ' database and server names. On -1 three messages are stored and the user returns to the
        ' main page with mensaje=1. Only 1 lets the page continue.
        Select Case AccesoCoves.Permiso(Application("Conexion"), Session("Usuario_COVES"), 91)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Cambiar Numero de Folio en Movimientos"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Response.Redirect("/covesR/coves.aspx?mensaje=1")
            Case 1
        End Select
        '///////////////////////////////////////////////////////////////////7
        '-----------------------------------------------------------------
        '   Validar si la forma fue invocada de menu principal o bien
        '   trae un parametro Bandera y toda la informacion del usuario
        '   para iniciar una nueva session.
        '----------------------------------------------------------------
        '////////////////////////////////////////////////////////////////


        If Not Page.IsPostBack Then
            '-----------------------------------------------------------------
            '   Obtiene el Maximo del Numero de Folio
            '-----------------------------------------------------------------
            Dim strConn As String
            Dim sql As String
            Dim con As SqlClient.SqlConnection = Nothing
            Dim cmd As New SqlClient.SqlCommand
            Dim rs As SqlClient.SqlDataReader = Nothing
            strConn = Application("Conexion")
            sql = ""
            Try
                con = New SqlClient.SqlConnection(strConn)
                con.Open()
                cmd.Connection = con
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            Try
                ' ISNULL makes an empty table report 0, so the first folio proposed is then 1.
                sql = "Select Maximo = Isnull(Max(NumMov), 0) From TMovs "
                cmd.CommandText = sql
                rs = cmd.ExecuteReader
                rs.Read()
                ' Example: if the highest NumMov is 1500, the box proposes 1501 and the label
                ' shows 1500 without decimals. RangeValidator1 then accepts 1501 through
                ' 2147483647, the largest Int32 value, so a folio can only move upward.
                CNumMov.Text = rs.Item("Maximo") + 1
                LFolioActual.Text = FormatNumber(rs.Item("Maximo"), 0)
                RangeValidator1.MinimumValue = rs.Item("Maximo") + 1
                RangeValidator1.ErrorMessage = "El Numero de Folio se puede Ajustar entre " & (rs.Item("Maximo") + 1).ToString & " y 2147483647"
                rs.Close()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, sql))
            Finally
                con.Close()
            End Try
            Mensaje.alert("¡¡¡ADVERTENCIA¡¡¡\n\n\nCambiar Numero de Folio en Movimientos, afectara considerablemente en su Base de Datos")
        Else
            ' hid_f is the field named in the confirmation call of BtnCambiarFolio_Click; only
            ' when it comes back as 1 does the folio change run.
            If Request.Form("hid_f") = "1" Then
                Request.Form("hid_f").Replace("1", "0")
                CambiaFolio()
            End If
        End If

    End Sub

    Private Sub BtnCambiarFolio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCambiarFolio.Click
        ' The number is kept in session because CambiaFolio runs on a later postback, after
        ' confirmation, and reads it from there rather than from the text box.
        Session("NumMovCAMBIAR_FOLIO") = CNumMov.Text
        Mensaje.confirm("¡¡¡ADVERTENCIA¡¡¡\n\n\nEstas Seguro de Cambiar el Numero de Folio?\nEsto Implica ELIMINAR todos los movimientos en la Base de Datos y una Vez cambiado no podra regresarse", "hid_f")
    End Sub

    ''' <summary>
    ''' Needs Session NumEs and NumMovCAMBIAR_FOLIO, set by the login branch and the button click.
    ''' If either is missing, ToString fails inside the insert's Try, the connection is closed with
    ''' the transaction pending, and the user lands on the error page.
    ''' </summary>
    Protected Sub CambiaFolio()
        Dim strConn As String
        Dim sql As String
        Dim con As SqlClient.SqlConnection = Nothing
        Dim cmd As New SqlClient.SqlCommand
        Dim rs As SqlClient.SqlDataReader = Nothing
        strConn = Application("Conexion")
        sql = ""
        Try
            con = New SqlClient.SqlConnection(strConn)
            con.Open()
            cmd.Connection = con
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim tran As SqlClient.SqlTransaction = Nothing
        '--   ELIMINA TODOS LOS MOVIMIENTOS
        Try
            ' This runs before the insert, so the adjustment row is the only movement left. The
            ' two statements share one transaction. If the insert fails, closing the connection
            ' rolls back the delete.
            tran = con.BeginTransaction()
            cmd.Transaction = tran
            sql = "Delete TMovs"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        Catch
            con.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, sql))
        End Try
        Try
            ' IDENTITY_INSERT lets the explicit @NumMov go into the identity column. When that
            ' value is above the current identity, SQL Server continues numbering after it, so
            ' later movements follow the chosen folio. TipoMov 6 and the description mark the
            ' adjustment row; every other numeric field is 0.
            sql = "SET IDENTITY_INSERT dbo.TMovs ON " & _
                  "Insert Into TMovs " & _
                  "(NumEs, " & _
                  "NumMov, " & _
                  "NumEmpresa, " & _
                  "NumConductor, " & _
                  "NumVehiculo, " & _
                  "NumDespachador, " & _
                  "NumUsuario, " & _
                  "NumDepto, " & _
                  "TipoMov, " & _
                  "Descripcion, " & _
                  "SaldoAnt, " & _
                  "Saldo, " & _
                  "Monto, " & _
                  "Volumen) " & _
                  "Values " & _
                  "(@NumEs, @NumMov, 0, 0, 0, 0, 0, 0, 6, 'AJUSTE DE NUMERO DE FOLIO', 0, 0, 0, 0) " & _
                  "SET IDENTITY_INSERT dbo.TMovs OFF"
            cmd.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
            cmd.Parameters.AddWithValue("@NumMov", Session("NumMovCAMBIAR_FOLIO").ToString)
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Commit makes the delete and the insert permanent together. Clearing cmd.Transaction
            ' lets the same command run the next query once the transaction has finished.
            tran.Commit()
            cmd.Transaction = Nothing
        Catch
            con.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, sql))
        End Try
        Try
            ' The maximum is now the inserted folio; for example, after choosing 5000 the label
            ' shows 5000 and the box proposes 5001.
            sql = "Select Maximo = Isnull(Max(NumMov), 0) From TMovs "
            cmd.CommandText = sql
            rs = cmd.ExecuteReader
            rs.Read()
            CNumMov.Text = rs.Item("Maximo") + 1
            LFolioActual.Text = FormatNumber(rs.Item("Maximo"), 0)
            RangeValidator1.MinimumValue = rs.Item("Maximo") + 1
            RangeValidator1.ErrorMessage = "El Numero de Folio se puede Ajustar entre " & (rs.Item("Maximo") + 1).ToString & " y 2147483647"
            rs.Close()
        Catch
        Finally
            con.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Returns to the main page without changing anything.
    ''' </summary>
    Private Sub BtnSakir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSakir.Click
        Response.Redirect("/covesR/coves.aspx")
    End Sub

    ''' <summary>
    ''' Moves to cambiar_folio_recep.aspx, leaving this page's values unchanged.
    ''' </summary>
    Private Sub LinkFolioMovimientos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkFolioMovimientos.Click
        Response.Redirect("/covesR/gasolinera/cambiarfolio/cambiar_folio_recep.aspx")
    End Sub
End Class
