Imports System.Data.SqlClient

''' <summary>
''' Code-behind for admin_recep.aspx, whose Inherits names coves.admin_recep, so renaming breaks
''' the page.
''' </summary>
Public Class admin_recep
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' These boxes are Visible=False and are never rendered to the browser.
    ''' </summary>
    Protected WithEvents Titulo As System.Web.UI.WebControls.Label
    Protected WithEvents CNumRecepciones As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Holds the NumRecepcion of the pending unloading picked with X in DatosRecepciones, so that
    ''' it is still known on the postback that answers the confirm, where Page_Load passes it to
    ''' Eliminar with Operacion "DR".
    ''' </summary>
    Protected WithEvents CNumRecepcion As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Holds the NumRecepcion of the reception header picked with X in DatosRecepcionesCompletas,
    ''' read on the confirm postback and passed to Eliminar with Operacion "0".
    ''' </summary>
    Protected WithEvents CNumRelacion As System.Web.UI.WebControls.TextBox
    Protected WithEvents CRecepciones As System.Web.UI.WebControls.TextBox
    Protected WithEvents CMensaje As System.Web.UI.WebControls.TextBox

    'NOTA: el Diseñador de Web Forms requiere la siguiente declaración del marcador de posición.
    'No se debe eliminar o mover.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region
    ''' <summary>
    ''' Each field name must match its control ID in the markup.
    ''' </summary>
    Protected WithEvents Mensaje As BunnyBear.msgBox
    ''' <summary>
    ''' Bound to the "Pendientes" table; the handlers read NumRecepcion from cell 0 and
    ''' BtnAgrupar_Click reads a CheckBox with ID "Chk" in each row, so the column layout in the
    ''' markup must keep both.
    ''' </summary>
    Protected WithEvents DatosRecepciones As System.Web.UI.WebControls.DataGrid
    Protected WithEvents BtnAgrupar As System.Web.UI.WebControls.Button
    Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents LRazonSocial As System.Web.UI.WebControls.Label
    Protected WithEvents LSiglas As System.Web.UI.WebControls.Label
    Protected WithEvents LRFC As System.Web.UI.WebControls.Label
    Protected WithEvents LClavePemex As System.Web.UI.WebControls.Label
    Protected WithEvents PanelRecepciones As System.Web.UI.WebControls.Panel
    ''' <summary>
    ''' The Capturar button raises DeleteCommand and the X button raises UpdateCommand, as their
    ''' CommandName values in the markup say.
    ''' </summary>
    Protected WithEvents DatosRecepcionesCompletas As System.Web.UI.WebControls.DataGrid

    Protected WithEvents forma As System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Runs on every request in a fixed order: an optional login, the session check, privilege 110,
    ''' and then either the first-load binding or the end of a confirmed deletion.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Session("Action") = "/covesR/tanques/adminrecepciones/admin_recep.aspx?algo=0"
        ' With Bandera = 1 the request carries the credentials; the session values are overwritten
        ' from whatever ValidarUsuarioCOVES leaves in AccesoCOVES1, and the IsNumeric check that
        ' follows decides whether the login took. CInt throws if NumEs is missing or not numeric.
        If Request("Bandera") = "1" Then
            Dim AccesoCOVES1 As New AccesoCoves
            AccesoCOVES1.ValidarUsuarioCOVES(CStr(Application("Conexion")), Request("CSobreNombre"), Request("CClave"), CInt(Request("NumEs")))
            Session("Usuario_COVES") = AccesoCOVES1.NumUsuarioCOVES
            Session("SobreNombre") = AccesoCOVES1.SobreNombre
            Session("NumEs") = Request("NumEs")
        End If
        ' Response.Redirect ends the request, so nothing below runs for a session without a
        ' numeric user number.
        If Not IsNumeric(Session("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If
        LUsuario.Text = CStr(Session("SobreNombre"))
        ' Permiso is asked about privilege 110: 0 sends the user to the error page with the
        ' database and server names, -1 sends them to the login page with the three session
        ' messages, and any other value lets the page go on.
        Select Case New AccesoCoves().Permiso(CStr(Application("Conexion")), CInt(Session("Usuario_COVES")), 110)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + _
                    ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Capturar Recepciones"
                Session("mensaje3") = "Opcion: Capturar Recepciones"
                Response.Redirect("/covesR/coves.aspx?mensaje=1")
        End Select

        ' On the first load the station labels are filled and both grids bound; other postbacks
        ' keep the grids from view state unless a handler or the confirm branch below rebinds
        ' them.
        If Not Page.IsPostBack Then
            Dim Conn As New SqlConnection(CStr(Application("Conexion")))
            Dim strSelect As String = "Select RazonSocial, Siglas, RFC, ClavePemex From TEstaciones Where NumEs = @NumEs"
            Try
                Conn.Open()
                Dim Cmd As New SqlCommand(strSelect, Conn)
                Cmd.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
                Dim Dr As SqlDataReader = Cmd.ExecuteReader()
                ' The result of Read is not checked; if no TEstaciones row matches NumEs, or a
                ' column is DBNull, the CStr or reader access throws and the Catch redirects to
                ' the error page, with the Finally still closing the connection.
                Dr.Read()
                LRazonSocial.Text = CStr(Dr("RazonSocial"))
                LSiglas.Text = CStr(Dr("Siglas"))
                LRFC.Text = CStr(Dr("RFC"))
                LClavePemex.Text = CStr(Dr("ClavePemex"))
                Dr.Close()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSelect))
            Finally
                Conn.Close()
            End Try
            DoDataBind()
            ' The empty string appended turns a missing Session("mensaje1") into "", so alert gets
            ' a string.
            If Request("mensaje") = "1" Then Mensaje.alert(Session("mensaje1") & "")
        ElseIf Request.Form("hid_f") = "1" Then
            ' Answer to the confirm of an X: a pending unloading is deleted; a reception has its
            ' unloadings ungrouped and is deleted with its documents.
            If Session("Operacion") = "DR" Then
                Eliminar("DR", CNumRecepcion.Text)
            ElseIf Session("Operacion") = "0" Then
                Eliminar("0", CNumRelacion.Text)
            End If
            ' Clearing Operacion means a repeated hid_f = "1" post with no new X click matches
            ' neither branch and deletes nothing.
            Session("Operacion") = String.Empty
            DoDataBind()
        End If
    End Sub

    ''' <summary>
    ''' Binds the unloadings not yet grouped (PanelRecepciones shows only when there are any) and the
    ''' receptions; a reception with documents to send is marked green.
    ''' </summary>
    Protected Sub DoDataBind()
        ' Both fills share this connection; SqlDataAdapter.Fill opens and closes a closed
        ' connection itself, so no Open is needed.
        Dim Conn As New SqlConnection(CStr(Application("Conexion")))
        Dim strSelect As String = ""
        Dim Ds As New DataSet()
        Try
            ' Pendientes are this station's unloadings ('DR') whose NumRelacion is Null or 0, that
            ' is, not yet grouped under a header; the tank and product descriptions come from
            ' subqueries on TTanques and TProductos keyed by tank and station.
            strSelect = "Select NumRecepcion, NumEs, VolumenRecepcion, FechaRecepcion, " & _
                "Tanque=(Select Descripcion From TTanques Where NumTanque = TRecepcion.NumTanque and NumEs = TRecepcion.NumEs), " & _
                "Producto=(Select Descripcion From TProductos Where Producto = (Select Producto From TTanques Where NumTanque = TRecepcion.NumTanque and NumEs = TRecepcion.NumEs)) " & _
                "From TRecepcion Where NumEs = @NumEs and TipoRegistro = 'DR' and isnull(NumRelacion, 0) = 0 Order By FechaRecepcion"
            Dim Da As New SqlDataAdapter(strSelect, Conn)
            Da.SelectCommand.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
            Da.Fill(Ds, "Pendientes")
            ' Recepciones are the headers ('0'), newest first. Producto is taken from the tank of
            ' one related unloading ('Top 1'), so a header with none gets Null; Documentos counts
            ' related 'DD' rows with Enviado = 1.
            strSelect = "Select NumRecepcion, NumEs, FechaRegistro, " & _
                "Producto=(Select Descripcion From TProductos Where Producto = (Select Producto From TTanques Where NumTanque = (Select Top 1 NumTanque From TRecepcion as TR1 Where TR1.NumRelacion = TRecepcion.NumRecepcion and TR1.TipoRegistro = 'DR') " & _
                "and NumEs = TRecepcion.NumEs)), " & _
                "Documentos=(Select Count(*) From TRecepcion as TR2 Where TR2.NumRelacion = TRecepcion.NumRecepcion and TR2.TipoRegistro = 'DD' and TR2.Enviado = 1) " & _
                "From TRecepcion Where NumEs = @NumEs and TipoRegistro = '0' Order By FechaRegistro desc"
            ' The @NumEs parameter added above stays on the SelectCommand, so only the text
            ' changes for the second fill.
            Da.SelectCommand.CommandText = strSelect
            Da.Fill(Ds, "Recepciones")
        Catch
            ' The redirect ends the request, so the binding below, which needs both tables, is
            ' never reached after a failed fill.
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSelect))
        Finally
            Conn.Close()
        End Try
        PanelRecepciones.Visible = Ds.Tables("Pendientes").Rows.Count > 0
        DatosRecepciones.DataSource = Ds.Tables("Pendientes").DefaultView
        DatosRecepciones.DataBind()
        ' Resets a page index left past the end, which DataGrid rejects when binding. With
        ' PageSize 10 on page index 2, the page starts at row 20; if a deletion leaves 20 rows, 2
        ' * 10 >= 20 and the grid returns to page 0. With no rows, 0 >= 0 also gives page 0.
        If DatosRecepcionesCompletas.CurrentPageIndex * DatosRecepcionesCompletas.PageSize >= Ds.Tables("Recepciones").Rows.Count Then
            DatosRecepcionesCompletas.CurrentPageIndex = 0
        End If
        DatosRecepcionesCompletas.DataSource = Ds.Tables("Recepciones").DefaultView
        DatosRecepcionesCompletas.DataBind()
        ' Items holds only the rows of the current page; cell 5 must be the Documentos column, and
        ' any count above 0 paints the row green.
        For Each Item As DataGridItem In DatosRecepcionesCompletas.Items
            If CInt(Item.Cells(5).Text) > 0 Then Item.BackColor = System.Drawing.ColorTranslator.FromHtml("#009900")
        Next
    End Sub

    ''' <summary>
    ''' Deletes, in one transaction, a pending unloading (Operacion "DR") or a reception with its
    ''' documents, its unloadings ungrouped first (Operacion "0"), and logs the change.
    ''' </summary>
    Protected Sub Eliminar(ByVal Operacion As String, ByVal NumRecepcion As String)
        ' One SqlCommand is reused for every step, with Parameters.Clear before each, and all
        ' steps run inside the same transaction.
        Dim Cmd As SqlCommand
        Dim Conn As SqlConnection = Nothing
        Dim ConnectionString As String
        Dim strSelect As String

        Dim Transaccion As SqlTransaction = Nothing

        Cmd = New SqlCommand()
        strSelect = ""
        ConnectionString = CType(Application("Conexion"), String)
        ' If the connection or transaction cannot be opened, the redirect ends the request before
        ' any step uses the Nothing transaction.
        Try
            Conn = New SqlClient.SqlConnection(ConnectionString)
            Conn.Open()
            Transaccion = Conn.BeginTransaction()
            Cmd.Connection = Conn
            Cmd.Transaction = Transaccion
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + _
                ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' For a header, its unloadings are first set free (NumRelacion Null) so the delete that
        ' follows does not remove them. Example: header 57 with unloadings 12 and 13 and document
        ' 80; the update frees 12 and 13, the delete removes 57 and 80, and 12 and 13 show again
        ' as pending.
        If Operacion = "0" Then
            Try
                strSelect = "Update TRecepcion Set NumRelacion = Null Where NumRelacion = @NumRecepcion and NumEs = @NumEs and TipoRegistro = 'DR'"
                Cmd.CommandText = strSelect
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@NumRecepcion", NumRecepcion)
                Cmd.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
                Cmd.ExecuteNonQuery()
            Catch
                Transaccion.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSelect))
            End Try
        End If

        Try
            ' Only the value "DR" takes the single-unloading path, which is limited to
            ' TipoRegistro 'DR' so a header number cannot be removed through it; any other
            ' Operacion deletes the header and every row still related to it.
            If Operacion = "DR" Then
                strSelect = "Delete TRecepcion Where NumRecepcion = @NumRecepcion and NumEs = @NumEs and TipoRegistro = 'DR'"
            Else
                strSelect = "Delete TRecepcion Where (NumRecepcion = @NumRecepcion or NumRelacion = @NumRecepcion) and NumEs = @NumEs"
            End If
            Cmd.CommandText = strSelect
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumRecepcion", NumRecepcion)
            Cmd.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
            Cmd.ExecuteNonQuery()
        Catch
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSelect))
        End Try

        ' The log row records the deleted number; if this insert fails, the rollback also undoes
        ' the deletion.
        Try
            strSelect = "Insert Into TBitacoraCoves (NumUsuarioCoves, NumEs, NumRecepcion, Descripcion) " & _
                             "Values (@NumUsuarioCoves, @NumEs, @NumRecepcion, 'Eliminacion de Recepcion')"
            Cmd.CommandText = strSelect
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES").ToString)
            Cmd.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
            Cmd.Parameters.AddWithValue("@NumRecepcion", NumRecepcion)
            Cmd.ExecuteNonQuery()
        Catch
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSelect))
        End Try

        ' Commit comes only after all three steps, because each earlier Catch rolls back and
        ' redirects, and the redirect ends the request before a later step can run on the
        ' rolled-back transaction.
        Try
            Transaccion.Commit()
        Catch
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSelect))
        Finally
            Conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Creates the reception header (TipoRegistro '0', with the tank and date of the first checked
    ''' unloading), relates the checked unloadings to it and logs the grouping, in one transaction.
    ''' </summary>
    Private Sub BtnAgrupar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAgrupar.Click
        ' Collects cell 0 (NumRecepcion) of each checked row in grid order; since Pendientes is
        ' sorted by FechaRecepcion, Marcadas(0) is the earliest checked unloading on the shown
        ' rows. With nothing checked the method returns without touching the database.
        Dim Marcadas As New ArrayList
        For Each Item As DataGridItem In DatosRecepciones.Items
            If CType(Item.FindControl("Chk"), CheckBox).Checked Then Marcadas.Add(Item.Cells(0).Text)
        Next
        If Marcadas.Count = 0 Then Exit Sub
        Dim NumRelacion As String = ""
        Dim Cmd As SqlCommand
        Dim Conn As SqlConnection = Nothing
        Dim ConnectionString As String
        Dim strSelect As String

        Dim Transaccion As SqlTransaction = Nothing

        Cmd = New SqlCommand()
        strSelect = ""
        ConnectionString = CType(Application("Conexion"), String)
        Try
            Conn = New SqlClient.SqlConnection(ConnectionString)
            Conn.Open()
            Transaccion = Conn.BeginTransaction()
            Cmd.Connection = Conn
            Cmd.Transaction = Transaccion
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + _
                ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' Insert ... Select copies NumEs, NumTanque and FechaRecepcion from the first checked
            ' unloading into a new row with TipoRegistro '0', which becomes the header.
            strSelect = "Insert Into TRecepcion (NumEs, NumTanque, FechaRecepcion, TipoRegistro) " & _
                "Select NumEs, NumTanque, FechaRecepcion, '0' From TRecepcion Where NumRecepcion = @NumRecepcion and NumEs = @NumEs"
            Cmd.CommandText = strSelect
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
            Cmd.Parameters.AddWithValue("@NumRecepcion", Marcadas(0))
            Cmd.ExecuteNonQuery()
            ' @@IDENTITY gives the last identity value made on this connection in any scope, read
            ' on the same command and transaction right after the insert.
            strSelect = "Select @@IDENTITY as ident"
            Cmd.CommandText = strSelect
            NumRelacion = CStr(Cmd.ExecuteScalar())
        Catch
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSelect))
        End Try

        Try
            ' Each checked unloading is related to the new header one at a time; for example,
            ' checked 12 and 15 under header 57 both get NumRelacion 57, leave Pendientes and
            ' count under 57.
            strSelect = "Update TRecepcion Set NumRelacion = @NumRelacion Where NumRecepcion = @NumRecepcion and NumEs = @NumEs and TipoRegistro = 'DR'"
            Cmd.CommandText = strSelect
            For Each NumRecepcion As String In Marcadas
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@NumRelacion", NumRelacion)
                Cmd.Parameters.AddWithValue("@NumRecepcion", NumRecepcion)
                Cmd.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
                Cmd.ExecuteNonQuery()
            Next
        Catch
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSelect))
        End Try

        ' The log row records the header number, not the grouped unloadings.
        Try
            strSelect = "Insert Into TBitacoraCoves (NumUsuarioCoves, NumEs, NumRecepcion, Descripcion) " & _
                             "Values (@NumUsuarioCoves, @NumEs, @NumRecepcion, 'Agrupacion de Recepciones')"
            Cmd.CommandText = strSelect
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES").ToString)
            Cmd.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
            Cmd.Parameters.AddWithValue("@NumRecepcion", NumRelacion)
            Cmd.ExecuteNonQuery()
        Catch
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSelect))
        End Try

        Try
            Transaccion.Commit()
        Catch
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSelect))
        Finally
            Conn.Close()
        End Try

        ' Rebinding removes the grouped rows from the pending grid and shows the new header.
        DoDataBind()
    End Sub

    ''' <summary>
    ''' Only stores the choice and asks for confirmation; the deletion itself happens in Page_Load
    ''' when the next post carries hid_f = "1" and Operacion is still "DR".
    ''' </summary>
    Private Sub DatosRecepciones_DeleteCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosRecepciones.DeleteCommand
        CNumRecepcion.Text = e.Item.Cells(0).Text
        Session("Operacion") = "DR"
        Mensaje.confirm("Esta Seguro de Eliminar esta Recepcion?", "hid_f")
    End Sub

    ''' <summary>
    ''' Passes the header number to the capture page in the query string; nothing is changed here.
    ''' </summary>
    Private Sub DatosRecepcionesCompletas_DeleteCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosRecepcionesCompletas.DeleteCommand
        Response.Redirect("/covesR/tanques/adminrecepciones/admin_recepcion.aspx?NumRecepcion=" & e.Item.Cells(0).Text)
    End Sub

    ''' <summary>
    ''' Like the pending-row X, but with Operacion "0", so the confirmed deletion also removes the
    ''' header's documents and frees its unloadings.
    ''' </summary>
    Private Sub DatosRecepcionesCompletas_UpdateCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosRecepcionesCompletas.UpdateCommand
        CNumRelacion.Text = e.Item.Cells(0).Text
        Session("Operacion") = "0"
        Mensaje.confirm("Esta Seguro de Eliminar esta Recepcion y sus Documentos?", "hid_f")
    End Sub

    ''' <summary>
    ''' The new index is set before rebinding; DoDataBind moves back to page 0 if that index lies
    ''' past the last row.
    ''' </summary>
    Private Sub DatosRecepcionesCompletas_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosRecepcionesCompletas.PageIndexChanged
        DatosRecepcionesCompletas.CurrentPageIndex = e.NewPageIndex
        DoDataBind()
    End Sub

End Class
