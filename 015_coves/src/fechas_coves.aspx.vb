''' <summary>
''' Web Forms page that, once a user is in session and holds permission 91, shows the rows of
''' TFechasCoves in a paged grid with the details of the session's station above it. Page_Load can
''' first log the user in from request values when Bandera is 1, storing the user number, nickname
''' and NumEs in session. A non-numeric user number sends the browser back to the login page. On the
''' first request the grid query is kept in Session("Sql") and handed to DoDataBind, and the paging
''' handler reuses that stored query. DoDataBind fills the grid and the station labels over one
''' connection.
''' </summary>
Public Class fechas_coves
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents Titulo As System.Web.UI.WebControls.Label
    Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents LRazonSocial As System.Web.UI.WebControls.Label
    Protected WithEvents LSiglas As System.Web.UI.WebControls.Label
    Protected WithEvents LRFC As System.Web.UI.WebControls.Label
    Protected WithEvents LClavePemex As System.Web.UI.WebControls.Label
    Protected WithEvents DatosFechas As System.Web.UI.WebControls.DataGrid
    Protected WithEvents forma As System.Web.UI.HtmlControls.HtmlForm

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

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Put user code to initialize the page here
        Session("Action") = "/covesR/fechascoves/fechas_coves.aspx?algo=0"
        '==================================== Validando si la pagina fue llamada desde el MAIN (validar usuario)
        If Request("Bandera") = "1" Then
            Dim ocoves As New AccesoCoves
            ' CInt needs NumEs to be numeric, and a non-numeric value raises an exception here.
            ocoves.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), CInt(Request("NumEs")))
            Session("Usuario_COVES") = ocoves.NumUsuarioCOVES
            Session("SobreNombre") = ocoves.SobreNombre
            Session("NumEs") = Request("NumEs")
            LUsuario.Text = CStr(Session("SobreNombre"))
        End If
        ' Runs on every request, so requests without Bandera depend on a user number stored in
        ' session by an earlier login.
        If Not IsNumeric(Session("Usuario_COVES")) Then
            'Tal parece que no surgió efecto el logging... así que se redirecciona otra vez al Login, con el mensaje de error.
            Response.Redirect("/covesR/coves.aspx" & "?session=1")
        End If
        LUsuario.Text = CStr(Session("SobreNombre"))

        '==================================== Validando si la pagina fue llamada desde el MAIN (validar usuario)

        '================= checando seguridad
        Dim ocoves2 As New AccesoCoves
        ' A result of 0 goes to the error page, -1 goes to the login page with three messages, and
        ' 1 shows the page. Any other value also falls through and shows the page.
        Select Case ocoves2.Permiso(Application("Conexion"), Session("Usuario_COVES"), 91)
            Case 0
                Response.Redirect(Application("PaginaError") + _
                "?back=-1&err=0&ref=Base Datos: " + _
                Application("BD") + _
                ", Servidor: " + _
                Application("Servidor") + _
                "&error=" + _
                encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Fechas Coves"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Response.Redirect("/covesR/coves.aspx" & "?mensaje=1")
            Case 1
                '----- Tiene permiso, no redirecciona y se despliega la página
                '----- llamada para desplegar los Datos
        End Select
        ' Postbacks such as paging skip this block and rebind from Session("Sql") in the paging
        ' handler, so the grid keeps the same query and order.
        If Not Page.IsPostBack Then
            Dim Sql As String = ""
            Try
                ' Style 21 cut to 16 characters drops the seconds and leaves year-month-day
                ' hour:minute.
                Sql = "Select NumEs,	Descripcion, Fecha=Convert(Char (16), Fecha, 21) From TFechasCoves Order By NumEs, NumControl "
                Session("Sql") = Sql
                DoDataBind(Sql)
            Catch
            End Try

        End If

    End Sub


    Protected Sub DoDataBind(ByVal Sql As String)

        Dim Cnn As SqlClient.SqlConnection = Nothing
        Dim Da As SqlClient.SqlDataAdapter
        Dim Cmd As New SqlClient.SqlCommand
        Dim Ds As DataSet
        Dim Dr As SqlClient.SqlDataReader = Nothing
        Dim ConexionF As String = CStr(Application("Conexion"))

        Try
            Cnn = New SqlClient.SqlConnection(ConexionF)
            Cnn.Open()
            Cmd.Connection = Cnn
        Catch
            ' If the connection cannot open, this redirect ends the response, so neither query
            ' below runs.
            Response.Redirect(Application("PaginaError") + _
            "?back=-1&err=0&ref=Base Datos: " + _
            Application("BD") + _
            ", Servidor: " + _
            Application("Servidor") + _
            "&error=" + _
            encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Da = New SqlClient.SqlDataAdapter(Sql, Cnn)
            ' Create and fill a DataSet.
            Ds = New DataSet
            Da.Fill(Ds, "TFechasCoves")
            ' DataBind shows only the rows of CurrentPageIndex, which the paging handler sets
            ' before it calls this method.
            DatosFechas.DataSource = Ds.Tables("TFechasCoves").DefaultView
            DatosFechas.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + _
            "?back=-2&err=-1&error=" + _
            encripta.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try

            Sql = "Select RazonSocial, Siglas, RFC, ClavePemex From TEstaciones Where NumEs = @NumEs"
            Cmd.CommandText = Sql
            ' Uses the connection opened above. The result of Read is not checked, so when NumEs
            ' matches no station the Item calls raise an exception and the catch redirects.
            Cmd.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString())
            Dr = Cmd.ExecuteReader
            Dr.Read()
            LRazonSocial.Text = CStr(Dr.Item("RazonSocial"))
            LSiglas.Text = CStr(Dr.Item("Siglas"))
            LRFC.Text = CStr(Dr.Item("RFC"))
            LClavePemex.Text = CStr(Dr.Item("ClavePemex"))
            Dr.Close()
        Catch
            Response.Redirect(Application("PaginaError") + _
           "?back=-2&err=-1&error=" + _
           encripta.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            ' Closes the connection whether the station query succeeds or fails.
            Cnn.Close()
        End Try
    End Sub

    Private Sub DatosFechas_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosFechas.PageIndexChanged
        ' Must be set before rebinding, because DataBind picks the page to show from
        ' CurrentPageIndex. Each page change reruns both queries.
        DatosFechas.CurrentPageIndex = e.NewPageIndex
        DoDataBind(Session("Sql"))
    End Sub


End Class
