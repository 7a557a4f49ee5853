Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Mail
Imports System.Drawing
Imports System.Configuration.ConfigurationSettings

Partial Class admin_recepcion
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

''' <summary>
''' Runs on every request. It first sets up the session from query-string credentials when they are
''' present. It then checks privilege 110 through AccesoCoves.Permiso. On the first request it loads
''' the reception header and both grids; on a postback it finishes an operation the user confirmed
''' in the browser.
''' </summary>
Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgS) Handles MyBase.Load
    ' Stores this page's own path in the session on every load, before any of the redirects below
    ' can happen.
    Session("Action") = "/covesR/tanques/adminrecepciones/admin_recepcion.aspx?algo=0"
    Dim Acceso As AccesoCoves
    'Determina si se estan mandando parametros para verificar si el usuario puede o no estar en la pagina
    If Request("Bandera") = "1" Then
        ' When Bandera is "1" the credentials arrive in the query string. The validated user
        ' number, nickname and station number are copied into the session, so later requests and
        ' every query below can read Session("Usuario_COVES") and Session("NumEs").
        Dim AccesoCOVES1 As New AccesoCoves
        AccesoCOVES1.ValidarUsuarioCOVES(CStr(Application("Conexion")), Request("CSobreNombre"), Request("CClave"), CInt(Request("NumEs")))
        Session("Usuario_COVES") = AccesoCOVES1.NumUsuarioCOVES
        Session("SobreNombre") = AccesoCOVES1.SobreNombre
        Session("NumEs") = Request("NumEs")
        LUsuario.Text = CStr(Session("SobreNombre"))
    End If
    ' A non-numeric user number means neither this request nor an earlier one set up a session, so
    ' the user goes back to the entry page before any data is read.
    If Not IsNumeric(Session("Usuario_COVES")) Then
        Response.Redirect("/covesR/coves.aspx?session=1")
    End If
    LUsuario.Text = CStr(Session("SobreNombre"))
    Acceso = New AccesoCoves
    ' Permiso is asked for privilege 110 for the session user. 0 goes to the error page with the
    ' database and server names, -1 stores three messages and redirects with mensaje=1, and 1 lets
    ' the page go on.
    Select Case Acceso.Permiso(CStr(Application("Conexion")), CInt(Session("Usuario_COVES")), 110)
        Case 0
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + _
                ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        Case -1
            Session("mensaje1") = "Usuario no tiene Privilegios"
            Session("mensaje2") = "Privilegio Denegado: Capturar Recepciones"
            Session("mensaje3") = "Opcion: Capturar Recepciones"
            Response.Redirect("/covesR/coves.aspx?mensaje=1")
        Case 1
            ' Significa que todo esta bien asi que se continua 
    End Select

    ' On the first load, one connection serves two readers in turn; the grid binders then open
    ' their own connections.
    If Not Page.IsPostBack Then
        Dim Cmd As SqlCommand
        Dim Conn As SqlConnection = Nothing
        Dim ConnectionString As String
        Dim strSelect As String
        Dim Dr As SqlDataReader = Nothing
        Cmd = New SqlCommand()
        strSelect = ""
        ConnectionString = CType(Application("Conexion"), String)
        Try
            Conn = New SqlClient.SqlConnection(ConnectionString)
            Conn.Open()
            Cmd.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + _
                ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' Obtiene datos del Establecimiento ( Razon Social )
        Try
            strSelect = "Select RazonSocial, Siglas, RFC, ClavePemex From TEstaciones Where NumEs = @NumEs"
            Cmd.CommandText = strSelect
            ' Cmd is reused for several statements, so its parameters are cleared before each new
            ' set is added.
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
            Dr = Cmd.ExecuteReader()
            Dr.Read()
            LRazonSocial.Text = CStr(Dr("RazonSocial"))
            LSiglas.Text = CStr(Dr("Siglas"))
            LRFC.Text = CStr(Dr("RFC"))
            LClavePemex.Text = CStr(Dr("ClavePemex"))
            ' The reader must be closed before the same connection runs the next ExecuteReader,
            ' because a SqlConnection allows only one open reader by default.
            Dr.Close()
        Catch
            If Dr IsNot Nothing Then Dr.Close()
            Conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSelect))
        End Try

        ' Obtiene datos de la Recepcion Actual
        CNumRecepcion.Text = Request("NumRecepcion")
        Try
            ' The header row comes from the reception itself. Producto is found through the tank
            ' of the first row linked to it by NumRelacion. VolumenRecepcion is the sum of all
            ' linked 'DR' rows: two rows of 10000 and 5000 give 15000.
            strSelect = "Select FechaRegistro, Producto=(Select Descripcion From TProductos Where Producto = (Select Producto From TTanques Where NumTanque = (Select Top 1 NumTanque From TRecepcion as TR1 Where TR1.NumRelacion = TRecepcion.NumRecepcion) " & _
            "and NumEs = TRecepcion.NumEs)), VolumenRecepcion=(Select Sum(VolumenRecepcion) From TRecepcion as TR2 Where TR2.NumRelacion = TRecepcion.NumRecepcion and TipoRegistro = 'DR') " & _
            "From TRecepcion " & _
            "Where NumRecepcion = @NumRecepcion and NumEs = @NumEs"
            Cmd.CommandText = strSelect
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumRecepcion", CNumRecepcion.Text)
            Cmd.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
            Dr = Cmd.ExecuteReader()
            Dr.Read()
            LNumRecepcion.Text = CNumRecepcion.Text
            LFechaRegistro.Text = Fechas.FechaHora(CStr(Dr("FechaRegistro")))
            ' Three decimals are kept so the volume checks can parse the text back with CDbl;
            ' under comma grouping, 15000 shows as 15,000.000.
            LVolumenRecepcion.Text = FormatNumber(Dr("VolumenRecepcion"), 3)
            LProducto.Text = CStr(Dr("Producto"))
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSelect))
        Finally
            ' Closing here covers both the successful read and a failed one.
            Dr.Close()
            Conn.Close()
        End Try

        ' Hace el Bindeo de DataGridRecepciones
        DoDataBindRecepciones()

        ' Hace el Bindeo de DataGridDocumentos
        DoDataBindDocumentos()

        ' Fecha del Documento
        CFechaDocumento.Text = Fechas.SoloFecha(CStr(Now()))
    Else

        ' A confirmation started by Mensaje.confirm comes back as a postback with the form field
        ' hid_f set to "1". Session("Operacion") then tells which pending action to finish:
        ' "AGREGA" adds the document, and "0" deletes the row chosen in
        ' DatosDocumentos_DeleteCommand.
        If Request.Form("hid_f") = "1" Then
            Request.Form("hid_f").Replace("1", "0")
            If Session("Operacion") = "AGREGA" Then
                Confirm("AGREGA")
            ElseIf Session("Operacion") = "0" Then
                Confirm("")
            End If
            ' Clearing the operation afterwards stops a later postback from repeating the add or
            ' the delete.
            Session("Operacion") = String.Empty
        End If

    End If
