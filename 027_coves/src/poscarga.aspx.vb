Imports System.Data.SqlClient

Partial Public Class poscarga
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Only calls the designer-generated InitializeComponent, which is empty, so nothing is set up
    ''' here before Page_Load runs.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Checks who the user is and whether they hold permission 91. On the first request only, it
    ''' also fills the lookup lists and loads the existing TPosCarga row picked by the query-string
    ''' keys NumPosCarga, NumDispensario and NumEs.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load



        ' Set on every request, postbacks included, and before any redirect below can end the
        ' request.
        Session.Item("Action") = "/covesR/gasolinera/configdispensarios/poscarga.aspx?algo=0"
        ' With Bandera=1 the credentials posted in CSobreNombre, CClave and NumEs are validated,
        ' and the resulting user number and nickname overwrite the session values; without it the
        ' session is used as it already stands.
        If Request.Item("Bandera") = "1" Then
            Dim autentificador As AccesoCoves
            autentificador = New AccesoCoves
            ' CInt turns a missing NumEs into 0 and throws on non-numeric text.
            Call autentificador.ValidarUsuarioCOVES(Application.Item("Conexion"), Request.Item("CSobreNombre"), Request.Item("CClave"), CInt(Request.Item("NumEs")))
            Session.Item("Usuario_COVES") = autentificador.NumUsuarioCOVES
            Session.Item("SobreNombre") = autentificador.SobreNombre
            Session.Item("NumEs") = Request.Item("NumEs")
            LUsuario.Text = Session.Item("SobreNombre")
        End If
        ' A session whose Usuario_COVES is not numeric, such as one that never passed validation
        ' or has expired, is sent to coves.aspx with session=1 before any data is touched.
        If Not IsNumeric(Session.Item("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If


        ' Refreshed on every request from the session, so the label is right on postbacks too.
        LUsuario.Text = Session.Item("SobreNombre")
        ' Put user code to initialize the page here
        'Introducir aquí el código de usuario para inicializar la página
        'Verificación de permisos
        Dim acceso As AccesoCoves
        acceso = New AccesoCoves
        ' Permiso is asked about privilege 91 for the session user. A result of 0 goes to the
        ' error page, -1 stores three denial messages and goes to coves.aspx, and 1 continues. Any
        ' other value matches no Case and also lets the page continue.
        Select Case acceso.Permiso(Application.Item("Conexion"), Session.Item("Usuario_COVES"), 91)
            Case 0
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session.Item("mensaje1") = "Usuario no tiene Privilegios"
                ' The three mensaje keys are stored before the redirect so they are already in
                ' session when coves.aspx?mensaje=1 is served.
                Session.Item("mensaje2") = "Privilegio Denegado: Alta Posicion de Carga"
                Session.Item("mensaje3") = "Opcion: Configuracion de estacion"
                Response.Redirect("/covesR/coves.aspx?mensaje=1")
            Case 1
                'continuar
        End Select

        ' Controls are filled only on the first request. On postbacks they keep their posted and
        ' view-state values, so BtnAceptar_Click reads the user's edits rather than the stored
        ' row.
        If Not Page.IsPostBack Then
            ' Put user code to initialize the page here
            CNumEs.Text = Request.Item("NumEs")
            CNumDispensario.Text = Request.Item("NumDispensario")
            ' CNumPosCargaAnt keeps the position number as it arrived. It is the key for loading
            ' the row and for the update's Where clause, which leaves CNumPosCarga free to be
            ' edited and the row renumbered.
            CNumPosCargaAnt.Text = Request.Item("NumPosCarga")
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ''''''SECCION DE DECLARACION DE VARIABLES''''''''''
            Dim comm_A As SqlCommand
            Dim conn As SqlConnection = Nothing
            Dim Sql As String = ""
            Dim dtr As SqlDataReader = Nothing
            ' One command object serves every query below; its Parameters collection is cleared
            ' before each query that binds new values.
            comm_A = New SqlCommand
            Dim StrConex As String = Application.Item("Conexion")
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'Abrir Conexion
            Try
                conn = New SqlConnection(StrConex)
                conn.Open()
                comm_A.Connection = conn
            Catch
                ' A failed connection goes to the error page with err=0; conn may still be Nothing
                ' here, so nothing is closed.
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'Llenar combos
            'Combo Producto1
            Try
                ' The same product query runs three times because a data reader is forward-only
                ' and can feed only one list. Each reader is closed before the next ExecuteReader,
                ' since a connection keeps one open reader at a time unless multiple active result
                ' sets are enabled.
                Sql = "Select Producto, Descripcion From TProductos Where Tipo = 1 "
                comm_A.CommandText = Sql
                dtr = comm_A.ExecuteReader
                CProducto1.DataSource = dtr
                CProducto1.DataBind()
                dtr.Close()
                dtr = comm_A.ExecuteReader
                CProducto2.DataSource = dtr
                CProducto2.DataBind()
                dtr.Close()
                dtr = comm_A.ExecuteReader
                CProducto3.DataSource = dtr
                CProducto3.DataBind()
                dtr.Close()
                ' Defaults are the first three listed products by position. With fewer than three
                ' type-1 products, setting index 2 throws and the catch sends the request to the
                ' error page. These picks are replaced below by the values of the stored row.
                CProducto1.SelectedIndex = 0
                CProducto2.SelectedIndex = 1
                CProducto3.SelectedIndex = 2
            Catch
                conn.Close()
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
            End Try
            'Combo NumImpresora
            Try
                ' Lists only this station's printers with NumImpresora above 0, keyed by the
                ' station number taken from the query string.
                Sql = "Select NumImpresora, Descripcion From TImpresoras Where NumImpresora > 0 and NumEs = @NumEs"
                comm_A.CommandText = Sql
                comm_A.Parameters.Clear()
                comm_A.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                dtr = comm_A.ExecuteReader()
                CNumImpresora.DataSource = dtr
                CNumImpresora.DataBind()
                dtr.Close()
            Catch
                conn.Close()
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
            End Try
            ' Combo ModoOperacion
            Try
                Sql = "Select ModoOperPC, Descripcion From TTModoOperPC "
                comm_A.CommandText = Sql
                dtr = comm_A.ExecuteReader
                CModoOperacion.DataSource = dtr
                CModoOperacion.DataBind()
                dtr.Close()
                ' FindByText compares the whole item text, so the trailing spaces are part of the
                ' match. If no item matches, IndexOf(Nothing) gives -1 and SelectedIndex -1 leaves
                ' the list with no selection instead of throwing.
                CModoOperacion.SelectedIndex = CModoOperacion.Items.IndexOf(CModoOperacion.Items.FindByText("COVES          "))
            Catch
                conn.Close()
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
            End Try
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Try
                ' Only the first matching row is read. If none exists, Read returns False, the
                ' first Item access throws, and the outer Catch closes the connection and
                ' redirects.
                Sql = "Select NumPosCarga, Descripcion, Producto1, Producto2, Producto3, NumImpresora, NumLadoDisp, ModoOperacion, NumManguera1, NumManguera2, NumManguera3, PumpNumberEnabler, Opciones From TPosCarga Where NumPosCarga = @NumPosCarga and NumDispensario = @NumDispensario and NumEs = @NumEs"
                comm_A.CommandText = Sql
                comm_A.Parameters.Clear()
                comm_A.Parameters.AddWithValue("@NumPosCarga", CNumPosCargaAnt.Text)
                comm_A.Parameters.AddWithValue("@NumDispensario", CNumDispensario.Text)
                comm_A.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                dtr = comm_A.ExecuteReader
                dtr.Read()
                CNumPosCarga.Text = Trim(dtr.Item("NumPosCarga"))
                CDescripcion.Text = Trim(dtr.Item("Descripcion"))
                ' Each stored code is matched by value. A code absent from the list makes
                ' FindByValue return Nothing, and IndexOf then gives -1, which clears that list's
                ' selection.
                CProducto1.SelectedIndex = CProducto1.Items.IndexOf(CProducto1.Items.FindByValue(dtr.Item("Producto1")))
                CProducto2.SelectedIndex = CProducto2.Items.IndexOf(CProducto2.Items.FindByValue(dtr.Item("Producto2")))
                CProducto3.SelectedIndex = CProducto3.Items.IndexOf(CProducto3.Items.FindByValue(dtr.Item("Producto3")))
                CNumImpresora.SelectedIndex = CNumImpresora.Items.IndexOf(CNumImpresora.Items.FindByValue(dtr.Item("NumImpresora")))
                CNumLadoDisp.Text = Trim(dtr.Item("NumLadoDisp"))
                CModoOperacion.SelectedIndex = CModoOperacion.Items.IndexOf(CModoOperacion.Items.FindByValue(dtr.Item("ModoOperacion")))
                CPumpNumberEnabler.Text = dtr.Item("PumpNumberEnabler")
                COpciones.Text = Trim(dtr.Item("Opciones"))
                ' A hose box and its label are hidden when the hose number and the product code
                ' are both 0, for example NumManguera1 = 0 with Producto1 = 0. A DBNull column or
                ' a list with no selection throws inside this inner Try, and its Catch hides the
                ' pair instead of aborting the whole load.
                Try
                    CNumManguera1.Text = Trim(dtr.Item("NumManguera1"))
                    If CNumManguera1.Text = 0 And CInt(CProducto1.SelectedItem.Value) = 0 Then
                        CNumManguera1.Visible = False
                        LManguera1.Visible = False
                    End If
                Catch
                    CNumManguera1.Visible = False
                    LManguera1.Visible = False
                End Try
                Try
                    CNumManguera2.Text = Trim(dtr.Item("NumManguera2"))
                    If CNumManguera2.Text = 0 And CInt(CProducto2.SelectedItem.Value) = 0 Then
                        CNumManguera2.Visible = False
                        LManguera2.Visible = False
                    End If
                Catch
                    CNumManguera2.Visible = False
                    LManguera2.Visible = False
                End Try
                Try
                    CNumManguera3.Text = Trim(dtr.Item("NumManguera3"))
                    If CNumManguera3.Text = 0 And CInt(CProducto3.SelectedItem.Value) = 0 Then
                        CNumManguera3.Visible = False
                        LManguera3.Visible = False
                    End If
                Catch
                    CNumManguera3.Visible = False
                    LManguera3.Visible = False
                End Try
            Catch
                conn.Close()
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
            End Try
            ' Reached only on success; every failure path above closes the connection itself
            ' before redirecting.
            dtr.Close()
            conn.Close()
        End If
        'Introducir aquí el código de usuario para inicializar la página
    End Sub

    ''' <summary>
    ''' Collects the ClavePemex codes of the station and the three chosen products, the latest
    ''' totalizer reading per product and the Siglas value, then updates the TPosCarga row and
    ''' inserts a TBitacoraCoves row. Both writes share one transaction, so they commit together or
    ''' are rolled back together, before the page returns to dispensario.aspx.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ''''''SECCION DE DECLARACION DE VARIABLES''''''''''
        Dim comm_A As SqlCommand
        Dim conn As SqlConnection = Nothing
        Dim MensajeBit As String
        Dim dtr As SqlDataReader = Nothing
        dtr = Nothing
        comm_A = New SqlCommand
        Dim Sql As String = ""
        Dim StrConex As String = Application.Item("Conexion")
        Dim Prod1 As String
        Dim Prod2 As String
        Dim Prod3 As String
        Dim ClavePemex As String
        Dim Tot1, Tot2, Tot3 As String
        Dim EstadoPemex As String
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim trans As SqlTransaction = Nothing
        Try
            conn = New SqlConnection(StrConex)
            conn.Open()
            ' Every command below is enlisted in this transaction. SqlCommand requires its
            ' Transaction to match the connection's pending local transaction, and changing
            ' CommandText keeps that setting.
            trans = conn.BeginTransaction()
            comm_A.Connection = conn
            comm_A.Transaction = trans
        Catch
            If conn IsNot Nothing Then conn.Close()
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' The station's ClavePemex is used only in the log text. If the station is missing,
            ' Read returns False and Item throws, which rolls back and redirects.
            Sql = "Select ClavePemex From TEstaciones Where NumEs = @NumEs"
            comm_A.CommandText = Sql
            comm_A.Parameters.Clear()
            comm_A.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            dtr = comm_A.ExecuteReader
            dtr.Read()
            ClavePemex = dtr.Item("ClavePemex")
            dtr.Close()
        Catch
            trans.Rollback()
            conn.Close()
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Try
            ' Repeated once for each of the three selected products, since each has its own code;
            ' the results feed only the log text.
            Sql = "Select ClavePemex From TProductos Where Producto = @Producto"
            comm_A.CommandText = Sql
            comm_A.Parameters.Clear()
            comm_A.Parameters.AddWithValue("@Producto", CProducto1.SelectedItem.Value.ToString)
            dtr = comm_A.ExecuteReader
            dtr.Read()
            Prod1 = dtr.Item("ClavePemex")
            dtr.Close()
        Catch
            trans.Rollback()
            conn.Close()
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Try
            Sql = "Select ClavePemex From TProductos Where Producto = @Producto"
            comm_A.CommandText = Sql
            comm_A.Parameters.Clear()
            comm_A.Parameters.AddWithValue("@Producto", CProducto2.SelectedItem.Value.ToString)
            dtr = comm_A.ExecuteReader
            dtr.Read()
            Prod2 = dtr.Item("ClavePemex")
            dtr.Close()
        Catch
            trans.Rollback()
            conn.Close()
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Try
            Sql = "Select ClavePemex From TProductos Where Producto = @Producto"
            comm_A.CommandText = Sql
            comm_A.Parameters.Clear()
            comm_A.Parameters.AddWithValue("@Producto", CProducto3.SelectedItem.Value.ToString)
            dtr = comm_A.ExecuteReader
            dtr.Read()
            Prod3 = dtr.Item("ClavePemex")
            dtr.Close()
        Catch
            trans.Rollback()
            conn.Close()
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Try
            ' Top 1 with Fecha descending takes the most recent movement for this position and
            ' product. It is looked up under the number the position had before the edit.
            ' Str(Totalizador, 11) with no decimals argument rounds to a whole number
            ' right-aligned in 11 characters, e.g. 123.45 gives eight spaces followed by 123.
            Sql = "Select Top 1 Totalizador=Str(Totalizador, 11) From TMovs Where NumPosCarga = @NumPosCarga and NumEs = @NumEs and Producto = @Producto Order By Fecha Desc"
            comm_A.CommandText = Sql
            comm_A.Parameters.Clear()
            comm_A.Parameters.AddWithValue("@NumPosCarga", CNumPosCargaAnt.Text)
            comm_A.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            comm_A.Parameters.AddWithValue("@Producto", CProducto1.SelectedItem.Value.ToString)
            dtr = comm_A.ExecuteReader()
            dtr.Read()
            Tot1 = dtr.Item("Totalizador")
            dtr.Close()
        Catch
            dtr.Close()
            Tot1 = "0.0"
        End Try
        Try
            Sql = "Select Top 1 Totalizador=Str(Totalizador, 11) From TMovs Where NumPosCarga = @NumPosCarga and NumEs = @NumEs and Producto = @Producto Order By Fecha Desc"
            comm_A.CommandText = Sql
            comm_A.Parameters.Clear()
            comm_A.Parameters.AddWithValue("@NumPosCarga", CNumPosCargaAnt.Text)
            comm_A.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            comm_A.Parameters.AddWithValue("@Producto", CProducto2.SelectedItem.Value.ToString)
            dtr = comm_A.ExecuteReader()
            dtr.Read()
            Tot2 = dtr.Item("Totalizador")
            dtr.Close()
        Catch
            dtr.Close()
            Tot2 = "0.0"
        End Try
        Try
            Sql = "Select Top 1 Totalizador=Str(Totalizador, 11) From TMovs Where NumPosCarga = @NumPosCarga and NumEs = @NumEs and Producto = @Producto Order By Fecha Desc"
            comm_A.CommandText = Sql
            comm_A.Parameters.Clear()
            comm_A.Parameters.AddWithValue("@NumPosCarga", CNumPosCargaAnt.Text)
            comm_A.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            comm_A.Parameters.AddWithValue("@Producto", CProducto3.SelectedItem.Value.ToString)
            dtr = comm_A.ExecuteReader()
            dtr.Read()
            Tot3 = dtr.Item("Totalizador")
            dtr.Close()
        Catch
            dtr.Close()
            Tot3 = "0.0"
        End Try
        Try
            ' The nested selects follow the position's ModoActual to TTModoOperPC.EstadoPemex and
            ' on to TTEstadoPemex.Siglas. If any step finds nothing, no row comes back and the
            ' method rolls back and redirects.
            Sql = "Select Siglas From TTEstadoPemex Where EstadoPemex = (Select EstadoPemex From TTModoOperPC Where ModoOperPC = (Select ModoActual From TPosCarga Where NumPosCarga = @NumPosCarga and NumEs = @NumEs))"
            comm_A.CommandText = Sql
            comm_A.Parameters.Clear()
            comm_A.Parameters.AddWithValue("@NumPosCarga", CNumPosCargaAnt.Text)
            comm_A.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            dtr = comm_A.ExecuteReader
            dtr.Read()
            EstadoPemex = dtr.Item("Siglas")
            dtr.Close()
        Catch
            trans.Rollback()
            conn.Close()
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Try
            ' NumPosCarga sits in the Set list, so the row can be renumbered while the Where
            ' clause still finds it by the old number in @NumPosCargaAnt. Hidden hose boxes are
            ' sent with the text they last had, which the SelectedIndexChanged handlers reset to
            ' "0" when a product is cleared.
            Sql = "Update TPosCarga Set  " & _
                " NumPosCarga = @NumPosCarga" & _
                ", Descripcion = @Descripcion " & _
                ", ModoOperacion = @ModoOperacion" & _
                ", Producto1 = @Producto1" & _
                ", Producto2 = @Producto2" & _
                ", Producto3 = @Producto3" & _
                ", NumLadoDisp = @NumLadoDisp" & _
                ", NumImpresora = @NumImpresora" & _
                ", NumManguera1 = @NumManguera1" & _
                ", NumManguera2 = @NumManguera2" & _
                ", NumManguera3 = @NumManguera3" & _
                ", Opciones = @Opciones" & _
                ", PumpNumberEnabler = @PumpNumberEnabler" & _
                " Where NumPosCarga = @NumPosCargaAnt and NumDispensario = @NumDispensario and NumEs = @NumEs"
            comm_A.CommandText = Sql
            comm_A.Parameters.Clear()
            comm_A.Parameters.AddWithValue("@NumPosCarga", CNumPosCarga.Text)
            comm_A.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            comm_A.Parameters.AddWithValue("@ModoOperacion", CModoOperacion.SelectedItem.Value.ToString)
            comm_A.Parameters.AddWithValue("@Producto1", CProducto1.SelectedItem.Value.ToString)
            comm_A.Parameters.AddWithValue("@Producto2", CProducto2.SelectedItem.Value.ToString)
            comm_A.Parameters.AddWithValue("@Producto3", CProducto3.SelectedItem.Value.ToString)
            comm_A.Parameters.AddWithValue("@NumLadoDisp", CNumLadoDisp.Text)
            comm_A.Parameters.AddWithValue("@NumImpresora", CNumImpresora.SelectedItem.Value.ToString)
            comm_A.Parameters.AddWithValue("@NumManguera1", CNumManguera1.Text)
            comm_A.Parameters.AddWithValue("@NumManguera2", CNumManguera2.Text)
            comm_A.Parameters.AddWithValue("@NumManguera3", CNumManguera3.Text)
            comm_A.Parameters.AddWithValue("@Opciones", COpciones.Text)
            comm_A.Parameters.AddWithValue("@PumpNumberEnabler", CPumpNumberEnabler.Text)
            comm_A.Parameters.AddWithValue("@NumPosCargaAnt", CNumPosCargaAnt.Text)
            comm_A.Parameters.AddWithValue("@NumDispensario", CNumDispensario.Text)
            comm_A.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            comm_A.ExecuteNonQuery()
        Catch
            trans.Rollback()
            conn.Close()
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        ' Built from trimmed pieces, so a reading of "        123" appears as 123. For example,
        ' dispenser 3 with hose 1 and product code 32011 gives "... Dis3 Man1 Prod1 32011 tot1 123
        ' ...". The hose numbers come from the edited form, while the readings come from the old
        ' position number.
        MensajeBit = "Modif CliPem" & Trim(ClavePemex) & _
                    " Dis" & Trim(CNumDispensario.Text) & _
                    " Man" & Trim(CNumManguera1.Text) & _
                    " Prod1 " & Trim(Prod1) & _
                    " tot1 " & Trim(Tot1) & _
                    " Man" & Trim(CNumManguera2.Text) & _
                    " Prod2 " & Trim(Prod2) & _
                    " tot2 " & Trim(Tot2) & _
                    " Man" & Trim(CNumManguera3.Text) & _
                    " Prod3 " & Trim(Prod3) & _
                    " tot3 " & Trim(Tot3)
        Try
            ' The log row is keyed by the old position number, the same one used to look up the
            ' readings.
            Sql = "Insert Into TBitacoraCoves " & _
                  "(NumUsuarioCoves, NumEs, NumDispensario, NumPosCarga, Descripcion) Values " & _
                  "(@NumUsuarioCoves, @NumEs, @NumDispensario, @NumPosCarga, @Descripcion)"
            comm_A.Parameters.Clear()
            comm_A.Parameters.AddWithValue("@NumUsuarioCoves", Session.Item("Usuario_Coves").ToString)
            comm_A.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            comm_A.Parameters.AddWithValue("@NumDispensario", CNumDispensario.Text)
            comm_A.Parameters.AddWithValue("@NumPosCarga", CNumPosCargaAnt.Text)
            comm_A.Parameters.AddWithValue("@Descripcion", MensajeBit)
            Titulo.Text = Sql
            comm_A.CommandText = Sql
            comm_A.ExecuteNonQuery()
        Catch
            trans.Rollback()
            conn.Close()
            ' err=118 marks a failed log insert on the error page, apart from the err=-1 used by
            ' the other failures.
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=118&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Try
            ' Commit makes the update and the log row permanent together; Finally closes the
            ' connection whether or not the commit succeeds.
            trans.Commit()
        Catch
            trans.Rollback()
            Response.Redirect(Application.Item("PaginaError") + "?err=145&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            ''''''FINALLY
            conn.Close()
        End Try
        ' Goes back to the dispenser page with the same dispenser and station numbers.
        Response.Redirect("/covesR/gasolinera/configdispensarios/dispensario.aspx?NumDispensario=" & CNumDispensario.Text & "&NumEs=" & CNumEs.Text)
    End Sub

    ''' <summary>
    ''' Nothing is written; any edits are dropped and the user goes back to the dispenser page.
    ''' </summary>
    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/covesR/gasolinera/configdispensarios/dispensario.aspx?NumDispensario=" & CNumDispensario.Text & "&NumEs=" & CNumEs.Text)
    End Sub

    ''' <summary>
    ''' A product value above 0 shows the first hose box and its label. A value of 0 or less sets
    ''' the hose to "0" and hides it, so the update stores hose 0 for an empty slot; e.g. "3" shows
    ''' the box and "0" hides it. The string-to-number comparison throws on non-numeric values.
    ''' </summary>
    Private Sub CProducto1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CProducto1.SelectedIndexChanged
        If CProducto1.SelectedItem.Value > 0 Then
            CNumManguera1.Visible = True
            LManguera1.Visible = True
        Else
            CNumManguera1.Text = "0"
            CNumManguera1.Visible = False
            LManguera1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the first product, applied to the second hose.
    ''' </summary>
    Private Sub CProducto2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CProducto2.SelectedIndexChanged
        If CProducto2.SelectedItem.Value > 0 Then
            CNumManguera2.Visible = True
            LManguera2.Visible = True
        Else
            CNumManguera2.Text = "0"
            CNumManguera2.Visible = False
            LManguera2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the first product, applied to the third hose.
    ''' </summary>
    Private Sub CProducto3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CProducto3.SelectedIndexChanged
        If CProducto3.SelectedItem.Value > 0 Then
            CNumManguera3.Visible = True
            LManguera3.Visible = True
        Else
            CNumManguera3.Text = "0"
            CNumManguera3.Visible = False
            LManguera3.Visible = False
        End If
    End Sub
End Class
