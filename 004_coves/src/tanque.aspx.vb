Imports System.Data.SqlClient

' Code-behind of ~/tanques/admintanques/tanque.aspx (generated class ASP.tanques_admintanques_tanque_aspx):
' shows the tank of ?NumTanque=&NumEs= and modifies it. The generated class wires no events, so the
' handlers use Handles.
Public Class Migrated_tanque
    Inherits tanque

    Protected WithEvents Mensaje As BunnyBear.msgBox
    Protected WithEvents Titulo As System.Web.UI.WebControls.Label
    Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents LRazonSocial As System.Web.UI.WebControls.Label
    Protected WithEvents LSiglas As System.Web.UI.WebControls.Label
    Protected WithEvents LRFC As System.Web.UI.WebControls.Label
    Protected WithEvents LClavePemex As System.Web.UI.WebControls.Label
    Protected WithEvents LNumTanque As System.Web.UI.WebControls.Label
    Protected WithEvents LNumEs As System.Web.UI.WebControls.Label
    Protected WithEvents LDescripcion As System.Web.UI.WebControls.Label
    Protected WithEvents LEstadoTanque As System.Web.UI.WebControls.Label
    Protected WithEvents LProducto As System.Web.UI.WebControls.Label
    Protected WithEvents LCapacidad As System.Web.UI.WebControls.Label
    Protected WithEvents LNumTanqueVeederRoot As System.Web.UI.WebControls.Label
    Protected WithEvents LVolumenFondaje As System.Web.UI.WebControls.Label
    Protected WithEvents LVolumenMinimo As System.Web.UI.WebControls.Label
    Protected WithEvents LNumConsolaTanques As System.Web.UI.WebControls.Label
    Protected WithEvents LabelDescripcion As System.Web.UI.WebControls.Label
    Protected WithEvents CNumTanqueRequest As System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumEs As System.Web.UI.WebControls.TextBox
    Protected WithEvents CEstadoTanqueAUX As System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumTanque As System.Web.UI.WebControls.TextBox
    Protected WithEvents CDescripcion As System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumTanqueVeederRoot As System.Web.UI.WebControls.TextBox
    Protected WithEvents CCapacidad As System.Web.UI.WebControls.TextBox
    Protected WithEvents CVolumenMinimo As System.Web.UI.WebControls.TextBox
    Protected WithEvents CVolumenFondaje As System.Web.UI.WebControls.TextBox
    Protected WithEvents CDescripcionEstadoTanque As System.Web.UI.WebControls.TextBox
    Protected WithEvents CProducto As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CEstadoTanque As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CNumControladorTanques As System.Web.UI.WebControls.DropDownList
    Protected WithEvents BtnModificar As System.Web.UI.WebControls.Button
    Protected WithEvents BtnSalir As System.Web.UI.WebControls.Button
    Protected WithEvents BtnGuardar As System.Web.UI.WebControls.Button
    Protected WithEvents BtnSalir2 As System.Web.UI.WebControls.Button
    Protected WithEvents PanelConsulta As System.Web.UI.WebControls.Panel
    Protected WithEvents PanelModificacion As System.Web.UI.WebControls.Panel
    Protected WithEvents VNumTanque As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents VDescripcion As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents VNumTanqueVeederRoot As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents VCapacidad As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents VVolumenMinimo As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents VVolumenFondaje As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents VDescripcionEstadoTanque As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents RENumTanque As System.Web.UI.WebControls.RangeValidator
    Protected WithEvents RENumTanqueVeederRoot As System.Web.UI.WebControls.RangeValidator
    Protected WithEvents RECapacidad As System.Web.UI.WebControls.RangeValidator
    Protected WithEvents REVolumenMinimo As System.Web.UI.WebControls.RangeValidator
    Protected WithEvents REVolumenFondaje As System.Web.UI.WebControls.RangeValidator
    Protected WithEvents REDescripcion As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents REDescripcionEstadoTanque As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents forma As HtmlControls.HtmlForm

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Session("Action") = "/covesR/tanques/admintanques/tanque.aspx?algo=0"
        ' A request with Bandera=1 carries a nickname, a password and a station number; they are
        ' validated and the user number, nickname and station go into the session, replacing
        ' whatever login the session held before.
        If Request("Bandera") = "1" Then
            Dim AccesoCoves As New AccesoCoves
            AccesoCoves.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), Request("NumEs"))
            Session("Usuario_COVES") = AccesoCoves.NumUsuarioCOVES
            Session("SobreNombre") = AccesoCoves.SobreNombre
            Session("NumEs") = Request("NumEs")
        End If
        ' Whether or not Bandera came in, the page continues only with a numeric user number in
        ' the session. Response.Redirect ends the request, so nothing below runs for a user
        ' without one.
        If Not IsNumeric(Session("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If
        LUsuario.Text = Session("SobreNombre")

        Dim AccesoCoves2 As New AccesoCoves
        ' Privilege 91 is checked on every request, postbacks included. A result of 0 goes to the
        ' error page and -1 goes to the main page with three session messages; any other result
        ' lets the page continue.
        Select Case AccesoCoves2.Permiso(Application("Conexion"), Session("Usuario_COVES"), 91)
            Case 0 'Error
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'Permiso denegado
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Tanques"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Response.Redirect("/covesR/coves.aspx?mensaje=1")
        End Select

        ' Lists, labels and edit boxes are filled only on the first load. On postbacks they come
        ' back from view state, and BtnGuardar_Click and MostrarDescripcionEstado read those
        ' values.
        If Page.IsPostBack Then Exit Sub

        Dim myconnection As SqlConnection = Nothing
        Dim mvarcommand As New SqlCommand
        Dim thisReader As SqlDataReader = Nothing
        Dim SQLSTRING As String = ""
        Try
            myconnection = New SqlConnection(Application("Conexion"))
            myconnection.Open()
            mvarcommand.Connection = myconnection
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' These two boxes keep the tank key from the query string across postbacks. The update
        ' still finds the row after the user types a new number into CNumTanque.
        CNumTanqueRequest.Text = Request("NumTanque")
        CNumEs.Text = Request("NumEs")
        Try
            ' The lists of the edit panel, as tanque_nuevo fills them.
            'Producto
            SQLSTRING = "Select * From TProductos Where Tipo = 1 and Producto > 0"
            ' The three list queries run on the same command, one after another. Each reader is
            ' closed before the next ExecuteReader, because the connection allows only one open
            ' reader.
            mvarcommand.CommandText = SQLSTRING
            thisReader = mvarcommand.ExecuteReader()
            CProducto.DataSource = (thisReader)
            CProducto.DataBind()
            thisReader.Close()

            'Controladores Tanques
            SQLSTRING = "Select * From TControladoresTanques Where NumControladorTanques>0"
            mvarcommand.CommandText = SQLSTRING
            thisReader = mvarcommand.ExecuteReader()
            CNumControladorTanques.DataSource = (thisReader)
            CNumControladorTanques.DataBind()
            thisReader.Close()

            'Estado Tanque
            SQLSTRING = "Select EstadoPemex, Descripcion From TTEstadoPemex "
            mvarcommand.CommandText = SQLSTRING
            thisReader = mvarcommand.ExecuteReader()
            CEstadoTanque.DataSource = (thisReader)
            CEstadoTanque.DataBind()
            thisReader.Close()

            SQLSTRING = "Select RazonSocial, Siglas, RFC, ClavePemex From TEstaciones Where NumEs = @NumEs"
            mvarcommand.CommandText = SQLSTRING
            ' @NumEs (the station in the session) stays in the command's Parameters for the rest
            ' of this method. The tank query therefore uses the distinct name @NumEsTanque, and a
            ' second @NumEs would clash with it.
            mvarcommand.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString())
            thisReader = mvarcommand.ExecuteReader()
            ' Read's result is not checked. If the station or tank row is missing, reading a
            ' column throws and the Catch below sends the user to the error page with the failing
            ' SQL.
            thisReader.Read()
            LRazonSocial.Text = thisReader("RazonSocial")
            LSiglas.Text = thisReader("Siglas")
            LRFC.Text = thisReader("RFC")
            LClavePemex.Text = thisReader("ClavePemex")
            thisReader.Close()

            SQLSTRING = "Select NumTanque, NumEs, Descripcion, EstadoTanque, Producto, Capacidad, NumTanqueVeederRoot, VolumenFondaje, VolumenMinimo, NumControladorTanques, " & _
                        "Estado=(Select Descripcion From TTEstadoPemex Where EstadoPemex = TTanques.EstadoTanque), " & _
                        "DescProducto=(Select Descripcion From TProductos Where Producto = TTanques.Producto), " & _
                        "Consola=(Select Descripcion From TControladoresTanques Where NumControladorTanques = TTanques.NumControladorTanques) " & _
                        "From TTanques Where NumTanque = @NumTanque and NumEs = @NumEsTanque"
            mvarcommand.CommandText = SQLSTRING
            ' The tank is looked up by the query-string station (CNumEs). That value can differ
            ' from the session station used for the header labels above.
            mvarcommand.Parameters.AddWithValue("@NumTanque", CNumTanqueRequest.Text)
            mvarcommand.Parameters.AddWithValue("@NumEsTanque", CNumEs.Text)
            thisReader = mvarcommand.ExecuteReader()
            thisReader.Read()
            LNumTanque.Text = thisReader("NumTanque")
            LNumEs.Text = thisReader("NumEs")
            LDescripcion.Text = thisReader("Descripcion")
            ' The three looked-up descriptions come from subqueries and are NULL when no matching
            ' row exists. Appending "" shows them as empty text instead of failing the assignment,
            ' as a NULL would in the other columns.
            LEstadoTanque.Text = thisReader("Estado") & ""
            LProducto.Text = thisReader("DescProducto") & ""
            LCapacidad.Text = thisReader("Capacidad")
            LNumTanqueVeederRoot.Text = thisReader("NumTanqueVeederRoot")
            LVolumenFondaje.Text = thisReader("VolumenFondaje")
            LVolumenMinimo.Text = thisReader("VolumenMinimo")
            LNumConsolaTanques.Text = thisReader("Consola") & ""

            ' The edit boxes start as copies of the display labels, so both panels show the same
            ' values. The description is trimmed because the stored text may carry padding.
            CNumTanque.Text = LNumTanque.Text
            CDescripcion.Text = Trim(LDescripcion.Text)
            CNumTanqueVeederRoot.Text = LNumTanqueVeederRoot.Text
            CCapacidad.Text = LCapacidad.Text
            CVolumenMinimo.Text = LVolumenMinimo.Text
            CVolumenFondaje.Text = LVolumenFondaje.Text
            ' The original state code is kept in this box for the whole edit. Both
            ' MostrarDescripcionEstado and BtnGuardar_Click compare the selected state against it
            ' to detect a change.
            CEstadoTanqueAUX.Text = thisReader("EstadoTanque")
            ' FindByValue returns Nothing for a code that isn't in the list, and IndexOf then
            ' gives -1, so no item is marked as selected. The same pattern sets the product and
            ' the tank console below.
            CEstadoTanque.SelectedIndex = CEstadoTanque.Items.IndexOf(CEstadoTanque.Items.FindByValue(CEstadoTanqueAUX.Text))
            CProducto.SelectedIndex = CProducto.Items.IndexOf(CProducto.Items.FindByValue(thisReader("Producto")))
            CNumControladorTanques.SelectedIndex = CNumControladorTanques.Items.IndexOf(CNumControladorTanques.Items.FindByValue(thisReader("NumControladorTanques")))
            thisReader.Close()
            ' Right after loading, the selected state equals the stored one, so the state-change
            ' description fields start hidden.
            MostrarDescripcionEstado()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, SQLSTRING))
        Finally
            myconnection.Close()
        End Try
    End Sub

    ' A new state asks for the description of the change (it goes to TEstadosTanques).
    Private Sub MostrarDescripcionEstado()
        ' For example, stored state "1" with "2" selected gives True, and the label, the text box
        ' and both validators appear. Reselecting "1" hides them again. Hiding the validators
        ' keeps the description from being required when the state is unchanged.
        Dim Cambio As Boolean = CEstadoTanque.SelectedValue <> CEstadoTanqueAUX.Text
        LabelDescripcion.Visible = Cambio
        CDescripcionEstadoTanque.Visible = Cambio
        VDescripcionEstadoTanque.Visible = Cambio
        REDescripcionEstadoTanque.Visible = Cambio
    End Sub

    ''' <summary>
    ''' This runs on each postback where the state selection changed, so the description fields
    ''' follow the current choice.
    ''' </summary>
    Private Sub CEstadoTanque_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CEstadoTanque.SelectedIndexChanged
        MostrarDescripcionEstado()
    End Sub

    ''' <summary>
    ''' Switching panels is all this does. The edit controls were already filled on the first load,
    ''' and panel visibility persists through view state.
    ''' </summary>
    Private Sub BtnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnModificar.Click
        PanelConsulta.Visible = False
        PanelModificacion.Visible = True
    End Sub

    ''' <summary>
    ''' Both exit buttons, one per panel, leave without saving and return to the tank list.
    ''' </summary>
    Private Sub BtnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSalir.Click, BtnSalir2.Click
        Response.Redirect("/covesR/tanques/admintanques/listar_tanques.aspx")
    End Sub

    ''' <summary>
    ''' Updates the tank, records a state change and logs the change in one transaction, then
    ''' returns to the tank list. Any failure rolls back and goes to the error page.
    ''' </summary>
    Private Sub BtnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnGuardar.Click
        Dim SQLSTRING As String = ""
        Dim myconnection As SqlConnection = Nothing
        Dim mvarcommand As New SqlCommand
        Dim myTransaction As SqlTransaction = Nothing
        Try
            myconnection = New SqlConnection(Application("Conexion"))
            myconnection.Open()
            myTransaction = myconnection.BeginTransaction()
            mvarcommand.Connection = myconnection
            mvarcommand.Transaction = myTransaction
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' All parameters go on the one command before any statement runs. The update and the two
        ' inserts each use only the names they reference, and the unused ones are ignored.
        mvarcommand.Parameters.AddWithValue("@NumEs", CNumEs.Text)
        ' This is the tank number the page was opened with. The update's Where uses it, while
        ' @NumTanque carries the possibly new number that is written to the row and to both
        ' inserts.
        mvarcommand.Parameters.AddWithValue("@NumTanqueRequest", CNumTanqueRequest.Text)
        mvarcommand.Parameters.AddWithValue("@NumTanque", CNumTanque.Text)
        mvarcommand.Parameters.AddWithValue("@NumTanqueVeederRoot", CNumTanqueVeederRoot.Text)
        mvarcommand.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
        mvarcommand.Parameters.AddWithValue("@Producto", CProducto.SelectedItem.Value.ToString())
        mvarcommand.Parameters.AddWithValue("@EstadoTanque", CEstadoTanque.SelectedItem.Value.ToString())
        mvarcommand.Parameters.AddWithValue("@Capacidad", CCapacidad.Text)
        mvarcommand.Parameters.AddWithValue("@VolumenFondaje", CVolumenFondaje.Text)
        mvarcommand.Parameters.AddWithValue("@VolumenMinimo", CVolumenMinimo.Text)
        mvarcommand.Parameters.AddWithValue("@NumControladorTanques", CNumControladorTanques.SelectedItem.Value.ToString())
        mvarcommand.Parameters.AddWithValue("@DescripcionEstado", CDescripcionEstadoTanque.Text)
        mvarcommand.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES").ToString())
        ' The log text is built from the edited values. For example, tank 3, capacity 40000 and
        ' bottom volume 500 give "Modif de Tanque TQ3 CapTot40000 CapFon500 " followed by the
        ' selected state's text.
        mvarcommand.Parameters.AddWithValue("@Bitacora", "Modif de Tanque TQ" & CNumTanque.Text & " CapTot" & CCapacidad.Text & " CapFon" & CVolumenFondaje.Text & " " & CEstadoTanque.SelectedItem.Text)
        Try
            SQLSTRING = "Update TTanques Set NumTanque = @NumTanque, NumTanqueVeederRoot = @NumTanqueVeederRoot, Descripcion = @Descripcion, " & _
                        "Producto = @Producto, EstadoTanque = @EstadoTanque, Capacidad = @Capacidad, VolumenFondaje = @VolumenFondaje, " & _
                        "VolumenMinimo = @VolumenMinimo, NumControladorTanques = @NumControladorTanques Where NumTanque = @NumTanqueRequest and NumEs = @NumEs"
            mvarcommand.CommandText = SQLSTRING
            mvarcommand.ExecuteNonQuery()
        Catch
            ' A failed update is rolled back before redirecting, and the redirect ends the
            ' request. The state and log inserts below therefore never run without the update.
            myTransaction.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=El Numero de Tanque no pude ser Modificaco, <br />ya que hay registros relacionados con el&error=" & encripta.QuitarCambioDeLinea(Err.Description, SQLSTRING))
        End Try

        Try
            ' This is the same comparison as MostrarDescripcionEstado, so a state-history row is
            ' written only when the state actually changed. It uses the server's GetDate() and the
            ' new tank number.
            If CEstadoTanque.SelectedValue <> CEstadoTanqueAUX.Text Then
                SQLSTRING = "Insert Into TEstadosTanques (NumEs, NumTanque, Descripcion, Fecha, EstadoTanque) Values (@NumEs, @NumTanque, @DescripcionEstado, GetDate(), @EstadoTanque)"
                mvarcommand.CommandText = SQLSTRING
                mvarcommand.ExecuteNonQuery()
            End If
            SQLSTRING = "Insert Into TBitacoraCoves (NumUsuarioCoves, NumEs, NumTanque, Descripcion) Values (@NumUsuarioCoves, @NumEs, @NumTanque, @Bitacora)"
            mvarcommand.CommandText = SQLSTRING
            mvarcommand.ExecuteNonQuery()
            ' Commit happens only after both inserts. The update, the optional state row and the
            ' log row are saved together or not at all.
            myTransaction.Commit()
        Catch
            myTransaction.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, SQLSTRING))
        Finally
            myconnection.Close()
        End Try

        ' This is reached only after a commit, because each failure path redirects away first.
        Response.Redirect("/covesR/tanques/admintanques/listar_tanques.aspx")
    End Sub
End Class
