Imports System.Data.SqlClient
Partial Public Class alta_poscarga
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTA: el Diseñador de Web Forms requiere el siguiente método de marcador de posición.
    'No se debe modificar mediante el editor de código.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Runs on every request, first load and postback alike. It records the return address in
    ''' Session("Action"), signs the user in when the request carries Bandera=1, and checks
    ''' permission number 91. On the first load only, it fills the product, printer and
    ''' operating-mode lists.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Session("Action") = "/covesR/gasolinera/configdispensarios/alta_poscarga.aspx?algo=0"
        Dim acceso As AccesoCoves
        ' With Bandera=1, the credentials and station number come from the request, and the user
        ' number and nickname returned by AccesoCoves are stored in session for later requests.
        If Request("Bandera") = "1" Then
            Dim valida As New AccesoCoves
            valida.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), Request("NumEs"))
            Session("Usuario_COVES") = valida.NumUsuarioCOVES
            Session("SobreNombre") = valida.SobreNombre
            Session("NumEs") = Request("NumEs")
            LUsuario.Text = Session("SobreNombre")
        End If
        ' A missing or non-numeric user number in session sends the user to the login page with
        ' session=1. Response.Redirect ends the request, so none of the code below runs.
        If Not IsNumeric(Session("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If
        LUsuario.Text = Session("SobreNombre")
        acceso = New AccesoCoves
        ' Permiso returns 0 on a database failure, which goes to the error page with the database
        ' and server names. It returns -1 when the user lacks permission 91, which fills the three
        ' session messages and goes to the main page. Only 1 lets the page continue.
        Select Case acceso.Permiso(Application("Conexion"), Session("Usuario_COVES"), 91)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Alta Posicion de Carga"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Response.Redirect("/covesR/coves.aspx?mensaje=1")
            Case 1
        End Select
        ' The lists are bound only on the first GET. On postbacks their items and selections come
        ' back from view state, so rebinding would discard the user's choices.
        If Not Page.IsPostBack Then
            ' The station and dispenser numbers arrive in the query string and are kept in text
            ' boxes, so the Accept handler can read them after a postback.
            CNumEs.Text = Request("NumEs")
            CNumDispensario.Text = Request("NumDispensario")

            Dim cn As SqlConnection = Nothing
            Dim cm As New SqlCommand
            Dim dr As SqlDataReader = Nothing
            Dim ssql As String = ""
            Dim cadconex As String = Application("Conexion")
            ' A failure to open the connection redirects to the error page. The redirect ends the
            ' request, so no query below runs on a closed connection.
            Try
                cn = New SqlConnection(cadconex)
                cn.Open()
                cm.Connection = cn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            Try
                ' Type 1 products feed all three product lists.
                ssql = "Select Producto, Descripcion From TProductos Where Tipo = 1 "
                cm.CommandText = ssql
                ' A data reader is forward-only and one DataBind consumes it. The same command
                ' therefore runs three times, once per list, and each reader is closed before the
                ' next ExecuteReader on the same connection.
                dr = cm.ExecuteReader
                CProducto1.DataSource = dr
                CProducto1.DataBind()
                dr.Close()
                dr = cm.ExecuteReader
                CProducto2.DataSource = dr
                CProducto2.DataBind()
                dr.Close()
                dr = cm.ExecuteReader
                CProducto3.DataSource = dr
                CProducto3.DataBind()
                dr.Close()
                ' Each list starts on its first item. If the query returned no rows, setting index
                ' 0 throws and the catch below handles it.
                CProducto1.SelectedIndex = 0
                CProducto2.SelectedIndex = 0
                CProducto3.SelectedIndex = 0
            Catch
                If dr IsNot Nothing Then dr.Close()
                If cn IsNot Nothing Then cn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, ssql))
            End Try

            Try
                ssql = "Select NumImpresora, Descripcion From TImpresoras Where NumImpresora > 0 and NumEs = @NumEs"
                cm.CommandText = ssql
                ' The station parameter is cleared after the read so that the unparameterised mode
                ' query that follows does not carry it.
                cm.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                dr = cm.ExecuteReader
                CNumImpresora.DataSource = dr
                CNumImpresora.DataBind()
                dr.Close()
                cm.Parameters.Clear()
            Catch
                cn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, ssql))
            End Try

            Try
                ssql = "Select ModoOperPC, Descripcion From TTModoOperPC "
                cm.CommandText = ssql
                dr = cm.ExecuteReader
                CModoOperacion.DataSource = dr
                CModoOperacion.DataBind()
                dr.Close()
                ' FindByText compares the whole item text, so the trailing spaces must match the
                ' stored description exactly for the default mode to be preselected.
                CModoOperacion.SelectedIndex = CModoOperacion.Items.IndexOf(CModoOperacion.Items.FindByText("COVES          "))
            Catch
                cn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, ssql))
            End Try
            ' The connection stays open across all three list queries and is closed once at the
            ' end.
            If cn IsNot Nothing Then
                cn.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves a new loading position in one transaction, in this order: read the station key, read
    ''' the key of each of the three products, insert the TPosCarga row, insert a log row in
    ''' TBitacoraCoves, commit. Any failing step rolls back and redirects to the error page, and the
    ''' redirect ends the request, so later steps never run after a failure.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim cn As SqlConnection = Nothing
        Dim cm As New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim ssql As String = ""
        Dim cadconex As String = Application("Conexion")
        Dim tr As SqlTransaction = Nothing
        Dim ClvePemex As String = ""
        Dim ClvePemexProd1 As String = ""
        Dim ClvePemexProd2 As String = ""
        Dim ClvePemexProd3 As String = ""
        Dim tag As String = ""
        Try
            cn = New SqlConnection(cadconex)
            cn.Open()
            ' Every command below is attached to this transaction, including the key lookups, so
            ' all steps share one connection and one unit of work.
            tr = cn.BeginTransaction
            cm.Connection = cn
            cm.Transaction = tr
        Catch
            If cn IsNot Nothing Then cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ' A hose box left empty is stored as "0", the same value the product handlers set when
        ' they hide it. This keeps the numeric hose columns and the log text consistent.
        If CNumManguera1.Text = "" Then
            CNumManguera1.Text = "0"
        End If
        If CNumManguera2.Text = "" Then
            CNumManguera2.Text = "0"
        End If
        If CNumManguera3.Text = "" Then
            CNumManguera3.Text = "0"
        End If

        Try
            ssql = "Select ClavePemex From TEstaciones Where NumEs = @NumEs"
            cm.CommandText = ssql
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            dr = cm.ExecuteReader
            ' The return value of Read is not checked. If no station row matches, reading the item
            ' throws and the catch rolls the transaction back.
            dr.Read()
            ClvePemex = dr.Item("ClavePemex")
            dr.Close()
        Catch
            If dr IsNot Nothing Then dr.Close()
            tr.Rollback()
            cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, ssql))
        End Try

        Try
            ' The same lookup runs once for each product list. The keys are needed only to build
            ' the log text, not for the insert.
            ssql = "Select ClavePemex From TProductos Where Producto = @Producto"
            cm.CommandText = ssql
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("@Producto", CProducto1.SelectedItem.Value.ToString)
            dr = cm.ExecuteReader
            dr.Read()
            ClvePemexProd1 = dr.Item("ClavePemex")
            dr.Close()
        Catch
            tr.Rollback()
            cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, ssql))
        End Try

        Try
            ssql = "Select ClavePemex From TProductos Where Producto = @Producto"
            cm.CommandText = ssql
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("@Producto", CProducto2.SelectedItem.Value.ToString)
            dr = cm.ExecuteReader
            dr.Read()
            ClvePemexProd2 = dr.Item("ClavePemex")
            dr.Close()
        Catch
            tr.Rollback()
            cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, ssql))
        End Try

        Try
            ssql = "Select ClavePemex From TProductos Where Producto = @Producto"
            cm.CommandText = ssql
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("@Producto", CProducto3.SelectedItem.Value.ToString)
            dr = cm.ExecuteReader
            dr.Read()
            ClvePemexProd3 = dr.Item("ClavePemex")
            dr.Close()
        Catch
            tr.Rollback()
            cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, ssql))
        End Try

        ' Both the chosen operating mode and the current mode get the same selected value, so a
        ' new position starts in its configured mode. The text box values go in as strings and are
        ' left for SQL Server to convert to the column types.
        Try
            ssql = "Insert Into TPosCarga (NumEs, NumPosCarga, Descripcion, ModoOperacion, Producto1, Producto2, Producto3, NumDispensario, NumLadoDisp, ModoActual, NumImpresora, NumManguera1, NumManguera2, NumManguera3, PumpNumberEnabler) " & _
                   "Values (@NumEs, @NumPosCarga, @Descripcion, @ModoOperacion, @Producto1, @Producto2, @Producto3, @NumDispensario, @NumLadoDisp, @ModoActual, @NumImpresora, @NumManguera1, @NumManguera2, @NumManguera3, @PumpNumberEnabler) "
            cm.CommandText = ssql
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            cm.Parameters.AddWithValue("@NumPosCarga", CNumPosCarga.Text)
            cm.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            cm.Parameters.AddWithValue("@ModoOperacion", CModoOperacion.SelectedItem.Value.ToString)
            cm.Parameters.AddWithValue("@Producto1", CProducto1.SelectedItem.Value.ToString)
            cm.Parameters.AddWithValue("@Producto2", CProducto2.SelectedItem.Value.ToString)
            cm.Parameters.AddWithValue("@Producto3", CProducto3.SelectedItem.Value.ToString)
            cm.Parameters.AddWithValue("@NumDispensario", CNumDispensario.Text)
            cm.Parameters.AddWithValue("@NumLadoDisp", CNumLadoDisp.Text)
            cm.Parameters.AddWithValue("@ModoActual", CModoOperacion.SelectedItem.Value.ToString)
            cm.Parameters.AddWithValue("@NumImpresora", CNumImpresora.SelectedItem.Value.ToString)
            cm.Parameters.AddWithValue("@NumManguera1", CNumManguera1.Text)
            cm.Parameters.AddWithValue("@NumManguera2", CNumManguera2.Text)
            cm.Parameters.AddWithValue("@NumManguera3", CNumManguera3.Text)
            cm.Parameters.AddWithValue("@PumpNumberEnabler", CPumpNumberEnabler.Text)
            cm.ExecuteNonQuery()
        Catch
            tr.Rollback()
            cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, ssql))
        End Try
        ' Builds the log description from the trimmed values. For example, station key K,
        ' dispenser 2 and hoses 1, 2 and 0 give "Alta CliPemK Dis2 Man1 Prod1 … tot1 0.0 Man2
        ' Prod2 … tot2 0.0 Man0 Prod3 … tot3 0.0". Note that no space follows CliPem, and each
        ' total is always written as 0.0.
        tag = "Alta CliPem" + Trim(ClvePemex) + " Dis" + Trim(CNumDispensario.Text) + " Man" + Trim(CNumManguera1.Text) + " Prod1 " + Trim(ClvePemexProd1) + " tot1 0.0 Man" + Trim(CNumManguera2.Text) + " Prod2 " + Trim(ClvePemexProd2) + " tot2 0.0 Man" + Trim(CNumManguera3.Text) + " Prod3 " + Trim(ClvePemexProd3) + " tot3 0.0"
            Try
                ssql = "Insert Into TBitacoraCoves (NumUsuarioCoves, NumEs, NumDispensario, NumPosCarga, Descripcion) Values (@NumUsuarioCoves, @NumEs, @NumDispensario, @NumPosCarga, @Descripcion)"
                cm.CommandText = ssql
                cm.Parameters.Clear()
                ' Session keys are case-insensitive, so this reads the user number stored at
                ' sign-in under Usuario_COVES.
                cm.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_Coves").ToString)
                cm.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                cm.Parameters.AddWithValue("@NumDispensario", CNumDispensario.Text)
                cm.Parameters.AddWithValue("@NumPosCarga", CNumPosCarga.Text)
                cm.Parameters.AddWithValue("@Descripcion", tag)
                cm.ExecuteNonQuery()
            Catch
                tr.Rollback()
                cn.Close()
                ' A failure while writing the log also undoes the TPosCarga insert, because both
                ' share the transaction. It reports err=118 instead of -1.
                Response.Redirect(Application("PaginaError") + "?back=-1&err=118&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, ssql))
            End Try
            ' The Finally block closes the connection whether the commit succeeds or fails, even
            ' though the catch ends the request with a redirect.
            Try
                tr.Commit()
            Catch
                tr.Rollback()
                Response.Redirect(Application("PaginaError") + "?err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, ssql))
            Finally
                cn.Close()
            End Try
            ' After a successful commit, returns to the dispenser page with the dispenser and
            ' station numbers kept from the first load.
            Response.Redirect("/covesR/gasolinera/configdispensarios/dispensario.aspx?NumDispensario=" & CNumDispensario.Text & "&NumEs=" & CNumEs.Text)
    End Sub

    ''' <summary>
    ''' Returns to the dispenser page without touching the database.
    ''' </summary>
    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/covesR/gasolinera/configdispensarios/dispensario.aspx?NumDispensario=" & CNumDispensario.Text & "&NumEs=" & CNumEs.Text)
    End Sub

    Private Sub CProducto1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CProducto1.SelectedIndexChanged
        ' Value is a string, and VB converts it for the numeric comparison. A product value of 3
        ' shows the hose box and its label, while 0 hides them and forces the hose number to "0".
        ' The Accept handler then stores 0 for that hose.
        If CProducto1.SelectedItem.Value > 0 Then
            CNumManguera1.Visible = True
            LManguera1.Visible = True
        Else
            CNumManguera1.Text = "0"
            CNumManguera1.Visible = False
            LManguera1.Visible = False
        End If
    End Sub

    Private Sub CProducto2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CProducto2.SelectedIndexChanged
        ' Same rule as for the first product, applied to the second product and its hose box.
        If CProducto2.SelectedItem.Value > 0 Then
            CNumManguera2.Visible = True
            LManguera2.Visible = True
        Else
            CNumManguera2.Text = "0"
            CNumManguera2.Visible = False
            LManguera2.Visible = False
        End If
    End Sub

    Private Sub CProducto3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CProducto3.SelectedIndexChanged
        ' Same rule again, for the third product and its hose box.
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
