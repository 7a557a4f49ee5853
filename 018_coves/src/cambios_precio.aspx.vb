Imports System.Data.SqlClient

' One scheduled price change (?NumCambioDePrecio=): its products and prices, state, execution date
' and time limit, and in Resultados the bitacora entries of the change. A pending change (Estado 0)
' can be cancelled.
Public Class cambios_precio
    Inherits System.Web.UI.Page

    Protected WithEvents Mensaje As BunnyBear.msgBox
    Protected WithEvents Titulo As System.Web.UI.WebControls.Label
    Protected WithEvents LNumCambioDePrecio As System.Web.UI.WebControls.Label
    Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents LNumEs As System.Web.UI.WebControls.Label
    Protected WithEvents LEstado As System.Web.UI.WebControls.Label
    Protected WithEvents LFechaDeEjecucion As System.Web.UI.WebControls.Label
    Protected WithEvents LTiempoLimiteEjecucion As System.Web.UI.WebControls.Label
    Protected WithEvents CProductoA As System.Web.UI.WebControls.Label
    Protected WithEvents CPrecioA As System.Web.UI.WebControls.Label
    Protected WithEvents CProductoB As System.Web.UI.WebControls.Label
    Protected WithEvents CPrecioB As System.Web.UI.WebControls.Label
    Protected WithEvents CProductoC As System.Web.UI.WebControls.Label
    Protected WithEvents CPrecioC As System.Web.UI.WebControls.Label
    Protected WithEvents CProductoD As System.Web.UI.WebControls.Label
    Protected WithEvents CPrecioD As System.Web.UI.WebControls.Label
    Protected WithEvents CNumCambioDePrecio As System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumUsuario As System.Web.UI.WebControls.TextBox
    Protected WithEvents CEstado As System.Web.UI.WebControls.TextBox
    Protected WithEvents CResultados As System.Web.UI.WebControls.TextBox
    Protected WithEvents BtnActualizar As System.Web.UI.WebControls.Button
    Protected WithEvents BtnEliminar As System.Web.UI.WebControls.Button
    Protected WithEvents BtnSalir As System.Web.UI.WebControls.Button
    Protected WithEvents forma As System.Web.UI.HtmlControls.HtmlForm

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The address keeps the change number, unlike the fixed address of the other pages.
        Session("Action") = "/covesR/gasolinera/cambiosprecio/cambios_precio.aspx?NumCambioDePrecio=" & Request("NumCambioDePrecio")
        If Request("Bandera") = "1" Then
            Dim AccesoCoves As New AccesoCoves
            AccesoCoves.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), CInt(Request("NumEs")))
            Session("Usuario_COVES") = AccesoCoves.NumUsuarioCOVES
            Session("SobreNombre") = AccesoCoves.SobreNombre
            Session("NumEs") = Request("NumEs")
        End If
        If Not IsNumeric(Session("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If
        LUsuario.Text = CStr(Session("SobreNombre"))
        CNumUsuario.Text = Session("Usuario_COVES").ToString()
        ' Option 55 is checked. SinPermiso goes to the error page, Denegado goes back to
        ' coves.aspx with the denial messages, and Permitido falls through to the display.
        Select Case New AccesoCoves().Permiso(Application("Conexion"), CInt(Session("Usuario_COVES")), 55)
            Case Acceso.SinPermiso : Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case Acceso.Denegado : Session("mensaje1") = "Usuario no tiene Privilegios" : Session("mensaje2") = "Privilegio Denegado: Cambios de Precio" : Session("mensaje3") = "Opcion: Cambios de Precio" : Response.Redirect("/covesR/coves.aspx?mensaje=1")
        End Select
        ' The change number is copied from the query string into CNumCambioDePrecio once. Mostrar
        ' and the cancel both read the text box, so postbacks keep working from the same change.
        If Not Page.IsPostBack Then
            CNumCambioDePrecio.Text = Request("NumCambioDePrecio")
            Mostrar()
        End If
    End Sub

    Protected Sub Mostrar()
        Dim Conn As SqlConnection = Nothing
        Dim Cmd As New SqlCommand
        Dim Dr As SqlDataReader
        Dim Sql As String = ""
        Try
            Conn = New SqlConnection(Application("Conexion"))
            Conn.Open()
            Cmd.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' Each of the four product slots A to D gets its description from TProductos by a
            ' subquery, beside its price. The state's description is trimmed on both sides.
            Sql = "Select NumEs, Estado, FechaDeEjecucion, TiempoLimiteEjecucion, PrecioProductoA, PrecioProductoB, PrecioProductoC, PrecioProductoD, " & _
                  "RTrim(LTrim((Select Descripcion From TTEstadoCambioPrecio Where EstadoCambioPrecio = TCambiosDePrecio.Estado))) as DescripcionEstado, " & _
                  "(Select Descripcion From TProductos Where Producto = TCambiosDePrecio.NumProductoA) as ProductoA, " & _
                  "(Select Descripcion From TProductos Where Producto = TCambiosDePrecio.NumProductoB) as ProductoB, " & _
                  "(Select Descripcion From TProductos Where Producto = TCambiosDePrecio.NumProductoC) as ProductoC, " & _
                  "(Select Descripcion From TProductos Where Producto = TCambiosDePrecio.NumProductoD) as ProductoD " & _
                  "From TCambiosDePrecio Where NumCambioDePrecio = @NumCambioDePrecio"
            Cmd.CommandText = Sql
            Cmd.Parameters.AddWithValue("@NumCambioDePrecio", CNumCambioDePrecio.Text)
            Dr = Cmd.ExecuteReader()
            Dr.Read()
            LNumCambioDePrecio.Text = CNumCambioDePrecio.Text
            LNumEs.Text = Dr("NumEs")
            CEstado.Text = Dr("Estado")
            LEstado.Text = Dr("DescripcionEstado")
            LFechaDeEjecucion.Text = FechaHora(Dr("FechaDeEjecucion"))
            LTiempoLimiteEjecucion.Text = Dr("TiempoLimiteEjecucion")
            ' Prices show two decimals, so 21.5 becomes "21.50".
            CProductoA.Text = Dr("ProductoA") : CPrecioA.Text = Format(Dr("PrecioProductoA"), "0.00")
            CProductoB.Text = Dr("ProductoB") : CPrecioB.Text = Format(Dr("PrecioProductoB"), "0.00")
            CProductoC.Text = Dr("ProductoC") : CPrecioC.Text = Format(Dr("PrecioProductoC"), "0.00")
            CProductoD.Text = Dr("ProductoD") : CPrecioD.Text = Format(Dr("PrecioProductoD"), "0.00")
            Dr.Close()
            ' Cancel is offered only for state "0", the same condition the Update in
            ' BtnEliminar_Click requires.
            BtnEliminar.Visible = (CEstado.Text = "0")

            Sql = "Select Fecha, Descripcion From TBitacoraCoves Where NumCambioDePrecio = @NumCambioDePrecio Order By Folio"
            Cmd.CommandText = Sql
            Dr = Cmd.ExecuteReader()
            ' Cleared first because entries are appended with +=. Otherwise each Actualizar would
            ' repeat the whole list.
            CResultados.Text = ""
            While Dr.Read()
                ' Each entry becomes one line, "date description", in Folio order.
                CResultados.Text += FechaHora(Dr("Fecha")) & " " & Dr("Descripcion") & vbCrLf
            End While
            Dr.Close()
        Catch
            ' The error page receives the change number and the SQL that failed.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=Cambio de Precio: " + CNumCambioDePrecio.Text + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conn.Close()
        End Try
    End Sub

    Private Sub BtnActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnActualizar.Click
        Mostrar()
    End Sub

    ' Cancels the change while it is still pending: its state becomes the one listar paints as
    ' 'Cancelado', and the bitacora records it.
    Private Sub BtnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEliminar.Click
        Dim Conn As SqlConnection = Nothing
        Dim Cmd As New SqlCommand
        Dim Transaccion As SqlTransaction = Nothing
        Dim Sql As String = ""
        Try
            Conn = New SqlConnection(Application("Conexion"))
            Conn.Open()
            ' The state change and its bitacora entry share one transaction, so the entry exists
            ' only if the change was cancelled.
            Transaccion = Conn.BeginTransaction()
            Cmd.Connection = Conn
            Cmd.Transaction = Transaccion
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' The condition Estado = 0 leaves untouched a change that left the pending state after
            ' the page was shown.
            Sql = "Update TCambiosDePrecio Set Estado = (Select EstadoCambioPrecio From TTEstadoCambioPrecio Where Descripcion = 'Cancelado') " & _
                  "Where NumCambioDePrecio = @NumCambioDePrecio and Estado = 0"
            Cmd.CommandText = Sql
            Cmd.Parameters.AddWithValue("@NumCambioDePrecio", CNumCambioDePrecio.Text)
            ' ExecuteNonQuery returns the rows changed. It is 1 only when the change was still
            ' pending, and 0 skips the bitacora entry and commits nothing.
            If Cmd.ExecuteNonQuery() = 1 Then
                Sql = "Insert Into TBitacoraCoves (NumUsuarioCoves, NumEs, NumCambioDePrecio, Descripcion) " & _
                      "Values (@NumUsuarioCoves, @NumEs, @NumCambioDePrecio, 'Cancelacion de Cambio de Precio')"
                Cmd.CommandText = Sql
                ' These parameters join @NumCambioDePrecio, which is already on the command from
                ' the Update.
                Cmd.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES").ToString())
                Cmd.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString())
                Cmd.ExecuteNonQuery()
            End If
            Transaccion.Commit()
        Catch
            ' Rolling back undoes the state change when the bitacora insert fails.
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=Cancelar Cambio de Precio: " + CNumCambioDePrecio.Text + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conn.Close()
        End Try
        ' Reloading shows the new state and hides the cancel button once the change is no longer
        ' pending.
        Mostrar()
    End Sub

    Private Sub BtnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSalir.Click
        Response.Redirect("/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx")
    End Sub
End Class
