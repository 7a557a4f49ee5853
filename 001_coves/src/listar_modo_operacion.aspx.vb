Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Web.UI.WebControls

Public Class listar_modo_operacion
    Inherits System.Web.UI.Page

    Protected WithEvents hdnNumPosCarga As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdnModoOper As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdnDescripcion As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents Mensaje As Global.BunnyBear.msgBox
    Protected WithEvents Titulo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LRazonSocialES As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CModoOperPc As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents btnAplicar As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnAplicarPC As Global.System.Web.UI.WebControls.Button
    Protected WithEvents BtnActualizar As Global.System.Web.UI.WebControls.Button
    Protected WithEvents DatosPosCarga As Global.System.Web.UI.WebControls.DataGrid
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents DatosAUX As Global.System.Web.UI.WebControls.DataGrid

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada al método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub


    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Session("Action") is set on every request, before the user and permission checks below
        ' run.
        Session("Action") = "/covesR/facturacion/selecciona_serie.aspx?algo=0"
        Dim Permiso As AccesoCoves

        ' When the request carries Bandera=1, the credentials and station number in the request
        ' are validated and the user's number, nickname and station are stored in session for
        ' later requests.
        If (Request("Bandera") = "1") Then

            ' Validacion de datos
            Dim Usuario_val As New AccesoCoves()
            Usuario_val.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), CInt(Request("NumEs")))
            Session("Usuario_COVES") = Usuario_val.NumUsuarioCOVES
            Session("SobreNombre") = Usuario_val.SobreNombre
            Session("NumEs") = Request("NumEs")
            LUsuario.Text = Session("SobreNombre")
        End If
        ' A missing or failed validation leaves Usuario_COVES non-numeric. Response.Redirect then
        ' ends the request, so nothing below runs for a user who is not logged in.
        If Not IsNumeric(Session("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If
        LUsuario.Text = Session("SobreNombre")

        'Obtiene Permiso 
        Permiso = New AccesoCoves()
        ' Permission 71 gives three outcomes: 0 sends the user to the error page, -1 sends them to
        ' the main page with the messages set in session, and 1 continues. Any other value also
        ' falls through and continues.
        Select Case Permiso.Permiso(Application("Conexion"), Session("Usuario_COVES"), 71)
            Case 0
                'Error en base de datos
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                'Mandar a pagina de mensaje, usuario no tiene permisos
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Cambio de Modo de operación   "
                Session("mensaje3") = "Opcion: Cambio de Modo de operación   "
                Response.Redirect("/covesR/coves.aspx?mensaje=1")
            Case 1
        End Select
        ' Data is bound only on the first request. Postbacks rely on view state, and each handler
        ' calls DoDataBind itself after making changes.
        If Not Page.IsPostBack Then
            DoDataBind()
        End If

    End Sub

    ''' <summary>
    ''' Loads the session station's name, fills the grid of loading positions, and binds the
    ''' station-wide mode list plus one mode list per grid row. All of this uses a single
    ''' connection, which is closed in the final Finally.
    ''' </summary>
    Protected Sub DoDataBind()

        Dim cmd As SqlClient.SqlDataAdapter
        Dim ods As DataSet
        Dim cnx As SqlClient.SqlConnection = Nothing
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim cmd_ As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim cade_con As String = Application("Conexion")
        Dim query As String = ""
        Dim numEs As Integer

        Try
            cnx = New SqlClient.SqlConnection(cade_con)
            cnx.Open()
            cmd_.Connection = cnx
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            query = "Select NumEs, RazonSocial From TEstaciones Where NumEs = @NumEs"

            cmd_.CommandText = query
            cmd_.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
            dr = cmd_.ExecuteReader
            ' The result of Read is not checked. If no station row matches, dr.Item raises an
            ' error and the Catch sends the user to the error page.
            dr.Read()
            numEs = dr.Item("NumEs")
            LRazonSocialES.Text = dr.Item("RazonSocial")
            dr.Close()
        Catch
            If dr IsNot Nothing Then dr.Close()
            If cnx IsNot Nothing Then cnx.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, query))
        End Try


        Try

            ' Each row returns the position's desired mode code together with the descriptions of
            ' its actual mode (ModoActual) and its desired mode (ModoOperacion), both looked up in
            ' TTModoOperPc. Position 0 is excluded.
            query = "Select NumPosCarga, Descripcion, ModoOperacion, ModoRealDesc=" & vbTab & "(Select Descripcion From TTModoOperPc Where ModoOperPc = TPosCarga.ModoActual), ModoDeseado=" & vbTab & "(Select Descripcion From TTModoOperPc Where ModoOperPc = TPosCarga.ModoOperacion) From TPosCarga Where NumPosCarga > 0  and NumEs = " & numEs.ToString & " Order by NumPosCarga"
            cmd = New SqlClient.SqlDataAdapter(query, cnx)

            ods = New DataSet
            cmd.Fill(ods, "TPosCarga")

            DatosPosCarga.DataSource = ods.Tables("TPosCarga").DefaultView
            DatosPosCarga.DataBind()


            query = "Select * From TTModoOperPc Where Mostrar = 1  " & _
                    " Order by Descripcion"
            ' The same adapter and open connection are reused for the mode catalog. Only rows with
            ' Mostrar = 1 become selectable.
            cmd.SelectCommand.CommandText = query

            ods = New DataSet
            ' Fill is called without a table name, so the result is read by position as Tables(0).
            cmd.Fill(ods)

            CModoOperPc.DataSource = ods.Tables(0).DefaultView
            CModoOperPc.DataBind()
            ' The placeholder item has the same text and value. This is why btnAplicar_Click
            ' rejects it with IsNumeric.
            CModoOperPc.Items.Insert(0, "-Seleccione Modo-")

            With CModoOperPc
                ' The suffixes go only on the station-wide list. Modes 1 and 2 must both be
                ' present in the catalog: otherwise FindByValue returns Nothing, IndexOf gives -1,
                ' the indexer raises an error, and the Catch redirects.
                .Items(.Items.IndexOf(.Items.FindByValue(2))).Text = .Items(.Items.IndexOf(.Items.FindByValue(2))).Text & " (REACTIVAR ESTACION)"
                .Items(.Items.IndexOf(.Items.FindByValue(1))).Text = .Items(.Items.IndexOf(.Items.FindByValue(1))).Text & " (DETENER ESTACION)"
            End With

            Dim i As Integer
            For i = 0 To DatosPosCarga.Items.Count - 1
                'Asigna valores a una combo del DataGrid
                With CType(DatosPosCarga.Items(i).FindControl("CModoOperPc"), DropDownList)
                    .DataSource = ods.Tables(0).DefaultView
                    .DataBind()

                    ' Removes the row's current desired mode, taken as the value in cell 3, from
                    ' that row's own list, so only a different mode can be picked. If that value
                    ' is not in the catalog, the removal raises an error and the whole bind ends
                    ' on the error page.
                    .Items.RemoveAt(.Items.IndexOf(.Items.FindByValue(DatosPosCarga.Items(i).Cells(3).Text)))

                    ' The placeholder is inserted after the removal so that it stays at index 0.
                    .Items.Insert(0, "-Seleccione Modo-")

                    ' The onchange handler calls a client-side script function, passing the
                    ' position number from cell 0 plus the chosen value and text. For example,
                    ' position 3 renders as CambiarPC(3, this.options[...].value,
                    ' this.options[...].text).
                    .Attributes.Item("onchange") = "CambiarPC(" & DatosPosCarga.Items(i).Cells(0).Text & ", this.options[this.selectedIndex].value, this.options[this.selectedIndex].text);"
                End With

                ' A row whose cell 2 text differs from its cell 4 text gets cell 4 shown in red.
                If DatosPosCarga.Items(i).Cells(2).Text <> DatosPosCarga.Items(i).Cells(4).Text Then
                    DatosPosCarga.Items(i).Cells(4).ForeColor = Color.Red
                End If

            Next


        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, query))
        Finally
            ' The Finally still runs when the Catch redirects, so the connection is closed either
            ' way.
            cnx.Close()
        End Try

    End Sub

    ''' <summary>
    ''' The grid keeps no data between requests, so changing the page must reload it.
    ''' </summary>
    Private Sub DatosPosCarga_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosPosCarga.PageIndexChanged
        DatosPosCarga.CurrentPageIndex = e.NewPageIndex
        DoDataBind()
    End Sub

    Private Sub BtnCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Response.Redirect("/covesR/coves.aspx")
    End Sub

    Private Sub BtnActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnActualizar.Click
        DoDataBind()
    End Sub

    ''' <summary>
    ''' Both arguments go unused. The mode and text are read again from CModoOperPc and applied to
    ''' each row on the grid's current page. Each position commits in its own transaction, so if a
    ''' later position fails, the earlier ones stay changed.
    ''' </summary>
    Protected Sub CambiarEstacion(ByVal ModoOperacion As Integer, ByVal Descripcion As String)
        Dim Linea As Web.UI.WebControls.DataGridItem

        For Each Linea In DatosPosCarga.Items
            ' The list value is a string that is converted to Integer here. The position number
            ' comes from each row's cell 0.
            CambiarPC(CModoOperPc.SelectedItem.Value, CModoOperPc.SelectedItem.Text.Trim, CInt(Linea.Cells(0).Text))
        Next
        DoDataBind()
    End Sub


    ''' <summary>
    ''' Sets the desired mode of one position on the session's station and logs the change in
    ''' TBitacoraCoves, both inside one transaction. A failure at either step rolls back and
    ''' redirects to the error page, so the update is never kept without its log entry.
    ''' </summary>
    Protected Sub CambiarPC(ByVal ModoOperacion As Integer, ByVal Descripcion As String, ByVal NumPosCarga As Integer)
        Dim cnx As SqlClient.SqlConnection = Nothing
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim cmd As New SqlClient.SqlCommand
        Dim sVal As String = ""
        Dim cade_con As String = Application("Conexion")
        Dim tr As SqlClient.SqlTransaction = Nothing


        'Abrimos conexion y comenzamos transaccion
        Try
            cnx = New SqlClient.SqlConnection(cade_con)
            cnx.Open()
            tr = cnx.BeginTransaction

            cmd.Connection = cnx
            cmd.Transaction = tr
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            sVal = "Update TPosCarga set " & _
                   " ModoOperacion = " & ModoOperacion.ToString & "" & _
                   " Where NumPosCarga = " & NumPosCarga.ToString & "" & _
                   " and NumEs = @NumEs"

            cmd.CommandText = sVal
            ' Matching on NumEs limits the update to positions of the station held in session.
            cmd.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
            cmd.ExecuteNonQuery()

        Catch
            tr.Rollback()
            cnx.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=251&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, sVal))
        End Try

        'Agrega un registro a Bitacora
        Try

            ' The @NumEs parameter added for the update is still on the command and is reused by
            ' this insert. The stored text is 'Cambio Modo Operacion:' followed by the
            ' description.
            sVal = "Insert Into TBitacoraCoves (NumUsuarioCoves, NumEs, NumPosCarga, Descripcion) Values (@NumUsuarioCoves, @NumEs, " & NumPosCarga.ToString & ", 'Cambio Modo Operacion:' + @Descripcion)"
            cmd.CommandText = sVal
            cmd.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES").ToString)
            ' A Nothing description is stored as an empty string, not NULL.
            cmd.Parameters.AddWithValue("@Descripcion", If(Descripcion, ""))
            cmd.ExecuteNonQuery()

        Catch
            tr.Rollback()
            cnx.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=118&ref=Cambio Modo Operacion: " + Request("Descripcion") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, sVal))
        End Try

        'Terminamos transaccion
        Try
            tr.Commit()

        Catch
            tr.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, sVal))
        Finally
            cnx.Close()
        End Try


    End Sub

    Protected Sub RegistraScript(ByVal Script As String)
        Dim pagina As Web.UI.Page = CType(System.Web.HttpContext.Current.Handler, System.Web.UI.Page)

        ' TrimEnd removes every trailing semicolon before one is added back, so "a();;" becomes
        ' "a();" and "a()" also becomes "a();".
        Script = Script.TrimEnd(";") & ";"

        ' A new Guid key on each call keeps repeated registrations from being merged, so every
        ' script passed in is emitted.
        Web.UI.ScriptManager.RegisterStartupScript(pagina, pagina.GetType, Guid.NewGuid.ToString(), Script, True)

        pagina = Nothing
    End Sub

    Protected Sub btnAplicarPC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAplicarPC.Click

        ' The hidden field values are strings that are converted implicitly to Integer for the
        ' mode and the position. An empty or non-numeric value raises an error here, before any
        ' database work.
        CambiarPC(hdnModoOper.Value.ToString(), hdnDescripcion.Value.ToString(), hdnNumPosCarga.Value.ToString())
        DoDataBind()

    End Sub

    Protected Sub btnAplicar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAplicar.Click

        ' Skips the placeholder entry "-Seleccione Modo-", which is the only non-numeric value in
        ' the list.
        If Not IsNumeric(CModoOperPc.SelectedItem.Value) Then Exit Sub
        CambiarEstacion(CModoOperPc.SelectedItem.Value, CModoOperPc.SelectedItem.Text.Trim)

    End Sub

End Class