End Sub

#Region " Funciones Relacionadas con la Página "

''' <summary>
''' Fills DatosRecepciones with the 'DR' rows linked to the current reception through NumRelacion,
''' ordered by reception time. Subqueries on the same station number resolve the tank and product
''' names.
''' </summary>
Protected Sub DoDataBindRecepciones()
    Dim CmdDataGrid As SqlDataAdapter
    Dim ConnDataGrid As SqlConnection = Nothing
    Dim ConnectionString As String
    Dim DsDataGrid As DataSet
    Dim strSelect As String
    strSelect = ""
    ConnectionString = CType(Application("Conexion"), String)
    Try
        ConnDataGrid = New SqlClient.SqlConnection(ConnectionString)
        ConnDataGrid.Open()
    Catch
        Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + _
            ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
    End Try
    Try
        strSelect = "Select " & vbTab & "NumRelacion, VolumenRecepcion, FechaRecepcion, " & _
            "Tanque=(Select Descripcion From TTanques Where NumTanque = TRecepcion.NumTanque and NumEs = TRecepcion.NumEs), " & _
            "Producto=(Select Descripcion From TProductos Where Producto = (Select Producto From TTanques Where NumTanque = TRecepcion.NumTanque and NumEs = TRecepcion.NumEs)) " & _
            "From TRecepcion " & _
            "Where NumRelacion = @NumRelacion" & " and TipoRegistro = 'DR' " & _
            " and NumEs = @NumEs" & _
            " Order by FechaRecepcion "
        ' The adapter uses the connection that is already open. Fill leaves it open, and the
        ' Finally block closes it whether the fill worked or not.
        CmdDataGrid = New SqlClient.SqlDataAdapter(strSelect, ConnDataGrid)
        CmdDataGrid.SelectCommand.Parameters.AddWithValue("@NumRelacion", CNumRecepcion.Text)
        CmdDataGrid.SelectCommand.Parameters.AddWithValue("@NumEs", Session("NumEs"))
        DsDataGrid = New DataSet()
        CmdDataGrid.Fill(DsDataGrid, "TRecepcion")
        DatosRecepciones.DataSource = DsDataGrid.Tables("TRecepcion").DefaultView
        DatosRecepciones.DataBind()
    Catch
        Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSelect))
    Finally
        ConnDataGrid.Close()
    End Try
End Sub

''' <summary>
''' Fills DatosDocumentos with the 'DD' document rows of the current reception, then rewrites two
''' cells of each rendered row.
''' </summary>
Protected Sub DoDataBindDocumentos()
    Dim CmdDataGrid As SqlDataAdapter
    Dim ConnDataGrid As SqlConnection = Nothing
    Dim ConnectionString As String
    Dim DsDataGrid As DataSet
    Dim strSelect As String
    strSelect = ""
    ConnectionString = CType(Application("Conexion"), String)
    Try
        ConnDataGrid = New SqlClient.SqlConnection(ConnectionString)
        ConnDataGrid.Open()
    Catch
        Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + _
            ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
    End Try
    Try
        strSelect = "Select " & vbTab & "NumRelacion, NumRecepcion, TerminalAlmacenamiento, VolumenDocumentado, FechaDocumento, FolioDocumento, ClaveVehiculo, Enviado From TRecepcion " & _
            "Where NumRelacion = @NumRelacion" & " and TipoRegistro = 'DD' " & _
            " and NumEs = @NumEs" & _
            " Order by FechaRecepcion "
        CmdDataGrid = New SqlClient.SqlDataAdapter(strSelect, ConnDataGrid)
        CmdDataGrid.SelectCommand.Parameters.AddWithValue("@NumRelacion", CNumRecepcion.Text)
        CmdDataGrid.SelectCommand.Parameters.AddWithValue("@NumEs", Session("NumEs"))
        DsDataGrid = New DataSet()
        CmdDataGrid.Fill(DsDataGrid, "TRecepcion")
        DatosDocumentos.DataSource = DsDataGrid.Tables("TRecepcion").DefaultView
        DatosDocumentos.DataBind()
    Catch
        Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSelect))
    Finally
        ConnDataGrid.Close()
    End Try
    ' The loop runs after DataBind, on the rendered grid items, so it changes only what is shown,
    ' not the DataSet.
    Dim loop1 As Int32
    ' ajusta la fecha al formato corto
    For loop1 = 0 To DatosDocumentos.Items.Count - 1
        ' Shortens the third cell to the date returned by Fechas.SoloFecha.
        DatosDocumentos.Items(loop1).Cells(2).Text = Fechas.SoloFecha(DatosDocumentos.Items(loop1).Cells(2).Text)
        ' When the eighth cell parses to more than 1, the seventh cell is emptied; 0 or 1 leaves
        ' it shown. The eighth cell must hold an integer, or CInt throws.
        If CInt(DatosDocumentos.Items(loop1).Cells(7).Text) > 1 Then
            DatosDocumentos.Items(loop1).Cells(6).Text = ""
        End If
    Next
End Sub

''' <summary>
''' Goes back to the reception list without saving anything typed in the document fields.
''' </summary>
Private Sub BtnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSalir.Click
    Response.Redirect("/covesR/tanques/adminrecepciones/admin_recep.aspx")
