' Lists the tank telemetry consoles joined to their console type, after checking the session user
' and permission option 91. Edit and new actions redirect to the configuration page with Accion=M
' or Accion=N. Delete happens over two requests: DeleteCommand stores the selected row in the
' CNumEs and CNumControladorTanque text boxes and raises a confirmation tied to the hid_f field.
' The postback that follows, with hid_f equal to "1", runs EliminarConsola. EliminarConsola then
' rebinds the grid with the query saved in Session("Sql").
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data
Imports System.Data.SqlClient
Imports BunnyBear

Partial Class veeder_root_listar_veeder_roots
    Inherits System.Web.UI.Page

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        Dim ACOVES As AccesoCoves

        Session("Action") = "/covesR/veeder-root/listar_veeder_roots.aspx?algo=0"

        ' When Bandera is "1", credentials arrive in the request, and the validated user number
        ' and nickname are stored in session, which the numeric check below depends on.
        If Request("Bandera") = "1" Then
            Dim UsuarioSistemas As New AccesoCoves
            UsuarioSistemas.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), CInt(Request("NumEs")))
            Session("Usuario_COVES") = UsuarioSistemas.NumUsuarioCOVES
            Session("SobreNombre") = UsuarioSistemas.SobreNombre
            Session("NumEs") = Request("NumEs")
            LUsuario.Text = CStr(Session("SobreNombre"))
        End If

        ' A request with no numeric user number in session, such as after the session expires, is
        ' sent to the main page with session=1 before anything else runs.
        If Not IsNumeric(Session("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If

        LUsuario.Text = CStr(Session("SobreNombre"))

        ACOVES = New AccesoCoves
        ' Permiso returns 0 on a database problem, which leads to the error page with the database
        ' and server names. It returns -1 when the user lacks the privilege, which fills three
        ' session messages and redirects. On 1, and on any other value, the page continues
        ' loading.
        Select Case ACOVES.Permiso(Application("Conexion"), Session("Usuario_COVES"), 91)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=" + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Consolas de Telemedicion de Tanques"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Response.Redirect("/covesR/coves.aspx?mensaje=1")
            Case 1
        End Select

        If Not Me.Page.IsPostBack Then
            Dim Sql As String = ""

            ' The join keeps only controllers whose console type exists, the
            ' NumControladorTanques>0 filter drops rows numbered zero or below, and Tipo carries
            ' the type description.
            Sql = "Select NumControladorTanques, TControladoresTanques.Descripcion, Puerto, " & _
                  "Velocidad, Paridad, BitsDatos, BitsStop, TimeOutTX, TimeOutRx, " & _
                  "Tipo = TTipoConsolaTT.Descripcion " & _
                  "From TControladoresTanques, TTipoConsolaTT " & _
                  "Where TControladoresTanques.TipoConsolaTT = TTipoConsolaTT.TipoConsolaTT and " & _
                  "NumControladorTanques>0"
            ' Kept in session so EliminarConsola can rebind the grid with this same query after a
            ' delete.
            Session("Sql") = Sql
            DoDataBind(Sql)
        Else
            ' On postback, hid_f equal to "1" means the delete was confirmed; the controller
            ' number to delete is whatever DeleteCommand left in CNumControladorTanque on the
            ' earlier request.
            If Request.Form("hid_f") = "1" Then
                Request.Form("hid_f").Replace("1", "0")
                EliminarConsola()
            End If

        End If


    End Sub

    ''' <summary>
    ''' Opens its own connection, fills a table named TControladoresTanques and binds the grid to
    ''' its default view. A failed open redirects with the server details; a failed query redirects
    ''' with the error text and the SQL. The connection is closed in every case.
    ''' </summary>
    Protected Sub DoDataBind(ByVal Sql As String)
        Dim DataAdapter As SqlDataAdapter
        Dim DataSet As DataSet
        Dim Cn_String As String = Application("Conexion")
        Dim Cnx As SqlConnection = Nothing

        Try
            Cnx = New SqlConnection(Cn_String)
            Cnx.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=" + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            DataAdapter = New SqlDataAdapter(Sql, Cnx)
            DataSet = New DataSet
            DataAdapter.Fill(DataSet, "TControladoresTanques")

            DatosConsolas.DataSource = DataSet.Tables("TControladoresTanques").DefaultView
            DatosConsolas.DataBind()

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
            Exit Sub
        Finally
            Cnx.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Cell 0 holds the controller number, compared as text against "0"; for example "12" passes,
    ''' and the user goes to the configuration page in edit mode.
    ''' </summary>
    Private Sub DatosConsolas_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosConsolas.EditCommand

        If e.Item.Cells(0).Text > "0" Then
            Response.Redirect("/covesR/veeder-root/config_veeder.aspx?Accion=M&NumControladorTanques=" & e.Item.Cells(0).Text)
        End If

    End Sub

    ''' <summary>
    ''' Cells 1 and 0 are copied into text boxes so the description and number are still available
    ''' when the confirming postback arrives.
    ''' </summary>
    Private Sub DatosConsolas_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosConsolas.DeleteCommand

        If e.Item.Cells(0).Text > "0" Then
            Me.CNumEs.Text = e.Item.Cells(1).Text
            Me.CNumControladorTanque.Text = e.Item.Cells(0).Text
            Mensaje.confirm("Esta seguro que desea eliminar esta Consola de Telemedicion de Tanques " & Trim(e.Item.Cells(1).Text), "hid_f")
        End If

    End Sub

    ''' <summary>
    ''' Runs the delete and a log insert on one transaction, so both are committed together. A
    ''' failure in either step rolls back, closes the connection and redirects, using err=200 for
    ''' the delete and err=-1 for the log. After the commit the grid is refreshed from
    ''' Session("Sql").
    ''' </summary>
    Protected Sub EliminarConsola()
        Dim Cnx As SqlConnection = Nothing
        Dim Cmd As SqlCommand = New SqlCommand
        Dim Cn_String As String = Application("Conexion")
        Dim DtrTran As SqlTransaction = Nothing
        Dim tmpSQL As String = ""
        Dim Reader As SqlDataReader = Nothing

        '-- ELIMINAR FISICAMENTE EL REGISTRO DE LA TABLA DE TRABAJO
        Try
            Cnx = New SqlConnection(Cn_String)
            Cnx.Open()
            DtrTran = Cnx.BeginTransaction("BajaEmpresa")
            Cmd.Connection = Cnx
            Cmd.Transaction = DtrTran
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=" + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            tmpSQL = "Delete " & _
                     "TControladoresTanques " & _
                     "Where NumControladorTanques = @NumControladorTanques"
            Cmd.CommandText = tmpSQL
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumControladorTanques", Me.CNumControladorTanque.Text.ToString)
            Cmd.ExecuteNonQuery()
        Catch ex As Exception
            DtrTran.Rollback()
            Cnx.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=200&ref=" + Me.CNumControladorTanque.Text.ToString)
        End Try


        Try
            ' The log row records the session user, station number and controller number with a
            ' fixed description of the removal.
            tmpSQL = "Insert Into TBitacoraCoves (NumUsuarioCoves, NumEs, NumControladorTanques, Descripcion) " & _
                     "Values (@NumUsuarioCoves, @NumEs, @NumControladorTanques,'Baja de Consola Telemedicion de Tanques')"
            Cmd.CommandText = tmpSQL
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_Coves").ToString)
            Cmd.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
            Cmd.Parameters.AddWithValue("@NumControladorTanques", Me.CNumControladorTanque.Text.ToString)
            Cmd.ExecuteNonQuery()
        Catch ex As Exception
            DtrTran.Rollback()
            Cnx.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&ref=&error=" + Server.UrlEncode(Err.Description) + "&sql=" + Server.UrlEncode(tmpSQL))
        End Try

        ' Commit comes only after both statements have run. A commit failure rolls back and
        ' redirects, and Finally closes the connection.
        Try
            DtrTran.Commit()
        Catch
            DtrTran.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&ref=" + Me.CNumControladorTanque.Text.ToString + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, tmpSQL))
        Finally
            Cnx.Close()
        End Try

        '-- REFRESH
        Me.DoDataBind(CStr(Session("Sql")))
    End Sub

    ''' <summary>
    ''' New consoles are created on the configuration page with Accion=N and no controller number.
    ''' </summary>
    Private Sub BtnAlta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAlta.Click

        Response.Redirect("/covesR/veeder-root/config_veeder.aspx?Accion=N")

    End Sub


End Class
