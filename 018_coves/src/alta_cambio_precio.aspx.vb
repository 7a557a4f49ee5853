Imports System.Data.SqlClient

''' <summary>
''' Lets a signed-in user register a price change for the station held in session: it stores up to
''' four products with their new prices, an execution date and time and a time limit, and writes a
''' log entry. Page_Load signs the user in when the request carries credentials, checks the session
''' user and permission 55, and on first load shows the station and the current time. DoDataBind
''' fills the four product lists, and each list's change handler calls it again so that a product
''' chosen in one list is dropped from the other three. BtnAceptar_Click saves the change and the
''' log row in one transaction and then goes to the change list. The session keys Usuario_COVES,
''' SobreNombre and NumEs are shared across these steps.
''' </summary>
Public Class alta_cambio_precio
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTA: el Diseñador de Web Forms requiere el siguiente procedimiento
    'Debe modificarse mediante el Diseñador de Web Forms.
    'No lo modifique con el editor de código.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Recorded in session on every load, before any sign-in or permission check runs.
        Session("Action") = "/covesR/gasolinera/cambiosprecio/alta_cambio_precio.aspx?algo=0"
        ' When Bandera is 1 the request carries the nickname, password and station number, and
        ' these are validated and copied into session so that later postbacks only need the
        ' session values.
        If Request("Bandera") = "1" Then
            Dim AccesoCoves As New AccesoCoves
            AccesoCoves.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), CInt(Request("NumEs")))
            Session("Usuario_COVES") = AccesoCoves.NumUsuarioCOVES
            Session("SobreNombre") = AccesoCoves.SobreNombre
            Session("NumEs") = Request("NumEs")
            LUsuario.Text = CStr(Session("SobreNombre"))
        End If
        ' A missing or non-numeric user number means nobody is signed in, so the user is sent back
        ' to the main page with session=1 and the rest of the page does not run.
        If IsNumeric(Session("Usuario_COVES")) = False Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If


        LUsuario.Text = CStr(Session("SobreNombre"))
        Dim AccesoCoves1 As New AccesoCoves
        ' Option 55 is checked against the session user; only Permitido lets execution continue
        ' past this block.
        Select Case AccesoCoves1.Permiso(Application("Conexion"), CInt(Session("Usuario_COVES")), 55)
            ' On SinPermiso the user goes to the error page, which is given the database and
            ' server names.
            Case Acceso.SinPermiso : Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            ' Denied access fills three session messages for the main page to show and then
            ' redirects there.
            Case Acceso.Denegado : Session("mensaje1") = "Usuario no tiene Privilegios" : Session("mensaje2") = "Privilegio Denegado: Cambios de Precio" : Session("mensaje3") = "Opcion: Cambios de Precio" : Response.Redirect("/covesR/coves.aspx?mensaje=1")
            Case Acceso.Permitido

        End Select

        Dim lcAdd As New SqlCommand
        Dim lcDBConn As SqlConnection = Nothing

        Dim lrReader As SqlDataReader = Nothing
        Dim lsSQL As String = ""
        Dim Conexion As String = Application("Conexion")
        Try
            lcDBConn = New SqlConnection(Conexion)
            lcDBConn.Open()
            lcAdd.Connection = lcDBConn
        Catch
            ' If the connection cannot be opened the user goes to the error page, so the code
            ' below expects an open connection.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ' The station name, the product lists and the default time are set only on first load, and
        ' postbacks keep them through view state.
        If Not Page.IsPostBack Then
            Try
                lsSQL = "Select NumEs, RazonSocial From TEstaciones Where NumEs = @NumEs"
                lcAdd.CommandText = lsSQL
                ' The station number comes from session, which the sign-in block above or an
                ' earlier page has filled.
                lcAdd.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString())
                lrReader = lcAdd.ExecuteReader
                lrReader.Read()
                LNumEs.Text = Trim(lrReader("RazonSocial"))
                CNumEs.Text = Trim(lrReader("NumEs"))
                lrReader.Close()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            Finally
                ' The connection is closed here even on success, because it is needed only for the
                ' station lookup.
                lcDBConn.Close()
            End Try
            ' The first bind starts with all four lists empty, so nothing is selected yet and each
            ' list receives the full product set.
            DoDataBind("X")
            ' Left takes the first ten characters of the current date-time string, which is the
            ' date part in the server's culture format.
            CFechaDeEjecucion.Text = Left(Now(), 10)
            ' Hour and minute are padded to two digits and joined as HHMM, so 9:05 becomes "0905",
            ' and BtnAceptar_Click later splits this into "09:05".
            If Len(Hour(Now()).ToString()) = 1 Then : CHoraDeEjecucion.Text = "0" & Hour(Now()).ToString()
            Else : CHoraDeEjecucion.Text = Hour(Now()).ToString() : End If
            If Len(Minute(Now()).ToString()) = 1 Then : CHoraDeEjecucion.Text += "0" & Minute(Now()).ToString()
            Else : CHoraDeEjecucion.Text += Minute(Now()).ToString() : End If
        End If
        ' This close runs on postbacks, where the first-load block is skipped; SqlConnection.Close
        ' may be called again on a connection that is already closed.
        lcDBConn.Close()
        'Put user code to initialize the page here

    End Sub

    ''' <summary>
    ''' Each of the four change handlers copies the chosen product code into CProducto and rebinds,
    ''' so the new choice is removed from the other three lists.
    ''' </summary>
    Private Sub CNumProductoA_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CNumProductoA.SelectedIndexChanged
        CProducto.Text = CNumProductoA.SelectedItem.Value
        DoDataBind("A")
    End Sub

    Private Sub CNumProductoB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CNumProductoB.SelectedIndexChanged
        CProducto.Text = CNumProductoB.SelectedItem.Value
        DoDataBind("B")
    End Sub

    Private Sub CNumProductoC_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CNumProductoC.SelectedIndexChanged
        CProducto.Text = CNumProductoC.SelectedItem.Value
        DoDataBind("C")
    End Sub

    Private Sub CNumProductoD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CNumProductoD.SelectedIndexChanged
        CProducto.Text = CNumProductoD.SelectedItem.Value
        DoDataBind("D")
    End Sub
    ''' <summary>
    ''' Rebuilds the four product lists from TProductos rows with Tipo = 1, then takes each list's
    ''' current choice out of the other three lists and selects it again. The argument does not
    ''' affect the result.
    ''' </summary>
    Protected Sub DoDataBind(ByVal Producto As String)
        Dim lcDBConnection As SqlConnection = Nothing
        Dim lcDAProducto As SqlDataAdapter

        Dim ldsProducto As New DataSet()
        Dim Conexion As String = Application("Conexion")
        Dim lsSQL As String = ""
        ' These hold the product code selected in each list before the lists are rebound, because
        ' rebinding clears the selections.
        Dim CNumProductoA1, CNumProductoB1, CNumProductoC1, CNumProductoD1 As String


        'Abrir conexion
        Try
            lcDBConnection = New SqlConnection(Conexion)
            lcDBConnection.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        'Extrae Productos Registrados
        Try
            ' If any list has no selected item, reading Value throws and the Catch sets all four
            ' codes to "0", not only the one that failed.
            CNumProductoA1 = CNumProductoA.SelectedItem.Value
            CNumProductoB1 = CNumProductoB.SelectedItem.Value
            CNumProductoC1 = CNumProductoC.SelectedItem.Value
            CNumProductoD1 = CNumProductoD.SelectedItem.Value
        Catch
            CNumProductoA1 = "0"
            CNumProductoB1 = "0"
            CNumProductoC1 = "0"
            CNumProductoD1 = "0"
        End Try
        'Lista Las Gasolinas Para ser Seleccionadadas
        Try
            lsSQL = "Select Producto, Descripcion From TProductos Where Tipo = 1"
            lcDAProducto = New SqlDataAdapter(lsSQL, lcDBConnection)
            ' One DataSet table is shared as the source of all four lists, so every list starts
            ' with the same items in the same order.
            lcDAProducto.Fill(ldsProducto, "TProductos")
            CNumProductoA.DataTextField = "Descripcion"
            CNumProductoA.DataValueField = "Producto"
            CNumProductoA.DataSource = ldsProducto.Tables("TProductos").DefaultView
            CNumProductoA.DataBind()
            CNumProductoB.DataTextField = "Descripcion"
            CNumProductoB.DataValueField = "Producto"
            CNumProductoB.DataSource = ldsProducto.Tables("TProductos").DefaultView
            CNumProductoB.DataBind()
            CNumProductoC.DataTextField = "Descripcion"
            CNumProductoC.DataValueField = "Producto"
            CNumProductoC.DataSource = ldsProducto.Tables("TProductos").DefaultView
            CNumProductoC.DataBind()
            CNumProductoD.DataTextField = "Descripcion"
            CNumProductoD.DataValueField = "Producto"
            CNumProductoD.DataSource = ldsProducto.Tables("TProductos").DefaultView
            CNumProductoD.DataBind()
            ' For example, if A holds code 3, then B, C and D lose the item with value 3, and the
            ' blocks below do the same for the choices in B, C and D.
            If CNumProductoA1 <> "0" Then
                CNumProductoB.Items.Remove(CNumProductoB.Items.FindByValue(CNumProductoA1))
                CNumProductoC.Items.Remove(CNumProductoC.Items.FindByValue(CNumProductoA1))
                CNumProductoD.Items.Remove(CNumProductoD.Items.FindByValue(CNumProductoA1))
            End If
            If CNumProductoB1 <> "0" Then
                CNumProductoA.Items.Remove(CNumProductoA.Items.FindByValue(CNumProductoB1))
                CNumProductoC.Items.Remove(CNumProductoC.Items.FindByValue(CNumProductoB1))
                CNumProductoD.Items.Remove(CNumProductoD.Items.FindByValue(CNumProductoB1))
            End If
            If CNumProductoC1 <> "0" Then
                CNumProductoB.Items.Remove(CNumProductoB.Items.FindByValue(CNumProductoC1))
                CNumProductoA.Items.Remove(CNumProductoA.Items.FindByValue(CNumProductoC1))
                CNumProductoD.Items.Remove(CNumProductoD.Items.FindByValue(CNumProductoC1))
            End If
            If CNumProductoD1 <> "0" Then
                CNumProductoB.Items.Remove(CNumProductoB.Items.FindByValue(CNumProductoD1))
                CNumProductoC.Items.Remove(CNumProductoC.Items.FindByValue(CNumProductoD1))
                CNumProductoA.Items.Remove(CNumProductoA.Items.FindByValue(CNumProductoD1))
            End If

            ' The earlier choices are selected again by value, and a value no longer in the list
            ' gives IndexOf -1, which clears that list's selection.
            CNumProductoA.SelectedIndex = CNumProductoA.Items.IndexOf(CNumProductoA.Items.FindByValue(CNumProductoA1))
            CNumProductoB.SelectedIndex = CNumProductoB.Items.IndexOf(CNumProductoB.Items.FindByValue(CNumProductoB1))
            CNumProductoC.SelectedIndex = CNumProductoC.Items.IndexOf(CNumProductoC.Items.FindByValue(CNumProductoC1))
            CNumProductoD.SelectedIndex = CNumProductoD.Items.IndexOf(CNumProductoD.Items.FindByValue(CNumProductoD1))

        Catch
            ' Any failure while loading or filtering the products sends the user to the error page
            ' with code 28.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=28&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        Finally
            ' Close runs in Finally so that the connection is released on success and when the
            ' Catch redirects.
            lcDBConnection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the price change in three steps inside one transaction: the insert, reading back the
    ''' new identity, and the log insert. Any failed step rolls back, closes the connection and
    ''' redirects to the error page with its own code (129, 1007, 118, 501). Success goes to the
    ''' change list.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim lcAdd As New SqlCommand
        Dim lcDBConn As SqlConnection = Nothing
        Dim ltTrans As SqlTransaction = Nothing
        Dim lrReader As SqlDataReader = Nothing

        Dim lsSQL As String = ""
        Dim Conexion As String = Application("Conexion")
        ' The save is refused only when all four lists hold 0; the string values are turned into
        ' numbers for this comparison.
        If CNumProductoA.SelectedItem.Value = 0 And CNumProductoB.SelectedItem.Value = 0 And CNumProductoC.SelectedItem.Value = 0 And CNumProductoD.SelectedItem.Value = 0 Then
            Mensaje.alert("Debe Seleccionar al Menos Un Producto para cambiarle el Precio")
            Exit Sub
        End If

        Try
            lcDBConn = New SqlConnection(Conexion)
            lcDBConn.Open()
            ' The command is bound to the transaction so that the insert, the identity read and
            ' the log insert commit or roll back together.
            ltTrans = lcDBConn.BeginTransaction()
            lcAdd.Connection = lcDBConn
            lcAdd.Transaction = ltTrans
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ' The HHMM time is appended to the date, so a date text with "0905" gains " 09:05", and
        ' this combined text is used both as the parameter and in the log description.
        CFechaDeEjecucion.Text = CFechaDeEjecucion.Text & " " & Left(CHoraDeEjecucion.Text, 2) & ":" & Right(CHoraDeEjecucion.Text, 2)
        ' set DateFormat dmy makes SQL Server read the date text as day, month, year. Estado is
        ' always inserted as 0, and the prices go in as text for the server to convert.
        lsSQL = "set DateFormat dmy " & _
                "Insert Into TCambiosDePrecio (NumEs, Estado, FechaDeEjecucion, TiempoLimiteEjecucion, " & _
                "NumProductoA, NumProductoB, NumProductoC, NumProductoD, " & _
                "PrecioProductoA, PrecioProductoB, PrecioProductoC, PrecioProductoD) " & _
                "Values (@NumEs,0,@FechaDeEjecucion,@TiempoLimiteEjecucion," & _
                "@NumProductoA,@NumProductoB,@NumProductoC,@NumProductoD," & _
                "@PrecioProductoA,@PrecioProductoB,@PrecioProductoC,@PrecioProductoD)"
        lcAdd.CommandText = lsSQL
        lcAdd.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString())
        lcAdd.Parameters.AddWithValue("@FechaDeEjecucion", CFechaDeEjecucion.Text)
        lcAdd.Parameters.AddWithValue("@TiempoLimiteEjecucion", CTiempoLimiteEjecucion.Text)
        lcAdd.Parameters.AddWithValue("@NumProductoA", CNumProductoA.SelectedItem.Value)
        lcAdd.Parameters.AddWithValue("@NumProductoB", CNumProductoB.SelectedItem.Value)
        lcAdd.Parameters.AddWithValue("@NumProductoC", CNumProductoC.SelectedItem.Value)
        lcAdd.Parameters.AddWithValue("@NumProductoD", CNumProductoD.SelectedItem.Value)
        lcAdd.Parameters.AddWithValue("@PrecioProductoA", CPrecioProductoA.Text)
        lcAdd.Parameters.AddWithValue("@PrecioProductoB", CPrecioProductoB.Text)
        lcAdd.Parameters.AddWithValue("@PrecioProductoC", CPrecioProductoC.Text)
        lcAdd.Parameters.AddWithValue("@PrecioProductoD", CPrecioProductoD.Text)
        Try
            lcAdd.ExecuteNonQuery()
        Catch
            ltTrans.Rollback()
            lcDBConn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=129&error=" + encripta.QuitarCambioDeLinea(Err.Description, lsSQL))
        End Try
        Try
            ' @@IDENTITY returns the last identity value created on this connection, which here is
            ' the TCambiosDePrecio row just inserted in the same transaction.
            lcAdd.CommandText = "Select @@IDENTITY as ident"
            lrReader = lcAdd.ExecuteReader
            lrReader.Read()
            ' The new change number is kept in a label so that the log insert below can refer to
            ' it.
            CNumCambioDePrecio.Text = lrReader("ident")
            lrReader.Close()
        Catch
            ltTrans.Rollback()
            lcDBConn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1007&error=" + encripta.QuitarCambioDeLinea(Err.Description, lsSQL))
        End Try
        Try
            lsSQL = "Insert Into TBitacoraCoves (NumUsuarioCoves, NumEs, NumCambioDePrecio, Descripcion) " & _
            "Values (@NumUsuarioCoves, @NumEs, @NumCambioDePrecio, @Descripcion)"
            lcAdd.CommandText = lsSQL
            ' The command is reused, so the twelve insert parameters are removed before the log
            ' parameters are added; without this, @NumEs would be added twice.
            lcAdd.Parameters.Clear()
            lcAdd.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES").ToString())
            lcAdd.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString())
            lcAdd.Parameters.AddWithValue("@NumCambioDePrecio", CNumCambioDePrecio.Text)
            lcAdd.Parameters.AddWithValue("@Descripcion", "Alta de Cambio Precio con Fecha: " & CFechaDeEjecucion.Text)
            lcAdd.ExecuteNonQuery()
        Catch
            ltTrans.Rollback()
            lcDBConn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=118&ref=Alta Cambio de Precio: " + CNumCambioDePrecio.Text + " - " + CFechaDeEjecucion.Text + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, lsSQL))
        End Try
        Try
            ' Commit makes the change and its log row visible together, and only after this point
            ' does the page go to the list.
            ltTrans.Commit()
        Catch
            ltTrans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=501&error=" + encripta.QuitarCambioDeLinea(Err.Description, lsSQL))
        Finally
            lcDBConn.Close()
        End Try
        ' Success goes to the list of price changes.
        Response.Redirect("/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx")
    End Sub

    ''' <summary>
    ''' Cancel returns to the list without touching the database.
    ''' </summary>
    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx")
    End Sub
End Class