End Sub

''' <summary>
''' Compares the documented total (existing grid rows plus the new volume) with the reception
''' volume. A difference of up to 10 percent is accepted without asking.
''' </summary>
Private Sub BtnAgregarDocumento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAgregarDocumento.Click
    Dim TotalVolumenDocumento As Double
    Dim loop1 As Int32
    Dim TotalVolumenRecepcion As Double
    TotalVolumenRecepcion = CDbl(LVolumenRecepcion.Text)
    For loop1 = 0 To DatosDocumentos.Items.Count - 1
        TotalVolumenDocumento = TotalVolumenDocumento + CDbl(DatosDocumentos.Items(loop1).Cells(4).Text)
    Next
    TotalVolumenDocumento += CDbl(CVolumenDocumentado.Text)
    ' With a reception of 15000, documents of 8000 and a new 5000, the total is 13000 and the
    ' difference 2000, above the 1500 limit, so the user is asked. A new 6000 gives a difference
    ' of 1000 and is added at once. A reception volume of 0 makes any non-zero difference ask.
    Dim vDif As Double = Math.Abs(CDbl(TotalVolumenDocumento - TotalVolumenRecepcion))
    If vDif > TotalVolumenRecepcion * 0.1 Then
        ' The typed values are kept in the session because the add happens later, on the
        ' confirming postback. There AgregarDocumento restores them if the folio field is empty.
        Session("Operacion") = "AGREGA"
        Session("AR_TerminalAlmacenamiento") = CTerminalAlmacenamiento.Text
        Session("AR_TipoDocumento") = CTipoDocumento.SelectedItem.Value
        Session("AR_FechaDocumento") = CFechaDocumento.Text
        Session("AR_FolioDocumento") = CFolioDocumento.Text
        Session("AR_VolumenDocumentado") = CVolumenDocumentado.Text
        Session("AR_ClaveVehiculo") = CClaveVehiculo.Text
        Mensaje.confirm("Existe mas de el 10% de diferencia entre el Volumen de Recepcion y el Volumen Documentado\n\nDesea Continuar?", "hid_f")
    Else
        AgregarDocumento()
    End If
