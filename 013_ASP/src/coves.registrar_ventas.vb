Imports System.Data.SqlClient

Namespace coves
    ' Base of the generated page ~/gasolinera/registrarventas/registrar_ventas.aspx, "Registro de
    ' Ventas Manualmente": a sale typed by hand (dispatcher, load position, product, volume) becomes
    ' a TMovs sale of that position, priced at the product's last applied price change.
    Public Class registrar_ventas
        Inherits System.Web.UI.Page

        Protected Mensaje As BunnyBear.msgBox
        Protected Titulo, LUsuario As Label
        Protected DropDownList1, CNumPosCarga, CProducto As DropDownList
        Protected txtVolumen As TextBox
        Protected WithEvents btnRegistrar As System.Web.UI.WebControls.Button
        Protected WithEvents btnCancel As System.Web.UI.WebControls.Button
        Protected forma As HtmlForm

        Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
            Session("Action") = "/covesR/gasolinera/registrarventas/registrar_ventas.aspx?algo=0"
            If Request("Bandera") = "1" Then
                Dim Usuario As New AccesoCoves
                Usuario.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), Request("NumEs"))
                Session("Usuario_COVES") = Usuario.NumUsuarioCOVES
                Session("SobreNombre") = Usuario.SobreNombre
                Session("NumEs") = Request("NumEs")
            End If
            If Not IsNumeric(Session("Usuario_COVES")) Then
                Response.Redirect("/covesR/coves.aspx?session=1")
            End If
            LUsuario.Text = Session("SobreNombre")

            Select Case New AccesoCoves().Permiso(Application("Conexion"), Session("Usuario_COVES"), 91)
                Case 0
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
                Case -1
                    Session("mensaje1") = "Usuario no tiene Privilegios"
                    Session("mensaje2") = "Privilegio Denegado: Registro de Ventas"
                    Session("mensaje3") = "Opcion: Configuracion de estacion"
                    Response.Redirect("/covesR/coves.aspx?mensaje=1")
            End Select

            If Not Page.IsPostBack Then
                Dim Sql As String = ""
                Try
                    ' Dispatchers whose Nombre is exactly 'BORRADO.' are left out of the list.
                    Sql = "Select NumDesp, SobreNombre From TDespachadores Where Nombre <> 'BORRADO.' Order By NumDesp"
                    Llenar(DropDownList1, Sql, "NumDesp", "SobreNombre")
                    ' Only this query uses @NumEs, so the position list holds only the session
                    ' station's load positions.
                    Sql = "Select NumPosCarga, Descripcion From TPosCarga Where NumEs = @NumEs Order By NumPosCarga"
                    Llenar(CNumPosCarga, Sql, "NumPosCarga", "Descripcion")
                    Sql = "Select Producto, Descripcion From TProductos Where Tipo = 1 and Producto > 0 Order By Producto"
                    Llenar(CProducto, Sql, "Producto", "Descripcion")
                Catch
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, Sql))
                End Try
            End If
        End Sub

        Private Sub Llenar(ByVal Lista As DropDownList, ByVal Sql As String, ByVal Valor As String, ByVal Texto As String)
            Dim Tabla As New DataTable()
            Dim Adaptador As New SqlDataAdapter(Sql, CStr(Application("Conexion")))
            ' Llenar always adds @NumEs from the session. Queries that don't reference it ignore
            ' the parameter. A session station that isn't numeric makes CInt throw, and
            ' Page_Load's Catch then shows the error page.
            Adaptador.SelectCommand.Parameters.AddWithValue("@NumEs", CInt(Session("NumEs")))
            Adaptador.Fill(Tabla)
            Lista.DataValueField = Valor
            Lista.DataTextField = Texto
            Lista.DataSource = Tabla
            Lista.DataBind()
        End Sub

        Private Sub btnRegistrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRegistrar.Click
            ' OrElse stops at the first failing test, so CDbl runs only on numeric text. For
            ' example, "abc", "0" and "-5" are rejected with the alert, while "12.5" passes.
            If Not IsNumeric(txtVolumen.Text) OrElse CDbl(txtVolumen.Text) <= 0 OrElse CNumPosCarga.SelectedItem Is Nothing OrElse CProducto.SelectedItem Is Nothing Then
                Mensaje.alert("Capture la Posicion de Carga, el Producto y un Volumen mayor que cero")
                Exit Sub
            End If
            Dim Volumen As Double = CDbl(txtVolumen.Text)
            Dim Con As New SqlConnection(CStr(Application("Conexion")))
            Dim Cmd As New SqlCommand()
            Dim Trans As SqlTransaction = Nothing
            Dim Sql As String = ""
            Try
                Con.Open()
                Cmd.Connection = Con
                Cmd.Parameters.AddWithValue("@NumEs", CInt(Session("NumEs")))
                Cmd.Parameters.AddWithValue("@NumPosCarga", CInt(CNumPosCarga.SelectedValue))
                Cmd.Parameters.AddWithValue("@Producto", CInt(CProducto.SelectedValue))
                ' The price: the station's last applied price change of the product, when the
                ' position offers that product.
                Sql = "Select Top 1 Precio = Case @Producto When NumProductoA Then PrecioProductoA When NumProductoB Then PrecioProductoB " & _
                      "When NumProductoC Then PrecioProductoC Else PrecioProductoD End From TCambiosDePrecio, TPosCarga " & _
                      "Where TCambiosDePrecio.NumEs = @NumEs and Estado = 2 and @Producto in (NumProductoA, NumProductoB, NumProductoC, NumProductoD) " & _
                      "and TPosCarga.NumEs = @NumEs and NumPosCarga = @NumPosCarga and @Producto in (Producto1, Producto2, Producto3) " & _
                      "Order By FechaDeEjecucion Desc"
                Cmd.CommandText = Sql
                ' Joining TPosCarga only filters the rows. A position that doesn't offer the
                ' product yields no row, ExecuteScalar returns Nothing, and the sale is refused
                ' without writing anything.
                Dim Precio As Object = Cmd.ExecuteScalar()
                If Precio Is Nothing Then
                    Mensaje.alert("La Posicion de Carga no despacha ese Producto o el Producto no tiene Precio")
                    Exit Sub
                End If
                ' The transaction starts after the price read, so the read is not part of it. A
                ' command on a connection with an open transaction must have Transaction set
                ' before it executes.
                Trans = Con.BeginTransaction()
                Cmd.Transaction = Trans
                Cmd.Parameters.AddWithValue("@Volumen", Volumen)
                ' The amount is volume times price rounded to cents. For example, 12.5 at 22.40
                ' gives 280.00.
                Cmd.Parameters.AddWithValue("@Monto", Math.Round(Volumen * CDbl(Precio), 2))
                Cmd.Parameters.AddWithValue("@NumDespachador", CInt(DropDownList1.SelectedValue))
                Cmd.Parameters.AddWithValue("@NumUsuario", CInt(Session("Usuario_COVES")))
                ' The totalizer goes on from the position's last sale of the product.
                Sql = "Insert Into TMovs (NumEs, NumPosCarga, Producto, TipoVenta, TipoMov, Descripcion, Volumen, Monto, Totalizador, NumDespachador, NumUsuario) " & _
                      "Values (@NumEs, @NumPosCarga, @Producto, 0, 2, 'VENTA MANUAL', @Volumen, @Monto, " & _
                      "IsNull((Select Top 1 Totalizador From TMovs Where NumPosCarga = @NumPosCarga and NumEs = @NumEs and Producto = @Producto Order By Fecha Desc), 0) + @Volumen, " & _
                      "@NumDespachador, @NumUsuario)"
                Cmd.CommandText = Sql
                Cmd.ExecuteNonQuery()
                Sql = "Insert Into TBitacoraCoves (NumUsuarioCoves, NumEs, NumPosCarga, Descripcion) Values (@NumUsuario, @NumEs, @NumPosCarga, @Descripcion)"
                ' The parameter is added after the TMovs insert already ran. The parameters
                ' accumulate on the one command, and the log text reads, for example, "Venta
                ' Manual Prod 2 Vol 12.5".
                Cmd.Parameters.AddWithValue("@Descripcion", "Venta Manual Prod " & CProducto.SelectedValue & " Vol " & Volumen.ToString())
                Cmd.CommandText = Sql
                Cmd.ExecuteNonQuery()
                Trans.Commit()
            Catch
                ' A failure during the price read happens before BeginTransaction, so there is
                ' nothing to roll back in that case.
                If Trans IsNot Nothing Then Trans.Rollback()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                ' Finally also runs when the Exit Sub after a missing price leaves the Try, so the
                ' connection is closed on that path too.
                Con.Close()
            End Try
            ' After a successful sale only the volume is cleared. The dispatcher, position and
            ' product stay selected for the next entry.
            txtVolumen.Text = ""
            Mensaje.alert("Venta Registrada")
        End Sub

        Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
            Response.Redirect("/covesR/coves.aspx")
        End Sub
    End Class
End Namespace
