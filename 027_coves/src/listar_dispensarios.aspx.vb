Imports System.Data.SqlClient
''' <summary>
''' Lists the dispensers in a grid and lets the user edit, add, delete or run a per-dispenser
''' routine on them. Page_Load sets up the session user, optionally from credentials in the request,
''' and checks permission option 91. On first load it builds the listing query, saves it in
''' Session("Sql") and binds it through DoDataBind. Deleting takes two requests: DeleteCommand keeps
''' the row key in CNumEs and CNumDispensario and asks for confirmation naming the field hid_f. The
''' next postback with hid_f = "1" runs EliminarDispensario, which deletes and logs in one
''' transaction, then rebinds with the saved query.
''' </summary>
Public Class listar_dispensarios1
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTA: el Diseñador de Web Forms requiere la siguiente declaración del marcador de posición.
    'No se debe eliminar o mover.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()

    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Introducir aquí el código de usuario para inicializar la página
        Session("Action") = "/covesR/gasolinera/configdispensarios/listar_dispensarios.aspx?algo=0"
        ' With Bandera=1 the request carries nickname, password and station, so the user is
        ' validated here and the session values are filled from the result before the numeric
        ' check below.
        If Request("Bandera") = "1" Then
            Dim accesar As New AccesoCoves()  'Creamos nuestro objeto de tipo acceso()
            accesar.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), Request("NumEs"))
            Session("Usuario_COVES") = accesar.NumUsuarioCOVES
            Session("SobreNombre") = accesar.SobreNombre
            Session("NumEs") = Request("NumEs")
            LUsuario.Text = Session("SobreNombre")
        End If

        ' IsNumeric is False for an empty session entry, so a visitor who never logged in is sent
        ' back to the main page with session=1; Response.Redirect ends the request, so nothing
        ' below runs.
        If IsNumeric(Session("Usuario_COVES")) = False Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If

        LUsuario.Text = Session("SobreNombre")
        Dim acce As New AccesoCoves  'Creamos nuestro objeto de tipo acceso()
        ' Only 1 lets the page continue normally; 0 goes to the error page, -1 to the main page
        ' with the three denial messages, and any other value falls through with no redirect.
        Dim intResultado As Integer = acce.Permiso(Application("Conexion"), Session("Usuario_COVES"), 91)
        'Mandamos llamar nuestro metodo permiso(), los argumentos son la BD, el numero  de Usuario de coves y 
        'el Numero de la Opcion deseada
        Select Case intResultado
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=" + "Base Datos: " + Application("BD") +
                    ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Alta Posicion de Carga"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Response.Redirect("/covesR/coves.aspx?mensaje=1")
            Case 1
                'Si tiene privilegios para lo que va a hacer
        End Select

        ' The query is built and bound only on the first load; postbacks reach the grid commands
        ' and the delete confirmation instead.
        If Page.IsPostBack = False Then 'Página cargada por primera vez
            Dim Sql As String = ""
            ' TipoDisp is replaced by its description and PosCargas counts positions matching both
            ' dispenser and station. Impresoras joins two descriptions when exactly 2 printers are
            ' referenced by the dispenser's positions, e.g. the first position's printer followed
            ' by the one on the highest NumPosCarga; otherwise it shows one. Rows with
            ' NumDispensario 0 or below are left out.
            Sql = "Select NumDispensario, NumEs, Descripcion, DireccionIP, Mac, VersionDISP, VersionCodi, " _
                         & " TipoDisp = (Select Descripcion From TTipoDisp Where TipoDisp = TDispensarios.TipoDisp), " _
                         & " PosCargas=(Select Count(*) From TPosCarga Where NumDispensario = TDispensarios.NumDispensario and NumEs = TDispensarios.NumEs), " _
                         & " Impresoras = (Case When (Select Count(*)  From TImpresoras  Where NumImpresora in (Select NumImpresora From TPosCarga Where NumDispensario = TDispensarios.NumDispensario))=2 then " _
                         & " (Select Descripcion From TImpresoras  Where NumImpresora in (Select Top 1 NumImpresora From TPosCarga Where NumDispensario = TDispensarios.NumDispensario))+ " _
                         & " (Select Descripcion From TImpresoras  Where NumImpresora in (Select Top 1 NumImpresora From TPosCarga Where NumDispensario = TDispensarios.NumDispensario Order By NumPosCarga Desc))  " _
                         & " Else (Select Descripcion From TImpresoras  Where NumImpresora in (Select Top 1 NumImpresora From TPosCarga Where NumDispensario = TDispensarios.NumDispensario)) End) " _
                         & " From TDispensarios  Where(NumDispensario > 0) Order By NumEs, NumDispensario "
            ' Kept so EliminarDispensario can rebind with the same query after a delete on a later
            ' request.
            Session("Sql") = Sql
            Call DoDataBind(Sql)
        Else 'Página ha sido enviada por si misma
            ' "1" here is the confirmed answer to the dialog raised in
            ' DatosDispensario_DeleteCommand, which passed "hid_f" as its field name.
            If Request.Form("hid_f") = "1" Then
                Dim Si As String = Request.Form("hid_f").Replace("1", "0")
                Call EliminarDispensario()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens its own connection, fills a DataSet table named TDispensarios from the given query and
    ''' binds its default view to the grid. A failure either opening or filling redirects to the
    ''' error page, the fill case sending the query text along.
    ''' </summary>
    Protected Sub DoDataBind(ByVal Sql As String)
        Dim DataAdapterCustomer As SqlDataAdapter
        Dim oConnection As SqlConnection = Nothing

        Dim StrConnection As String = Application("Conexion")
        Try
            oConnection = New SqlConnection(StrConnection)
            oConnection.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=" + "Base Datos: " + Application("BD") +
                ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            DataAdapterCustomer = New SqlDataAdapter(Sql, oConnection)
            Dim DataSetCustomer As New DataSet()
            DataAdapterCustomer.Fill(DataSetCustomer, "TDispensarios")
            DatosDispensario.DataSource = DataSetCustomer.Tables("TDispensarios").DefaultView
            DatosDispensario.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            oConnection.Close()
        End Try

        ' Runs after binding: CInt needs numeric text in cell 11, and when it reads e.g. "2" the
        ' text of cell 10 in that row is emptied, while "0" leaves it shown.
        For i As Integer = 0 To DatosDispensario.Items.Count - 1 Step 1
            If CInt(DatosDispensario.Items(i).Cells(11).Text) > 0 Then
                DatosDispensario.Items(i).Cells(10).Text = ""
            End If

        Next
    End Sub

    Private Sub DatosDispensario_EditCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosDispensario.EditCommand
        ' Text comparison: "12" passes because "1" sorts after "0", while an empty cell or "0"
        ' does not.
        If e.Item.Cells(0).Text > "0" Then
            Response.Redirect("/covesR/gasolinera/configdispensarios/dispensario.aspx?NumDispensario=" + e.Item.Cells(0).Text + "&NumEs=" + e.Item.Cells(1).Text)
        End If
    End Sub

    ''' <summary>
    ''' Does not delete yet; the key goes into CNumEs and CNumDispensario so it is still available
    ''' on the confirming postback, and cell 2 supplies the name shown in the question.
    ''' </summary>
    Private Sub DatosDispensario_DeleteCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosDispensario.DeleteCommand
        If e.Item.Cells(0).Text > "0" Then
            CNumEs.Text = e.Item.Cells(1).Text
            CNumDispensario.Text = e.Item.Cells(0).Text
            Mensaje.confirm("Esta seguro que desea eliminar el Dispensario " & Trim(e.Item.Cells(2).Text), "hid_f")
        End If
    End Sub

    ''' <summary>
    ''' Delete and log entry share one transaction, so a failed log insert also undoes the delete.
    ''' Each stage rolls back and redirects with its own code (200 delete, 118 log, 220 commit);
    ''' only after a commit is the grid rebound.
    ''' </summary>
    Protected Sub EliminarDispensario()
        Dim oConnection As SqlConnection = Nothing
        Dim oCommand As New SqlCommand
        Dim DataReader As SqlDataReader
        Dim StrConnection As String
        Dim oTrans As SqlTransaction = Nothing
        Dim strSql As String
        StrConnection = Application("Conexion")
        DataReader = Nothing
        strSql = ""
        Try
            oConnection = New SqlConnection(StrConnection)
            oConnection.Open()
            ' The command must be bound to this transaction, since SqlCommand refuses to execute
            ' on a connection with a pending transaction otherwise.
            oTrans = oConnection.BeginTransaction("BajaEmpresa")
            oCommand.Connection = oConnection
            oCommand.Transaction = oTrans
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=" + "Base Datos: " + Application("BD") +
                   ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            strSql = "Delete From TDispensarios Where NumDispensario = @NumDispensario and NumEs = @NumEs"
            oCommand.CommandText = strSql
            oCommand.Parameters.AddWithValue("@NumDispensario", CNumDispensario.Text.ToString)
            oCommand.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            oCommand.ExecuteNonQuery()
        Catch
            oTrans.Rollback()
            oConnection.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=200&ref=" + CNumDispensario.Text.ToString)
        End Try

        Try
            strSql = "Insert Into TBitacoraCoves (NumUsuarioCoves, NumEs, NumDispensario, Descripcion) " & _
              "Values (@NumUsuarioCoves, @NumEs, @NumDispensario,'Baja de Dispensario')"
            oCommand.CommandText = strSql
            ' The same command object is reused, so clearing stops the delete's parameters from
            ' being sent again alongside the new ones with the same names.
            oCommand.Parameters.Clear()
            ' The author comes from the session user number checked in Page_Load.
            oCommand.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_Coves").ToString)
            oCommand.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            oCommand.Parameters.AddWithValue("@NumDispensario", CNumDispensario.Text.ToString)
            oCommand.ExecuteNonQuery()
        Catch
            oTrans.Rollback()
            oConnection.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=118&ref=" + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSql))
        End Try

        Try
            oTrans.Commit()
        Catch
            oTrans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=220&ref=" + CNumDispensario.Text.ToString + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSql))
        Finally
            oConnection.Close()
        End Try
        Call DoDataBind(Session("Sql"))
    End Sub

    Private Sub BtnAlta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAlta.Click
        Response.Redirect("/covesR/gasolinera/configdispensarios/alta_dispensario.aspx")
    End Sub
    '*************************************************************PRUEBA
    Private Sub DatosDispensario_CancelCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosDispensario.CancelCommand
        ' Same key test as the edit and delete commands; cells 0 and 1 give the dispenser and
        ' station used as query parameters.
        If e.Item.Cells(0).Text > "0" Then
            Dim oConnection As SqlConnection = Nothing
            Dim oCommand As New SqlCommand
            Dim Inicio As Date
            Dim DataReaderMangueras As SqlDataReader = Nothing
            Dim StrConnection As String = Application("Conexion")
            Dim strSql As String = ""
            Try
                oConnection = New SqlConnection(StrConnection)
                oConnection.Open()
                oCommand.Connection = oConnection
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=" + "Base Datos: " + Application("BD") +
                    ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                '*************************************************************PRUEBA para la prueba leer las mangueras de el dispensario
                strSql = "Select 	NumPosCarga, Producto1=isnull(Producto1, 0), Producto2=isnull(Producto2, 0), NumManguera1=isnull(NumManguera1, 0), " & _
                "NumManguera2 = isnull(NumManguera2, 0) From TPosCarga " & _
                "Where 	NumDispensario = @NumDispensario and NumEs = @NumEs"
                oCommand.CommandText = strSql
                oCommand.Parameters.AddWithValue("@NumDispensario", e.Item.Cells(0).Text)
                oCommand.Parameters.AddWithValue("@NumEs", e.Item.Cells(1).Text)
                DataReaderMangueras = oCommand.ExecuteReader()
                ' Each position row holds the request for about two seconds, one busy-wait per
                ' hose check, so a dispenser with 3 positions takes about 6 seconds before the
                ' alert.
                While DataReaderMangueras.Read
                    If CInt(DataReaderMangueras("NumManguera1")) > 0 Then

                    End If
                    Inicio = Now
                    ' Spins without sleeping until one second past Inicio, keeping the request
                    ' thread busy throughout.
                    Do
                    Loop While Now < DateAdd(DateInterval.Second, 1, Inicio)
                    If CInt(DataReaderMangueras("NumManguera2")) > 0 Then

                    End If
                    Inicio = Now
                    Do
                    Loop While Now < DateAdd(DateInterval.Second, 1, Inicio)
                End While
                ' Reached only when every row was read without an exception.
                Mensaje.alert("Archivos Generados")
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            Finally
                ' The reader is closed before its connection, and both checks allow for failure
                ' before either was created.
                If Not DataReaderMangueras Is Nothing Then DataReaderMangueras.Close()
                If Not oConnection Is Nothing Then oConnection.Close()
            End Try
            '*************************************************************PRUEBA
        End If
    End Sub

End Class