End Sub

''' <summary>
''' Adds one 'DD' document row, recounts the documents of the reception and writes a log entry. All
''' three steps share one transaction, so a failing step rolls back the earlier ones.
''' </summary>
Protected Sub AgregarDocumento()
    Dim Cmd As SqlCommand
    Dim Conn As SqlConnection = Nothing
    Dim ConnectionString As String
    Dim Dr As SqlDataReader = Nothing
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

    ' Obtiene datos de la Recepcion Actual
    Try
        ' An empty folio is taken as the sign that the form values were lost, so the copies saved
        ' in the session before the confirmation are put back into the controls.
        If CFolioDocumento.Text = "" Then
            CTerminalAlmacenamiento.Text = CStr(Session("AR_TerminalAlmacenamiento"))
            CTipoDocumento.SelectedIndex = CTipoDocumento.Items.IndexOf(CTipoDocumento.Items.FindByValue(CStr(Session("AR_TipoDocumento"))))
            CFechaDocumento.Text = CStr(Session("AR_FechaDocumento"))
            CFolioDocumento.Text = CStr(Session("AR_FolioDocumento"))
            CVolumenDocumentado.Text = CStr(Session("AR_VolumenDocumentado"))
            CClaveVehiculo.Text = CStr(Session("AR_ClaveVehiculo"))
        End If
        ' Set DateFormat dmy makes SQL Server read the FechaDocumento text day first. The new row
        ' is linked to the reception through NumRelacion and starts with Enviado = 1.
        strSelect = "Set DateFormat dmy Insert Into TRecepcion (NumEs, TerminalAlmacenamiento, TipoDocumento, FechaDocumento, FolioDocumento, VolumenDocumentado, ClaveVehiculo, TipoRegistro, NumRelacion, Enviado)" & _
            " Values (@NumEs, @TerminalAlmacenamiento, @TipoDocumento, @FechaDocumento, @FolioDocumento, @VolumenDocumentado, @ClaveVehiculo, 'DD', @NumRelacion, 1)"
        Cmd.CommandText = strSelect
        Cmd.Parameters.Clear()
        Cmd.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
        Cmd.Parameters.AddWithValue("@TerminalAlmacenamiento", CTerminalAlmacenamiento.Text)
        Cmd.Parameters.AddWithValue("@TipoDocumento", CTipoDocumento.SelectedItem.Value.ToString)
        Cmd.Parameters.AddWithValue("@FechaDocumento", CFechaDocumento.Text)
        Cmd.Parameters.AddWithValue("@FolioDocumento", CFolioDocumento.Text)
        Cmd.Parameters.AddWithValue("@VolumenDocumentado", CVolumenDocumentado.Text)
        Cmd.Parameters.AddWithValue("@ClaveVehiculo", CClaveVehiculo.Text)
        Cmd.Parameters.AddWithValue("@NumRelacion", LNumRecepcion.Text)
        Cmd.ExecuteNonQuery()
    Catch
        Transaccion.Rollback()
        Conn.Close()
        Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSelect))
    End Try

    'Actualiza TRecepcion para establecer el numero de documentos
    Try
        ' Each 'DD' row of the reception gets NumDocumentos set to the count of 'DD' rows with the
        ' same NumRelacion. The count includes the row just inserted, because it runs in the same
        ' transaction.
        strSelect = "Update TRecepcion Set NumDocumentos = (Select Count(*) From TRecepcion as TR1 Where TR1.TipoRegistro = 'DD' and TR1.NumRelacion = TRecepcion.NumRelacion) " & _
        " Where NumRelacion =  @NumRelacion and TipoRegistro = 'DD' and NumEs = @NumEs"
        Cmd.CommandText = strSelect
        Cmd.Parameters.Clear()
        Cmd.Parameters.AddWithValue("@NumRelacion", CNumRecepcion.Text)
        Cmd.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
        Cmd.ExecuteNonQuery()
    Catch
        Transaccion.Rollback()
        Conn.Close()
        Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=error=" + encripta.QuitarCambioDeLinea(Err.Description, strSelect))
    End Try

    Try
        ' Records the user, station and reception under a fixed description, inside the same
        ' transaction as the insert.
        strSelect = "Insert Into TBitacoraCoves (NumUsuarioCoves, NumEs, NumRecepcion, Descripcion) " & _
                         "Values (@NumUsuarioCoves, @NumEs, @NumRecepcion, 'Modificacion de Recepcion')"
        Cmd.CommandText = strSelect
        Cmd.Parameters.Clear()
        Cmd.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES").ToString)
        Cmd.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
        Cmd.Parameters.AddWithValue("@NumRecepcion", CNumRecepcion.Text)
        Cmd.ExecuteNonQuery()
    Catch
        Transaccion.Rollback()
        Conn.Close()
        Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSelect))
    End Try

    Try
        ' The commit is reached only after all three statements succeeded; Finally closes the
        ' connection either way.
        Transaccion.Commit()
    Catch
        Transaccion.Rollback()
        Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSelect))
    Finally
        Conn.Close()
    End Try

    ' Both grids are rebound, so the totals used by the next tolerance check include the new row.
    DoDataBindRecepciones()
    DoDataBindDocumentos()

    ' The type and date fields are left as they are, so several documents of the same kind can be
    ' entered one after another.
    CTerminalAlmacenamiento.Text = ""
    CFolioDocumento.Text = ""
    CVolumenDocumentado.Text = ""
    CClaveVehiculo.Text = ""

