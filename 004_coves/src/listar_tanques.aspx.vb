' Lists tank records in a paged DataGrid for a signed-in user who holds the needed permission.
' Page_Load can sign the user in from request values, sends users without a session or without
' permission elsewhere, and on first load builds the tank query, keeps it in Session and binds it
' through DoDataBind. Paging reruns DoDataBind with that stored query, so Session("Sql") must
' already be set when a page change arrives. Binding paints some rows red, and the edit and add
' buttons redirect to the tank detail pages.
Imports System.Data.SqlClient
Imports System.Data

Public Class listar_tanques
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Session("Action") holds this page's own address.
        Session("Action") = "/covesR/tanques/admintanques/listar_tanques.aspx?algo=0" 'COLOCAR LA LIGA DE ESTA FORMA
        Dim oAcceso2 As AccesoCoves
        ' When Bandera is 1 the request carries the nickname, key and station number; the
        ' validated user number and nickname are copied into Session so later requests skip this
        ' block.
        If Request("Bandera") = "1" Then
            Dim oAcceso1 As New AccesoCoves
            oAcceso1.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), CInt(Request("NumEs")))
            Session("Usuario_COVES") = oAcceso1.NumUsuarioCOVES
            Session("SobreNombre") = oAcceso1.SobreNombre
            Session("NumEs") = Request("NumEs")
            LUsuario.Text = Session("SobreNombre")
        End If
        ' Any non-numeric Usuario_COVES, including a missing one, sends the user back to the main
        ' page with session=1.
        If Not IsNumeric(Session("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If

        LUsuario.Text = Session("SobreNombre")
        oAcceso2 = New AccesoCoves
        ' Only 0 and -1 leave the page; 1 and any other value fall through to loading the data.
        Select Case oAcceso2.Permiso(Application("Conexion"), Session("Usuario_COVES"), 91)
            Case 0 'Error de Conección
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'No tiene permiso
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Tanques"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Response.Redirect("/covesR/coves.aspx?mensaje=1")
            Case 1 'Tiene Permiso
        End Select

        ' The query is built and bound only on first load; postbacks rebind only through the page
        ' change handler.
        If Not Page.IsPostBack Then
            Dim Sql As String = ""
            'Carga la Informacion
            Try
                ' The subqueries replace the product and tank controller codes with their
                ' descriptions, NumTanque > 0 drops zero and negative tank numbers, and rows come
                ' sorted by station, then tank.
                Sql = "Select NumTanque, EstadoTanque, NumEs, Descripcion, Capacidad, NumTanqueVeederRoot, " & _
                        "Producto=(Select Descripcion From TProductos Where Producto = TTanques.Producto), Consola=" & _
                        "(Select Descripcion From TControladoresTanques Where NumControladorTanques = TTanques.NumControladorTanques) From TTanques Where NumTanque > 0 Order By NumEs, NumTanque"
                Session("Sql") = Sql
                DoDataBind(Sql)
            Catch exp As Exception
            End Try

        End If

    End Sub

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Opens its own connection from Application("Conexion"), fills a DataSet table named TTanques
    ''' and binds its default view to the grid; a failure at any step redirects to the error page
    ''' with the error text.
    ''' </summary>
    Protected Sub DoDataBind(ByVal Sql As String)
        Dim dadatos As SqlDataAdapter
        Dim ds As DataSet
        Dim cnSQL As SqlConnection = Nothing
        Dim i As Integer
        Dim Conexion As String

        Conexion = Application("Conexion")

        Try
            cnSQL = New SqlConnection(Conexion)
            cnSQL.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            dadatos = New SqlDataAdapter(Sql, cnSQL)
            ds = New DataSet
            dadatos.Fill(ds, "TTanques")
            DatosTanques.DataSource = ds.Tables("TTanques").DefaultView
            DatosTanques.DataBind()
        Catch
            cnSQL.Close()
            ' The error page receives the SQL text along with the error description.
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Try
            For i = 0 To DatosTanques.Items.Count - 1
                ' A row whose second cell reads "0" is shown white on red.
                If DatosTanques.Items(i).Cells(1).Text = "0" Then
                    DatosTanques.Items(i).BackColor = Drawing.Color.Red
                    DatosTanques.Items(i).ForeColor = Drawing.Color.White
                End If
            Next
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            ' The connection is closed here whether the highlighting succeeded or not.
            cnSQL.Close()
        End Try

    End Sub

    Private Sub DatosTanques_PageIndexChanged(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosTanques.PageIndexChanged
        ' The new index must be set before rebinding, since the grid picks which rows to show from
        ' CurrentPageIndex at bind time.
        DatosTanques.CurrentPageIndex = e.NewPageIndex
        DoDataBind(Session("Sql"))
    End Sub

    Private Sub DatosTanques_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosTanques.EditCommand
        'Aqui pasar los valores necesarios al editar.
        If e.Item.Cells(0).Text > "0" Then
            ' The first and third cells become the NumTanque and NumEs query values for the edit
            ' page.
            Response.Redirect("/covesR/tanques/admintanques/tanque.aspx?NumTanque=" & e.Item.Cells(0).Text & "&NumEs=" & e.Item.Cells(2).Text)
        End If
    End Sub

    Private Sub BtnAgregarTanque_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAgregarTanque.Click
        ' Adding a tank happens on a separate page with no values passed.
        Response.Redirect("/covesR/tanques/admintanques/tanque_nuevo.aspx")
    End Sub

End Class
