' Serves a form for registering a new dispenser at a station. On each load, the page can sign a
' user in from request values. It then requires a numeric user number in session and a granted
' permission, and on first load it fills the technology list from TTipoDisp and the station list
' from TEstaciones. Accepting inserts the dispenser row and a log row in TBitacoraCoves inside one
' transaction, then opens the dispenser list. Each database failure redirects to the application's
' error page with the message and, where set, the SQL.
Imports System.Data.SqlClient


Partial Public Class alta_dispensario
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Runs on every request, postbacks included, so the sign-in and permission checks repeat
    ''' before any button handler runs.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Session("Action") = "/covesR/gasolinera/configdispensarios/alta_dispensario.aspx?algo=0"
        ' When Bandera is 1, the nickname, key and station number come from the request and are
        ' passed to AccesoCoves, and the user number and nickname it yields become the session
        ' identity for later requests.
        If Request("Bandera") = "1" Then
            Dim obtSeg As New AccesoCoves
            obtSeg.ValidarUsuarioCOVES(CStr(Application("Conexion")), Request("CSobreNombre"), Request("CClave"), CInt(Request("NumEs")))
            Session("Usuario_COVES") = obtSeg.NumUsuarioCOVES
            Session("SobreNombre") = obtSeg.SobreNombre
            Session("NumEs") = Request("NumEs")
            LUsuario.text = CStr(Session("SobreNombre"))
        End If
        ' A request without a numeric user number in session goes to the start page with
        ' session=1, and Response.Redirect ends the request, so nothing below runs.
        If IsNumeric(Session("Usuario_COVES")) = False Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If

        LUsuario.text = CStr(Session("SobreNombre"))

        Dim Acceso As New AccesoCoves
        ' A result of 0 goes to the error page with the database and server names, and -1 stores
        ' three message lines in session for the start page. A result of 1, or any other value
        ' since there is no Case Else, continues.
        Select Case Acceso.Permiso(CStr(Application("Conexion")), CInt(Session("Usuario_COVES")), 91)
            Case 0
                'Problemas en el programa
                Response.Redirect(CStr(Application("PaginaError") + _
                          "?back=-1&err=0&ref=" + _
                          "Base Datos: " + Application("BD") + _
                          ", Servidor: " + Application("Servidor") + _
                          "&error=" + encripta.QuitarCambioDeLinea(Err.Description, "")))
            Case -1
                'No existe el privilegio
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Alta Dispensarios"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Response.Redirect("/covesR/coves.aspx?mensaje=1")
            Case 1
                'Continua con la pagina
        End Select

        Dim CBD As String
        Dim CAdo As SqlCommand
        Dim CnBDS As SqlConnection
        Dim RBDS As SqlDataReader
        Dim CnStr As String

        CnBDS = Nothing
        CAdo = New SqlCommand
        RBDS = Nothing
        CBD = ""
        CnStr = CStr(Application("Conexion"))

        Try
            CnBDS = New SqlConnection(CnStr)
            CnBDS.Open()
            CAdo.Connection = CnBDS
        Catch
            ' If the connection cannot be opened, the request ends here on the error page.
            Response.Redirect(CStr(Application("PaginaError") + _
                             "?back=-1&err=0&ref=" + _
                             "Base Datos: " + Application("BD") + _
                             ", Servidor: " + Application("Servidor") + _
                             "&error=" + encripta.QuitarCambioDeLinea(Err.Description, "")))
        End Try

        ' The lists are filled only on the first load; on postbacks they keep their items and
        ' selections through view state, which the accept handler reads.
        If Not Page.IsPostBack Then
            'RELLENAR DROPDOWNLIST Y TAMBIÉN EL TIPO DE DISPENSARIO
            'Tipo Dispensario o tecnologia
            Try
                CBD = "Select * From TTipoDisp Order by Descripcion "
                CAdo.CommandText = CBD
                RBDS = CAdo.ExecuteReader()
                CTipoDisp.DataSource = RBDS
                CTipoDisp.DataBind()
            Catch
                CnBDS.Close()
                Response.Redirect(CStr(Application("PaginaError") + _
                                 "?back=-1&err=-1&ref=" + _
                                 "&error=" + encripta.QuitarCambioDeLinea(Err.Description, CBD)))
            Finally
                ' Each reader is closed before the same command runs again, because a connection
                ' allows only one open reader by default.
                If RBDS IsNot Nothing Then RBDS.Close()
            End Try

            Try
                CBD = "Select NumEs, Siglas From TEstaciones Where NumEs > 0 Order By Siglas"
                CAdo.CommandText = CBD
                RBDS = CAdo.ExecuteReader()
                CNumEs.DataSource = RBDS
                CNumEs.DataBind()
            Catch
                CnBDS.Close()
                Response.Redirect(CStr(Application("PaginaError") + _
                                 "?back=-1&err=-1&ref=" + _
                                 "&error=" + encripta.QuitarCambioDeLinea(Err.Description, CBD)))
            Finally
                If RBDS IsNot Nothing Then RBDS.Close()
            End Try
        End If

        ' Also runs on postbacks, where the connection was opened but never queried.
        CnBDS.Close()

    End Sub

    ''' <summary>
    ''' Both inserts share one transaction, so the dispenser row and its log row are saved together
    ''' or not at all.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim CnBDS As SqlConnection = Nothing
        Dim RBDS As SqlDataReader
        Dim CAdo As SqlCommand
        Dim CBD As String
        Dim CnStr As String
        Dim CTraccion As SqlTransaction = Nothing

        '/** creando y abriendo la conexion */
        RBDS = Nothing
        CAdo = New SqlCommand
        CBD = ""
        CnStr = CStr(Application("Conexion"))
        Try
            CnBDS = New SqlConnection(CnStr)
            CnBDS.Open()
            CTraccion = CnBDS.BeginTransaction()
            CAdo.Connection = CnBDS
            CAdo.Transaction = CTraccion
        Catch
            If CnBDS IsNot Nothing Then CnBDS.Close()
            Response.Redirect(CStr(Application("PaginaError") + _
                             "?back=-1&err=0&ref=" + _
                             "Base Datos: " + Application("BD") + _
                             ", Servidor: " + Application("Servidor") + _
                             "&error=" + encripta.QuitarCambioDeLinea(Err.Description, "")))
        End Try
        ' An empty address is stored as a single space, so the inserted value is never an empty
        ' string.
        If CDireccionIP.Text = "" Then
            CDireccionIP.Text = " "
        End If
        Try
            CBD = "Insert Into TDispensarios (NumEs, NumDispensario, Descripcion, DireccionIP, Mac, TipoDisp) Values ("
            CBD += "@NumEs, "
            CBD += "@NumDispensario, "
            CBD += "@Descripcion, "
            CBD += "@DireccionIP, "
            CBD += "@Mac, "
            CBD += "@TipoDisp) "
            CAdo.Parameters.Clear()
            ' The station and technology values come from the items selected in the lists filled
            ' on the first load.
            CAdo.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString)
            CAdo.Parameters.AddWithValue("@NumDispensario", CNumDispensario.Text)
            CAdo.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            CAdo.Parameters.AddWithValue("@DireccionIP", CDireccionIP.Text)
            CAdo.Parameters.AddWithValue("@Mac", CMAC.Text)
            CAdo.Parameters.AddWithValue("@TipoDisp", CTipoDisp.SelectedItem.Value.ToString)
            CAdo.CommandText = CBD
            CAdo.ExecuteNonQuery()
        Catch
            ' Any failure of this insert, not only a duplicate, rolls back and shows the "already
            ' exists" text, with the database message and SQL attached.
            CTraccion.Rollback()
            CnBDS.Close()
            Response.Redirect(CStr(Application("PaginaError") + _
                             "?back=-1&err=-1&ref=El Dispensario que quiere dar de Alta ya Existe" + _
                             "&error=" + encripta.QuitarCambioDeLinea(Err.Description, CBD)))
        End Try

        Try
            ' The description is a fixed literal in the SQL. User, station and dispenser number
            ' are parameters that match the row just inserted.
            CBD = "Insert Into TBitacoraCoves (NumUsuarioCoves, NumEs, NumDispensario, Descripcion) Values (" & _
                   "@NumUsuarioCoves," & _
                   "@NumEs, " & _
                   "@NumDispensario,'" & _
                   "Alta de Dispensario')"
            ' Clearing the parameters is needed because the command still holds the six from the
            ' first insert, including @NumEs and @NumDispensario, which would otherwise be added
            ' twice.
            CAdo.Parameters.Clear()
            CAdo.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_Coves").ToString)
            CAdo.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString)
            CAdo.Parameters.AddWithValue("@NumDispensario", CNumDispensario.Text)
            CAdo.CommandText = CBD
            CAdo.ExecuteNonQuery()
        Catch
            CTraccion.Rollback()
            CnBDS.Close()
            Response.Redirect(CStr(Application("PaginaError") + _
                             "?back=-1&err=-1&ref=" + _
                             "&error=" + encripta.QuitarCambioDeLinea(Err.Description, CBD)))
        End Try

        Try
            ' If the commit fails, it is rolled back, and the Finally block closes the connection
            ' on both paths.
            CTraccion.Commit()
        Catch
            CTraccion.Rollback()
            Response.Redirect(CStr(Application("PaginaError") + _
                              "?err=145&error=" + encripta.QuitarCambioDeLinea(Err.Description, CBD)))
        Finally
            CnBDS.Close()
        End Try

        ' Reached only after a successful commit, because each failure path above redirects and
        ' ends the request.
        Response.Redirect("/covesR/gasolinera/configdispensarios/listar_dispensarios.aspx")

    End Sub

    ''' <summary>
    ''' Leaves without saving; no connection or transaction is opened.
    ''' </summary>
    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/covesR/gasolinera/configdispensarios/listar_dispensarios.aspx")
    End Sub

End Class