End Sub

''' <summary>
''' Marks every 'DD' row of the shown reception with Enviado = 1 in one transaction, then goes back
''' to the reception list.
''' </summary>
Protected Sub MarcarListoParaEnviar()
    Dim Cmd As SqlCommand
    Dim Conn As SqlConnection = Nothing
    Dim ConnectionString As String
    Dim Dr As SqlDataReader = Nothing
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
        strSelect = "Update TRecepcion Set Enviado = 1 Where NumRelacion = @NumRelacion and TipoRegistro = 'DD' and NumEs = @NumEs"
        Cmd.CommandText = strSelect
        Cmd.Parameters.Clear()
        Cmd.Parameters.AddWithValue("@NumRelacion", LNumRecepcion.Text)
        Cmd.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
        Cmd.ExecuteNonQuery()
    Catch
        Transaccion.Rollback()
        Conn.Close()
        Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSelect))
    End Try

    Try
        Transaccion.Commit()
    Catch
        Transaccion.Rollback()
        Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSelect))
    Finally
        Conn.Close()
    End Try

    Response.Redirect("/covesR/tanques/adminrecepciones/admin_recep.aspx")

End Sub

#End Region

#Region " Botones "

''' <summary>
''' If a volume is still typed in, it is checked and added as in BtnAgregarDocumento_Click before
''' the page leaves. An empty volume field goes straight to the list with the finish message.
''' </summary>
Private Sub BtnFinalizarDocumentacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFinalizarDocumentacion.Click
    Dim PasaSuma As Boolean = True
    If CVolumenDocumentado.Text <> "" Then
        Dim TotalVolumenDocumento As Double
        Dim loop1 As Int32
        Dim TotalVolumenRecepcion As Double
        TotalVolumenRecepcion = CDbl(LVolumenRecepcion.Text)
        For loop1 = 0 To DatosDocumentos.Items.Count - 1
            TotalVolumenDocumento = TotalVolumenDocumento + CDbl(DatosDocumentos.Items(loop1).Cells(4).Text)
        Next
        TotalVolumenDocumento += CDbl(CVolumenDocumentado.Text)
        Dim vDif As Double = Math.Abs(CDbl(TotalVolumenDocumento - TotalVolumenRecepcion))
        ' Outside the tolerance, PasaSuma turns false, so the redirect is held back until the user
        ' confirms. The add then happens on the postback through Confirm.
        If vDif > TotalVolumenRecepcion * 0.1 Then
            PasaSuma = False
            Session("Operacion") = "AGREGA"
            hdnOperacion.Value = "AGREGA"
            Mensaje.confirm("Existe mas de el 10% de diferencia entre el Volumen de Recepcion y el Volumen Documentado\n\nDesea Continuar?", "hid_f")
        Else
            AgregarDocumento()
        End If
    End If
    If PasaSuma Then
        Session("mensaje1") = "Se Finalizo de Capturar esta Recepcion"
        Response.Redirect("/covesR/tanques/adminrecepciones/admin_recep.aspx?mensaje=1")
    End If
