' Lists the printer rows of TImpresoras in the DatosImpresora grid, sends the user to other pages
' to edit or add a printer, and deletes printers on this page. Page_Load can sign the user in from
' request values, then checks that the session holds a numeric user number and that the user has
' permission. On first load it binds the grid. Deletion takes two requests:
' DatosImpresora_DeleteCommand saves the row keys in CNumImpresora and CNumEs and asks for
' confirmation, and a later postback with hid_f = "1" runs EliminarImpresora. The session holds
' the user number, nickname, station number and the list query that these requests share.
Imports System
Imports System.Drawing.Color
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient

Partial Public Class listar_impresoras
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'NO la modifique con el editor de código.
        '
        InitializeComponent()
    End Sub
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Introducir aquí el código de usuario para inicializar la página
        Session("Action") = "/covesR/gasolinera/impresoras/listar_impresoras.aspx?algo=0"
        ' When Bandera is "1", the nickname, password and station number come in the request and
        ' are validated; the user number and nickname that result are stored in session for later
        ' requests.
        If Request("Bandera") = "1" Then
            Dim objAcceso As New AccesoCoves
            objAcceso.ValidarUsuarioCOVES(CStr(Application("Conexion")), CStr(Request("CSobreNombre")), CStr(Request("CClave")), CInt(Request("NumEs")))
            Session("Usuario_COVES") = objAcceso.NumUsuarioCOVES
            Session("SobreNombre") = objAcceso.SobreNombre
            Session("NumEs") = Request("NumEs")
            LUsuario.Text = Session("SobreNombre")
        End If
        ' Requests with no numeric user number in session go to the main page; by default
        ' Response.Redirect ends the request, so the code below does not run.
        If Not IsNumeric(Session("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If
        LUsuario.Text = Session("SobreNombre")
        Dim obj_acceso As New AccesoCoves
        ' Permiso is checked for option 91; 0 goes to the error page, -1 goes to the main page
        ' with a denial message, and 1 or any other value continues.
        Select Case obj_acceso.Permiso(CStr(Application("Conexion")), CInt(Session("Usuario_COVES")), 91)
            Case 0 'error en la entrat
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'sin permiso
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Alta Posicion de Carga"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Response.Redirect("/covesR/coves.aspx?mensaje=1")
            Case 1 'permiso para esta opcion
        End Select
        ' The query skips NumImpresora 0 and is stored in Session("Sql") so that EliminarImpresora
        ' can rebind the same list after a delete.
        If Not Page.IsPostBack Then
            Dim Sql As String
            Sql = ""
            Sql = "Select NumImpresora, NumEs, Descripcion, NombreODireccion, Mac From TImpresoras Where NumImpresora > 0 " & _
            " Order By NumEs, NumImpresora "
            Session("Sql") = Sql
            DoDataBind(Sql)
        ElseIf Request.Form("hid_f") = "1" Then
            Request.Form("hid_f").Replace("1", "0")
            ' This is the confirmed delete requested by DatosImpresora_DeleteCommand; the keys
            ' come from CNumImpresora and CNumEs, which were filled on that earlier postback.
            EliminarImpresora()
        End If
    End Sub

    ''' <summary>
    ''' Fills a DataSet table named "TImpresoras" from the given query and binds the grid to its
    ''' default view; a connection failure redirects with the database and server names, and a query
    ''' failure redirects with the SQL text.
    ''' </summary>
    Protected Sub DoDataBind(ByVal Sql As String)
        Dim da As SqlDataAdapter
        Dim Cn As SqlConnection = Nothing
        Dim ds As DataSet
        Dim Conexion As String

        Conexion = Application("Conexion")
        Try
            Cn = New SqlConnection(Conexion)
            Cn.Open()

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            da = New SqlDataAdapter(Sql, Cn)
            ds = New DataSet
            da.Fill(ds, "TImpresoras")
            DatosImpresora.DataSource = ds.Tables("TImpresoras").DefaultView
            DatosImpresora.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Cn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads cell 0 as the printer number and cell 1 as the station number, and passes both to the
    ''' edit page.
    ''' </summary>
    Private Sub DatosImpresora_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosImpresora.EditCommand
        'Aquí hay que introducir el código de evento asociado a los clics de comando.
        'Por ejemplo, para los elementos de Ordenar las columnas, el botón Insertar...
        If e.Item.Cells(0).Text > "0" Then
            Response.Redirect("/covesR/gasolinera/impresoras/impresora.aspx?NumImpresora=" & e.Item.Cells(0).Text & "&NumEs=" & e.Item.Cells(1).Text)
        End If
    End Sub

    ''' <summary>
    ''' Deletes nothing yet; it keeps the keys in page controls and asks for confirmation using the
    ''' description in cell 2 and the form field hid_f.
    ''' </summary>
    Private Sub DatosImpresora_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosImpresora.DeleteCommand
        If e.Item.Cells(0).Text > "0" Then
            CNumEs.Text = e.Item.Cells(1).Text
            CNumImpresora.Text = e.Item.Cells(0).Text

            Mensaje.confirm("Esta seguro que desea eliminar la Impresora " & Trim(e.Item.Cells(2).Text), "hid_f")
        End If
    End Sub
    ''' <summary>
    ''' The delete and its log entry run on one command inside one transaction; a failure at any
    ''' step rolls back, closes the connection and redirects with its own err value (200, 118 or
    ''' 220).
    ''' </summary>
    Protected Sub EliminarImpresora()
        Dim Cn As SqlConnection = Nothing
        Dim cm As New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim Sql As String = "", Conexion As String
        Dim tran As SqlTransaction = Nothing
        Conexion = Application("Conexion")
        Try
            Cn = New SqlConnection(Conexion)
            Cn.Open()
            tran = Cn.BeginTransaction("BajaEmpresa")

            cm.Connection = Cn
            cm.Transaction = tran
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Sql = "Delete From TImpresoras Where NumImpresora = @NumImpresora and NumEs = @NumEs"
            cm.CommandText = Sql
            cm.Parameters.Clear()
            ' Both keys are sent as parameters taken from the controls that
            ' DatosImpresora_DeleteCommand filled.
            cm.Parameters.AddWithValue("@NumImpresora", CNumImpresora.Text.ToString())
            cm.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            cm.ExecuteNonQuery()
        Catch
            tran.Rollback()
            Cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=200&ref=" + CNumImpresora.Text.ToString())
        End Try

        Try
            ' The log row records the session user, the station, the printer and a fixed
            ' description.
            Sql = "Insert Into TBitacoraCoves (NumUsuarioCoves, NumEs, NumImpresora, Descripcion) " & _
            "Values (@NumUsuarioCoves, @NumEs, @NumImpresora,'Baja de Impresora')"
            cm.CommandText = Sql
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_Coves").ToString())
            cm.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            cm.Parameters.AddWithValue("@NumImpresora", CNumImpresora.Text.ToString())
            cm.ExecuteNonQuery()
        Catch
            tran.Rollback()
            Cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=118&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            ' The commit comes only after both statements succeed, so the delete is kept only
            ' together with its log row.
            tran.Commit()
        Catch
            tran.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=220&ref=" + CNumImpresora.Text.ToString() + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Cn.Close()
        End Try
        ' Rebinding with the saved query shows the list without the deleted row.
        DoDataBind(Session("Sql"))
    End Sub

    ''' <summary>
    ''' Adding a printer is done on a separate page.
    ''' </summary>
    Private Sub BtnAlta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAlta.Click
        Response.Redirect("/covesR/gasolinera/impresoras/alta_impresora.aspx")
    End Sub

End Class
