Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

''' <summary>
''' Shows the price-change list for one station and lets the user open a change, start a new one or
''' leave. Page_Load can sign the user in from request values, then requires a numeric user number
''' in session and permission 55, redirecting otherwise. DoDataBind reads the station from the
''' session's NumEs and fills the grid with that station's changes, highest number first, painting
''' cancelled rows red. Grid paging rebinds through DoDataBind, and the edit command sends the first
''' cell's change number to the detail page.
''' </summary>
Public Class listar_cambios_precio
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTA: el Diseñador de Web Forms requiere la siguiente declaración del marcador de posición.
    'No se debe eliminar o mover.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Introducir aquí el código de usuario para inicializar la página


        Session("Action") = "/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx?algo=0"
        ' When Bandera is "1", the request's nickname, password and station are validated, and the
        ' results go into session. This lets the login check below pass within the same request.
        If (Request.Item("Bandera") = "1") Then
            Dim AccesoCoves1 As New AccesoCoves
            AccesoCoves1.ValidarUsuarioCOVES(CStr(Application("Conexion")), Request.Item("CSobreNombre"), Request.Item("CClave"), CInt(Request.Item("NumEs")))
            Session("Usuario_COVES") = AccesoCoves1.NumUsuarioCOVES
            Session("SobreNombre") = AccesoCoves1.SobreNombre
            Session("NumEs") = Request.Item("NumEs")
            LUsuario.Text = CStr(Session("SobreNombre"))
        End If
        ' A request with no numeric user number in session is sent back to the main page with
        ' session=1. Response.Redirect ends the request by default, so the rest of the page does
        ' not run.
        If Not IsNumeric(Session("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If
        LUsuario.Text = CStr(Session("SobreNombre"))

        Dim AccesoCoves As New AccesoCoves
        ' Permission 55 decides the outcome. A result of 0 goes to the error page with the
        ' database and server names. A result of -1 stores three messages in session and returns
        ' to the main page with mensaje=1. A result of 1 falls through.
        Select Case AccesoCoves.Permiso(CStr(Application("Conexion")), CInt(Session("Usuario_COVES")), 55)
            Case 0
                Response.Redirect(CStr(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, "")))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Cambios de Precio"
                Session("mensaje3") = "Opcion: Cambios de Precio"
                Response.Redirect("/covesR/coves.aspx?mensaje=1")
            Case 1
        End Select
        ' The grid is bound only on the first load, because after a postback it is rebuilt from
        ' view state. Paging rebinds on its own.
        If Not Page.IsPostBack Then
            Me.DoDataBind()
        End If
    End Sub
    ''' <summary>
    ''' Both queries share one connection. Any failure redirects to the error page, and query
    ''' failures also pass along the SQL text that failed.
    ''' </summary>
    Protected Sub DoDataBind()
        Dim ConexionCovesBD As String = CStr(Application("Conexion")), ConsultaSQL As String = "", NumEs As Integer
        Dim CieSQLCon As SqlConnection = Nothing
        Dim CieSQLCom As New SqlCommand
        Dim DtrLector As SqlDataReader = Nothing
        Try
            CieSQLCon = New SqlConnection(ConexionCovesBD)
            Call CieSQLCon.Open()
            CieSQLCom.Connection = CieSQLCon
        Catch
            Response.Redirect(CStr(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, "")))
        End Try
        Try
            ConsultaSQL = "Select NumEs, RazonSocial From TEstaciones Where NumEs = @NumEs"
            CieSQLCom.CommandText = ConsultaSQL
            CieSQLCom.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
            DtrLector = CieSQLCom.ExecuteReader
            DtrLector.Read()
            ' The station number read here feeds the second query. If no station matches, Read
            ' returns False, the field access throws and the catch redirects.
            NumEs = DtrLector("NumEs")
            CRazonSocialES.Text = Trim(DtrLector("RazonSocial"))
            DtrLector.Close()
        Catch
            If DtrLector IsNot Nothing Then DtrLector.Close()
            Call CieSQLCon.Close()
            Response.Redirect(CStr(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, ConsultaSQL)))
        End Try
        Try
            ' Estado is replaced by the trimmed description from TTEstadoCambioPrecio. Rows whose
            ' number is 0 or less are left out.
            ConsultaSQL = "Select NumCambioDePrecio, NumEs, " & _
                            "RTrim(LTrim((Select Descripcion From TTEstadoCambioPrecio Where EstadoCambioPrecio = TCambiosDePrecio.Estado))) as Estado, " & _
                          "FechaDeEjecucion, TiempoLimiteEjecucion From TCambiosDePrecio Where NumEs = " & NumEs.ToString & _
                " and NumCambioDePrecio > 0 " & _
                "Order by NumCambioDePrecio Desc"
            Dim ClistaCambiosDePrecios As New SqlDataAdapter(ConsultaSQL, CieSQLCon)
            Dim ClistaCambiosDePrecio As New DataSet
            ClistaCambiosDePrecios.Fill(ClistaCambiosDePrecio, "TCambiosDePrecio")
            DatosCambiosDePrecios.DataSource = ClistaCambiosDePrecio.Tables("TCambiosDePrecio").DefaultView
            DatosCambiosDePrecios.DataBind()

            Dim Contador As Integer
            ' Items holds only the rows of the current page. The third cell must exactly equal
            ' "Cancelado" to be coloured.
            For Contador = 0 To (DatosCambiosDePrecios.Items.Count - 1)
                If DatosCambiosDePrecios.Items(Contador).Cells(2).Text = "Cancelado" Then
                    DatosCambiosDePrecios.Items(Contador).BackColor = System.Drawing.Color.Red
                    DatosCambiosDePrecios.Items(Contador).ForeColor = System.Drawing.Color.White
                End If
            Next
        Catch
            Response.Redirect(CStr(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, ConsultaSQL)))
        Finally
            Call CieSQLCon.Close()
        End Try
    End Sub

    Private Sub DatosCambiosDePrecios_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosCambiosDePrecios.PageIndexChanged
        ' The new index has to be set before rebinding, or DataBind would show the old page again.
        DatosCambiosDePrecios.CurrentPageIndex = e.NewPageIndex

        Me.DoDataBind()

    End Sub

    Private Sub DatosCambiosDePrecios_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosCambiosDePrecios.EditCommand
        ' This is a string comparison. For example, "12" > "0" is true because "1" sorts after
        ' "0", while "0" itself is not greater and causes no redirect.
        If e.Item.Cells(0).Text > "0" Then Response.Redirect("/covesR/gasolinera/cambiosprecio/cambios_precio.aspx?NumCambioDePrecio=" & e.Item.Cells(0).Text)
    End Sub

    Private Sub BtnAlta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAlta.Click
        Response.Redirect("/covesR/gasolinera/cambiosprecio/alta_cambio_precio.aspx")
    End Sub

    Private Sub BtnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCerrar.Click
        Response.Redirect("/covesR/coves.aspx")
    End Sub
End Class
