Imports System.Data
Imports System.Data.SqlClient

Partial Public Class listar_usuarios
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    ''' <summary>
    ''' Runs before Page_Load and only forwards to the empty designer initializer.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Every request repeats the login and permission checks. The grid is bound only on the first
    ''' load, and paging rebinds it from the query kept in session.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Poner aquí el código de usuario para inicializar la página

        Session("Action") = "/covesR/usuarios/listar_usuarios.aspx?algo=0"
        Dim AC As AccesoCoves

        ' With Bandera=1 the request carries credentials (CSobreNombre, CClave, NumEs). They are
        ' validated, and the resulting user number, nickname and station number are stored in
        ' session for later requests.
        If Request.Item("Bandera") = "1" Then
            Dim Acceso As New AccesoCoves
            Acceso.ValidarUsuarioCOVES(Application("Conexion"), Request.Item("CSobreNombre"), Request.Item("CClave"), CInt(Request.Item("NumEs")))
            Session("Usuario_COVES") = Acceso.NumUsuarioCOVES
            Session("SobreNombre") = Acceso.SobreNombre
            Session("NumEs") = Request.Item("NumEs")
            LUsuario.Text = Session("SobreNombre")
        End If

        ' A request without a numeric user number in session, such as a first visit with no login,
        ' is sent back to the login page with session=1.
        If Not (IsNumeric(Session("Usuario_COVES"))) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If

        LUsuario.Text = Session("SobreNombre")

        AC = New AccesoCoves

        ' Permission 43 is checked for the current user. A result of 0 redirects to the configured
        ' error page with the database and server names, -1 changes nothing, and 1 sets the hidden
        ' label that DoDataBind reads to decide whether row links stay enabled.
        Select Case AC.Permiso(Application("Conexion"), Session("Usuario_COVES"), 43)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
            Case 1
                CPermisoConsultarUsuario.Text = "1"
        End Select

        ' Only the first load builds the query. It is saved in Session("Sql") so PageIndexChanged
        ' can rebind exactly the same list.
        If Not Me.IsPostBack Then
            Dim Sql As String = ""

            Try
                ' Leaves out user numbers of 0 or below and rows whose nickname is 'BORRADO.', and
                ' resolves the user type description through a subquery.
                Sql = "Select NumUsuarioCoves,	SobreNombre, Nombre, " & _
                      "TipoUsuario=(Select Descripcion From TTipoUsuariosCoves " & _
                      "Where TipoUsuarioCoves = TUsuariosCoves.TipoUsuarioCoves) " & _
                      "From TUsuariosCoves Where NumUsuarioCoves > 0 and SobreNombre <> 'BORRADO.' Order By Nombre"
                Session("Sql") = Sql
                DoDataBind(Sql)
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens one connection from Application("Conexion") and fills the grid from the given query.
    ''' It then reuses the same connection for the station header and the row styling, and closes it
    ''' in the last Finally.
    ''' </summary>
    Protected Sub DoDataBind(ByVal Sql As String)
        Dim conn As SqlConnection = Nothing
        Dim Command As New SqlCommand
        Dim DataSet As DataSet
        Dim ListItem As Integer
        Dim dr As SqlDataReader = Nothing
        Dim StrConn As String = Application("Conexion")

        Try
            'Abre la base de datos para poder ejecutar el SQL.
            conn = New SqlConnection(StrConn)
            conn.Open()
            Command.Connection = conn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Dim MyDataAdapter2 As New SqlDataAdapter(Sql, conn)
            DataSet = New DataSet
            MyDataAdapter2.Fill(DataSet, "TUsuariosCoves")
            DatosUsuarios.DataSource = DataSet.Tables("TUsuariosCoves").DefaultView
            DatosUsuarios.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            ' The station header comes from the NumEs stored in session. When there is none,
            ' DBNull is passed, no row matches, and the labels keep their current text.
            Sql = "Select RazonSocial, Siglas, RFC, ClavePemex From TEstaciones Where NumEs = @NumEs"
            Command.CommandText = Sql
            If Session("NumEs") Is Nothing Then
                Command.Parameters.AddWithValue("@NumEs", DBNull.Value)
            Else
                Command.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
            End If
            dr = Command.ExecuteReader()
            If dr.Read() Then
                LRazonSocial.Text = dr.Item("RazonSocial")
                LSiglas.Text = dr.Item("Siglas")
                LRFC.Text = dr.Item("RFC")
                LClavePemex.Text = dr.Item("ClavePemex")
            End If
            dr.Close()

            ' Walks only the items rendered on the current grid page.
            For ListItem = 0 To DatosUsuarios.Items.Count - 1
                If DatosUsuarios.Items(ListItem).Cells(1).Text = "0" Then
                    DatosUsuarios.Items(ListItem).BackColor = System.Drawing.Color.Red
                    DatosUsuarios.Items(ListItem).ForeColor = System.Drawing.Color.White
                End If
                ' Unless Permiso returned 1, the label keeps its initial value. When that value is
                ' "0", the fifth cell of each row is disabled.
                If CPermisoConsultarUsuario.Text = "0" Then
                    DatosUsuarios.Items(ListItem).Cells(4).Enabled = False
                End If
            Next

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            'Cierra la conexion
            conn.Close()
        End Try

    End Sub

    Private Sub DatosUsuarios_PageIndexChanged(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosUsuarios.PageIndexChanged
        ' The page index has to be set before rebinding so the grid renders the requested page.
        DatosUsuarios.CurrentPageIndex = e.NewPageIndex
        DoDataBind(Session("Sql"))
    End Sub

    Private Sub DatosUsuarios_EditCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosUsuarios.EditCommand

        ' Cells(0) holds the user number, compared as text against "0". That text is then passed
        ' to the edit page in the query string.
        If e.Item.Cells(0).Text > "0" Then
            Response.Redirect("/covesR/usuarios/usuario.aspx?NumUsuario=" & e.Item.Cells(0).Text)
        End If

    End Sub

    Private Sub BtnAgregarUsuario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAgregarUsuario.Click
        ' No state is passed in the URL; the next page relies on the session set here.
        Response.Redirect("/covesR/usuarios/alta_usuario.aspx")

    End Sub

End Class
