''' <summary>
''' Lets a logged-in user pick a database from a grid and returns to a page stored in session.
''' Page_Load can first validate credentials passed in the request and store the user in session.
''' Users without a numeric user id are sent back to the login page. On the first load, DoDataBind
''' shows the station's business name and fills the grid from the server catalog. Choosing a row
''' stores its first cell in Session("BD").
''' </summary>
Public Class BD
    Inherits System.Web.UI.Page
    Protected WithEvents Titulo As System.Web.UI.WebControls.Label
    Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents CRazonSocialES As System.Web.UI.WebControls.Label
    Protected WithEvents BtnCerrar As System.Web.UI.WebControls.Button
    Protected WithEvents DatosBD As System.Web.UI.WebControls.DataGrid

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents forma As System.Web.UI.HtmlControls.HtmlForm

    'NOTA: el Diseñador de Web Forms requiere la siguiente declaración del marcador de posición.
    'No se debe eliminar o mover.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dim miconexion As AccesoCoves
        Session("Action")="/covesR/facturacion/selecciona_serie.aspx?algo=0"
        ' When Bandera is "1", the nickname, password and station number from the request are
        ' checked by AccesoCoves. Its results replace the session's user identity.
        If request("Bandera")="1" Then
            miconexion=new AccesoCoves
            miconexion.ValidarUsuarioCOVES(application("Conexion"),Request("CSobreNombre"),Request("CClave"),cint(Request("NumEs")))
            Session("Usuario_COVES")=miconexion.NumUsuarioCOVES
            Session("SobreNombre")=miconexion.SobreNombre
            Session("NumEs")=Request("NumEs")
            LUsuario.Text=session("SobreNombre")
        End If
        ' A missing or non-numeric user id means no validated login, so the user goes to the login
        ' page with session=1.
        If Not IsNumeric(Session("Usuario_COVES")) Then
            response.redirect("/covesR/coves.aspx?session=1")
        End If
        LUsuario.Text=session("SobreNombre")
        ' Binding runs only on the first request so postbacks keep the grid items that raise
        ' EditCommand.
        If Not Page.IsPostBack Then
            Call DoDataBind()
        End If
    End Sub

    Protected Sub DoDataBind()
        Dim MiConexion As SqlClient.SqlConnection = Nothing
        Dim Conexion As String = Application("Conexion")
        Dim MiComando As New SqlClient.SqlCommand
        Dim MiLector As SqlClient.SqlDataReader = Nothing
        Dim DataAdapter As SqlClient.SqlDataAdapter
        Dim DS As DataSet
        Dim NumEs As Integer
        Dim SQL As String = ""
        Try
            MiConexion = New SqlClient.SqlConnection(Conexion)

            MiConexion.Open()
            MiComando.Connection = MiConexion
        Catch
            ' A failed open sends the user to the error page with the configured database and
            ' server names.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            SQL = "Select NumEs, RazonSocial From TEstaciones Where NumEs = @NumEs"
            MiComando.CommandText = SQL
            MiComando.Parameters.AddWithValue("@NumEs", session("NumEs").ToString)

            MiLector = MiComando.ExecuteReader()
            ' Only the first matching row supplies the business name shown.
            MiLector.Read()
            NumEs = MiLector("NumEs")
            CRazonSocialES.Text = Trim(MiLector("RazonSocial"))

            MiLector.Close()

        Catch
            If MiLector IsNot Nothing Then MiLector.Close()
            MiConexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, SQL))
        End Try
        Try

            ' The grid lists catalog entries whose names begin with radec, leaving out radecbak.
            SQL = "Select * From master.dbo.sysdatabases Where name like 'radec%' and name <> 'radecbak'"

            DataAdapter = New SqlClient.SqlDataAdapter(SQL, MiConexion)
            DS = New DataSet()
            DataAdapter.Fill(DS, "TSeriesFact")

            DatosBD.DataSource = DS.Tables("TSeriesFact").DefaultView
            DatosBD.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, SQL))
        Finally
            MiConexion.Close()
        End Try
    End Sub

    Private Sub DatosBD_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosBD.EditCommand
        ' This is a string comparison. A cell such as "radec2" sorts after "0" and is accepted,
        ' while an empty cell is not.
        If e.Item.Cells.Item(0).Text > "0" Then
            Session("BD") = e.Item.Cells.Item(0).Text
            Response.Redirect(Session("RegresarBD"))
        End If
    End Sub

    Private Sub BtnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCerrar.Click
        ' Closing returns to the stored page without changing Session("BD").
        Response.Redirect(Session("RegresarBD"))
    End Sub
End Class