End Sub

''' <summary>
''' The ninth cell holds the row's NumRecepcion. A "0" there makes the delete button do nothing;
''' otherwise the number is kept in CNumRecepcionBorrar until the user confirms.
''' </summary>
Private Sub DatosDocumentos_DeleteCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosDocumentos.DeleteCommand
    If e.Item.Cells(8).Text <> "0" Then
        CNumRecepcionBorrar.Text = e.Item.Cells(8).Text
        Session("Operacion") = "0"
        Mensaje.confirm("Esta Seguro de Eliminar este Detalle de Documento?", "hid_f")
    End If
End Sub

''' <summary>
''' Finishes a confirmed action. "AGREGA" runs AgregarDocumento; any other value deletes the row
''' whose number was kept in CNumRecepcionBorrar and logs the deletion, in one transaction.
''' </summary>
Protected Sub Confirm(ByVal Operacion As String)
    If Operacion = "AGREGA" Then
        AgregarDocumento()
    Else
        Dim Cmd As SqlCommand
        Dim Conn As SqlConnection = Nothing
        Dim ConnectionString As String
        Dim Dr As SqlDataReader = Nothing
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
            ' The delete matches one row by its own NumRecepcion and station, not by NumRelacion,
            ' so only the chosen document row is removed.
            strSelect = "Delete TRecepcion Where NumRecepcion = @NumRecepcion and NumEs = @NumEs"
            Cmd.CommandText = strSelect
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumRecepcion", CNumRecepcionBorrar.Text.ToString)
            Cmd.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
            Cmd.ExecuteNonQuery()
        Catch
            Transaccion.Rollback()
            Conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSelect))
        End Try

        Try
            strSelect = "Insert Into TBitacoraCoves (NumUsuarioCoves, NumEs, NumRecepcion, Descripcion) " & _
                             "Values (@NumUsuarioCoves, @NumEs, @NumRecepcion, 'Eliminacion de Detalles de Documentos')"
            Cmd.CommandText = strSelect
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES").ToString)
            Cmd.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
            Cmd.Parameters.AddWithValue("@NumRecepcion", CNumRecepcionBorrar.Text.ToString)
            Cmd.ExecuteNonQuery()
        Catch
            Transaccion.Rollback()
            Conn.Close()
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

        ' Only the documents grid is rebound here; the reception grid is left as it was.
        DoDataBindDocumentos()
    End If
End Sub

#End Region

End Class
