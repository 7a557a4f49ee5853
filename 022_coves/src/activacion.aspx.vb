Imports System
Imports System.Data.SqlClient

Partial Public Class activacion
   Inherits System.Web.UI.Page


    ''' <summary>
    ''' Page_Init runs before Page_Load, so InitializeComponent, which is empty here, runs before
    ''' any of the access checks below.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Session("Action") is set on every request before validation, so it holds this path even
        ' when the request is redirected afterwards.
        Session("Action") = "/covesR/gasolinera/excluirmovimientos/excluir_movimientos.aspx?algo=0"
        ' -----------------------------------------------
        ' validamos acceso
        '------------------------------------------------
        If Request("Bandera") = "1" Then
            ' When Bandera is "1", the credentials in the request are checked, and the session
            ' user, nickname and NumEs are taken from the result; CInt throws if NumEs is not
            ' numeric.
            Dim Usuario As New AccesoCoves
            Usuario.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), CInt(Request("NumEs")))
            Session("Usuario_COVES") = Usuario.NumUsuarioCOVES
            Session("SobreNombre") = Usuario.SobreNombre
            Session("NumEs") = Request("NumEs")
            LUsuario.Text = Session("SobreNombre")
        End If
        ' A session user that is not numeric means no login succeeded on this request or an
        ' earlier one, so the redirect ends processing.
        If Not IsNumeric(Session("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If
        LUsuario.Text = Session("SobreNombre")

        Dim Acceso As New AccesoCoves
        ' Permiso is asked about privilege 120. A result of 0 goes to the error page with the
        ' current Err.Description, -1 stores three messages in session and redirects with
        ' mensaje=1, and 1 lets the page continue.
        Select Case Acceso.Permiso(Application("Conexion"), Session("Usuario_COVES"), 120)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                ' Este usuario no tiene asignado este privilegio
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: SQL VELLARO"
                Session("mensaje3") = "Opcion: SQL VELLARO"
                Response.Redirect("/covesR/coves.aspx?mensaje=1")

            Case 1
        End Select
        ' ------------------------------------------------
        ' Fin de validacion de usuario
        '-------------------------------------------------
        If Not Page.IsPostBack Then
            ' The script is added only on first load; on click it hides this button and shows
            ' BtnEspere, which it finds through a form named forma.
            BtnEjecutar.Attributes.Add("onclick", "this.style.display = 'none';document.forma.BtnEspere.style.display='inline';")
        End If
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Response.Redirect("/covesR/coves.aspx")
    End Sub

    ''' <summary>
    ''' Prefixes the text typed in CProceso with "Exec", logs it, runs it and shows the outcome
    ''' before logging that too.
    ''' </summary>
    Private Sub BtnEjecutar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEjecutar.Click
        Dim Conn As SqlConnection = Nothing
        Dim cmd As New SqlCommand
        Dim rs As SqlDataReader = Nothing
        Dim cadena_conexion As String = Application("Conexion")
        Dim sSql As String = ""
        ' /radecred is the application beside /covesR under the web root; Mono maps no path outside /covesR.
        Dim archivoLog As String = IO.Directory.GetParent(Server.MapPath("~")).FullName & "/radecred/temporales/BitacoraProcesos" & Year(Now()).ToString & "-" & Month(Now()).ToString.PadLeft(2, "0"c) & "-" & Day(Now()).ToString.PadLeft(2, "0"c) & ".TXT"
        Try
            Conn = New SqlConnection(cadena_conexion)
            Conn.Open()
        Catch
            ' If opening fails, the redirect ends the request, so the command is never run.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            cmd.Connection = Conn
            cmd.CommandText = "Exec " & CProceso.Text
            ' The command is logged before it runs, so it stays in the log even when execution
            ' fails.
            Archivos.EscribirEnArchivo(archivoLog, cmd.CommandText, False)
            ' ExecuteNonQuery returns the affected row count, or -1 when the statement reports
            ' none, and that number is appended to the message.
            CResultados.Text = "The command(s) completed successfully. " & cmd.ExecuteNonQuery.ToString
            CResultados.ForeColor = Drawing.Color.Black
        Catch
            ' Execution errors are shown in red on the page instead of ending the request.
            CResultados.Text = Err.Description
            CResultados.ForeColor = Drawing.Color.Red
        End Try
        ' Whichever outcome occurred is written to the same daily log after the command itself.
        Archivos.EscribirEnArchivo(archivoLog, CResultados.Text, False)
        Conn.Close()
    End Sub

End Class
