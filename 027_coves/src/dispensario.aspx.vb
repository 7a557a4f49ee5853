Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient
Partial Class dispensario
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Runs on every request before any button or grid handler: an optional sign-in from request
    ''' fields, then the session and privilege checks. On the first request it loads the dispensary
    ''' and its loading positions. On a postback it only carries out a position deletion confirmed
    ''' through the hid_f field, so each redirect issued here stops the later handlers from running.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        Session("Action") = "/covesR/gasolinera/configdispensarios/dispensario.aspx?algo=0"

        ' With Bandera=1 the nickname, password and station in the request are checked by
        ' AccesoCoves, and the resulting user number and nickname are stored in session, so a link
        ' can sign in and open this page in one step.
        If Request("Bandera") = "1" Then
            Dim Usuario As New AccesoCoves

            Usuario.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), Request("NumEs"))

            Session("Usuario_COVES") = Usuario.NumUsuarioCOVES
            Session("SobreNombre") = Usuario.SobreNombre
            Session("NumEs") = Request("NumEs")
            LUsuario.Text = Session("SobreNombre")
        End If

        ' A request whose session user number is not numeric returns to the main page with
        ' session=1; Response.Redirect ends the response, so nothing below runs for it.
        If Not IsNumeric(Session("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If
        LUsuario.Text = Session("SobreNombre")


        'BUSCA PERMISO A USUARIO
        Dim PermisoB As New AccesoCoves

        ' Privilege 91 decides access: 0 goes to the error page with the current Err.Description,
        ' -1 stores three messages in session for the main page (mensaje=1), and 1 or any other
        ' value continues.
        Select Case PermisoB.Permiso(Application("Conexion"), Session("Usuario_COVES"), 91)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Alta Posicion de Carga"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Response.Redirect("/covesR/coves.aspx?mensaje=1")
            Case 1
        End Select

        ' This connection is opened on every request, but only the first request uses it; a
        ' postback closes it right away in the Else branch.
        Dim ConMaster As SqlConnection = Nothing
        Dim CmdMaster As New SqlCommand
        Dim DrMaster As SqlDataReader = Nothing
        Dim Cadena As String
        Dim Conexion As String

        Cadena = ""
        Conexion = Application("Conexion")

        Try
            ConMaster = New SqlConnection(Conexion)
            ConMaster.Open()
            CmdMaster.Connection = ConMaster
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        If Not Page.IsPostBack Then
            ' CNumDispensarioAnt and CNumEs keep the key of the row being edited across postbacks,
            ' so the user can change CNumDispensario without losing the row the update must
            ' target.
            CNumDispensarioAnt.Text = Request("NumDispensario")
            CNumEs.Text = Request("NumEs")

            Try
                ' The type list is bound before the dispensary row is read, so the stored TipoDisp
                ' can be selected in it; a failure here is ignored and leaves the list empty.
                Cadena = "Select * From TTipoDisp Order by Descripcion "
                CmdMaster.CommandText = Cadena
                DrMaster = CmdMaster.ExecuteReader()
                CTipoDisp.DataSource = DrMaster
                CTipoDisp.DataBind()
            Catch ex As Exception

            Finally
                If DrMaster IsNot Nothing Then DrMaster.Close()
            End Try
            Try
                ' CInt turns a non-numeric query value into an exception, which the Catch sends to
                ' the error page with this SQL text.
                Cadena = "Select NumDispensario, NumEs, Descripcion, DireccionIP, MAC, TipoDisp " & _
                         "From TDispensarios " & _
                         "Where NumDispensario = " & CInt(CNumDispensarioAnt.Text) & " and NumEs = " & CInt(CNumEs.Text)
                CmdMaster.CommandText = Cadena
                DrMaster = CmdMaster.ExecuteReader()
                ' Only the first row is used; if none matches, reading its fields throws and the
                ' Catch sends the user to the error page.
                DrMaster.Read()
                CNumDispensario.Text = Trim(DrMaster("NumDispensario"))
                LNumEs.Text = Trim(DrMaster("NumEs"))
                CDescripcion.Text = Trim(DrMaster("Descripcion"))
                CDireccionIP.Text = Trim(DrMaster("DireccionIP"))
                CMAC.Text = Trim(DrMaster("Mac"))
                ' FindByValue returns Nothing when no item has the stored type, and
                ' IndexOf(Nothing) gives -1, so then no type is selected.
                CTipoDisp.SelectedIndex = CTipoDisp.Items.IndexOf(CTipoDisp.Items.FindByValue(DrMaster("TipoDisp")))
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + QuitarCambioDeLinea(Err.Description, Cadena))
            Finally
                If DrMaster IsNot Nothing Then DrMaster.Close()
                ' The shared connection is closed here, so the position grid below is filled
                ' through DoDataBind's own connection.
                ConMaster.Close()
            End Try
            Try

                ' Impresora looks up the printer description for each position within the same
                ' station, and Mangueras joins the three hose numbers as text with commas.
                Cadena = "Select NumPosCarga, NumDispensario, NumEs, Descripcion, Producto1, Producto2, Producto3, " & _
                         "NumManguera1, NumManguera2, NumManguera3, FechaMov, " & _
                         "Impresora=(Select Descripcion From TImpresoras " & _
                         "Where NumImpresora = TPoscarga.NumImpresora and NumEs = TPosCarga.NumEs), " & _
                         "Mangueras=Str(NumManguera1)+', '+Str(NumManguera2)+', '+Str(NumManguera3) " & _
                         " From TPosCarga " & _
                         "Where NumDispensario = " & CInt(CNumDispensarioAnt.Text) & " and NumEs = " & CInt(CNumEs.Text) & " Order by NumPosCarga"

                DoDataBind(Cadena)
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=165" + "&ref=Numero de Empresa: " + i.ToString + "&error=" + QuitarCambioDeLinea(Err.Description, Cadena))
            End Try
        Else
            ConMaster.Close()
            ' hid_f is the field name passed to Mensaje.confirm in DatosPosCarga_DeleteCommand;
            ' when it posts back as 1, the deletion runs here, before the button handlers.
            If Request.Form("hid_f") = "1" Then
                'Eliminar Registro
                Request.Form("hid_f").Replace("1", "0")
                EliminaPosicion()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Fills DatosPosCarga from the given query through a DataSet table named TPosCarga, then walks
    ''' the rendered rows. Cells are addressed by position, so reordering the grid's columns changes
    ''' both the date that is read and the cell that is cleared.
    ''' </summary>
    Protected Sub DoDataBind(ByVal Sql As String)

        Dim Conexion As String
        Dim Con As SqlConnection = Nothing
        Dim DaEmpresa As SqlDataAdapter
        Dim DsEmpresa As DataSet
        Conexion = Application("Conexion")

        Try
            Con = New SqlConnection(Conexion)
            Con.Open()
        Catch ex As Exception
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            DaEmpresa = New SqlDataAdapter(Sql, Con)
            DsEmpresa = New DataSet()
            DaEmpresa.Fill(DsEmpresa, "TPosCarga")
            DatosPosCarga.DataSource = DsEmpresa.Tables("TPosCarga").DefaultView
            DatosPosCarga.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Con.Close()
        End Try
        Dim IndexMasterDataGrid As Integer
        For IndexMasterDataGrid = 0 To DatosPosCarga.Items.Count - 1
            ' Cell 14 is parsed with CDate, and cell 6 is blanked when that date falls within the
            ' last month. For example, on March 15 a date of March 1 is later than February 15, so
            ' the cell is cleared, while February 1 keeps it.
            If CDate(DatosPosCarga.Items(IndexMasterDataGrid).Cells(14).Text) > DateAdd(Microsoft.VisualBasic.DateInterval.Month, -1, Now) Then
                DatosPosCarga.Items(IndexMasterDataGrid).Cells(6).Text = ""

            End If
        Next

    End Sub

    ''' <summary>
    ''' Updates the dispensary and writes a log entry in one transaction, then returns to the
    ''' dispensary list. Any failure rolls back and redirects to the error page, which ends the
    ''' request before the later steps.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim Con As SqlConnection = Nothing
        Dim Cmd As New SqlCommand
        Dim Dr As SqlDataReader = Nothing
        Dim Sql As String = ""
        Dim Conexion As String = Application("Conexion")
        Dim Trans As SqlTransaction = Nothing


        Try
            Con = New SqlConnection(Conexion)
            Con.Open()
            Trans = Con.BeginTransaction
            Cmd.Connection = Con
            Cmd.Transaction = Trans
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' An empty IP is replaced with a single space, so DireccionIP is never stored as an empty
        ' string.
        If CDireccionIP.Text = "" Then
            CDireccionIP.Text = " "
        End If

        Try
            ' The row is found by the previous number, so this statement can also renumber the
            ' dispensary. Text fields go in as parameters, while numeric fields are passed through
            ' CInt, which throws on non-numeric input and reaches the rollback.
            Sql = "Update TDispensarios " & _
                  "Set " & _
                  "NumDispensario = " & CInt(CNumDispensario.Text) & ", " & _
                  "Descripcion = @Descripcion, " & _
                  "DireccionIP = @DireccionIP, " & _
                  "Mac = @Mac, " & _
                  "TipoDisp = " & CInt(CTipoDisp.SelectedItem.Value) & " " & _
                  "Where NumDispensario = " & CInt(CNumDispensarioAnt.Text) & " and NumEs = " & CInt(CNumEs.Text)

            Cmd.CommandText = Sql
            ' These parameters stay on Cmd, and the log insert below reuses the same command
            ' without placeholders.
            Cmd.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            Cmd.Parameters.AddWithValue("@DireccionIP", CDireccionIP.Text)
            Cmd.Parameters.AddWithValue("@Mac", CMAC.Text)
            Cmd.ExecuteNonQuery()
        Catch
            Trans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            ' The log row records the user, the station and the previous dispensary number, even
            ' when the update has changed the number.
            Sql = "Insert Into TBitacoraCoves " & _
                  "(NumUsuarioCoves, NumEs, NumDispensario, Descripcion) " & _
                  "Values (" + Session("Usuario_Coves").ToString + ", " & CInt(CNumEs.Text) & ", " & CInt(CNumDispensarioAnt.Text) & ",'Modif de Dispensario')"
            Cmd.CommandText = Sql
            Cmd.ExecuteNonQuery()

        Catch
            Trans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Try
            ' The commit is reached only when both statements succeeded, because each earlier
            ' failure redirects out of the method.
            Trans.Commit()
        Catch
            Trans.Rollback()
            Response.Redirect(Application("PaginaError") + "?err=145&error=" + QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Con.Close()
        End Try


        Response.Redirect("/covesR/gasolinera/configdispensarios/listar_dispensarios.aspx")
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/covesR/gasolinera/configdispensarios/listar_dispensarios.aspx")
    End Sub


    ''' <summary>
    ''' Opens the position editor with the position number from cell 2. The test on cell 0 compares
    ''' strings, so "5" and "10" pass while an empty cell does not.
    ''' </summary>
    Private Sub DatosPosCarga_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosPosCarga.EditCommand
        If e.Item.Cells(0).Text > "0" Then
            Response.Redirect("/covesR/gasolinera/configdispensarios/poscarga.aspx?NumEs=" + LNumEs.Text + "&NumDispensario=" + CNumDispensarioAnt.Text + "&NumPosCarga=" + e.Item.Cells(2).Text)
        End If
    End Sub


    ''' <summary>
    ''' The station (cell 0) and position (cell 2) are saved in controls because the deletion itself
    ''' runs on the next postback, after the user confirms. The confirm text quotes cell 4.
    ''' </summary>
    Private Sub DatosPosCarga_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosPosCarga.DeleteCommand
        If e.Item.Cells(2).Text > "0" Then
            CNumEs.Text = e.Item.Cells(0).Text
            CNumPosCarga.Text = e.Item.Cells(2).Text
            Mensaje.confirm("Esta seguro que desea eliminar la Posicion de Carga " & Trim(e.Item.Cells(4).Text), "hid_f")
        End If
    End Sub


    ''' <summary>
    ''' Deletes one loading position and logs it in a transaction named BajaEmpresa. It then reloads
    ''' this page with the dispensary key, so the grid is filled again through the first-request
    ''' path.
    ''' </summary>
    Protected Sub EliminaPosicion()

        Dim Con As SqlConnection = Nothing
        Dim Cmd As New SqlCommand
        Dim Trans As SqlTransaction = Nothing
        Dim Conexion As String = Application("Conexion")
        Dim Dr As SqlDataReader = Nothing
        Dim Cadena As String = ""

        Try
            Con = New SqlConnection(Conexion)
            Con.Open()
            Trans = Con.BeginTransaction("BajaEmpresa")
            Cmd.Connection = Con
            Cmd.Transaction = Trans
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' The key combines CNumPosCarga and CNumEs, set by DatosPosCarga_DeleteCommand, with
            ' CNumDispensarioAnt, set on the first load.
            Cadena = "Delete From TPosCarga Where NumPosCarga = " & CInt(CNumPosCarga.Text) & " and NumDispensario = " & CInt(CNumDispensarioAnt.Text) & _
                     " and NumEs = " & CInt(CNumEs.Text)
            Cmd.CommandText = Cadena
            Cmd.ExecuteNonQuery()
        Catch
            Trans.Rollback()
            ' On a failed delete the error page gets code 200 and the position number.
            Response.Redirect(Application("PaginaError") + "?back=-2&err=200&ref=" + CNumPosCarga.Text.ToString)
        End Try

        Try
            Cadena = "Insert Into TBitacoraCoves " & _
                    "(NumUsuarioCoves, NumEs, NumDispensario, NumPosCarga, Descripcion) " & _
                    "Values (" + Session("Usuario_Coves").ToString + ", " & CInt(CNumEs.Text) & ", " & CInt(CNumDispensarioAnt.Text) & _
                    ", " & CInt(CNumPosCarga.Text) & ",'Baja de Pos Carga')"
            Cmd.CommandText = Cadena
            Cmd.ExecuteNonQuery()
        Catch
            Trans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=118&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, Cadena))
        End Try
        'Commit
        Try
            ' The delete becomes permanent only if the log insert also succeeded; every error path
            ' rolls back before redirecting.
            Trans.Commit()
        Catch
            Trans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=220&ref=" + CNumPosCarga.Text.ToString & "&error=" + QuitarCambioDeLinea(Err.Description, Cadena))
        Finally
            Con.Close()
        End Try

        ' The redirect is a new GET request, so Page_Load rebinds the grid without the deleted
        ' position.
        Response.Redirect("/covesR/gasolinera/configdispensarios/dispensario.aspx" & "?NumDispensario=" + CNumDispensarioAnt.Text + "&NumEs=" + CNumEs.Text)

    End Sub


    ''' <summary>
    ''' The new position is tied to the stored dispensary number and to the station shown in LNumEs,
    ''' which was read from the database row.
    ''' </summary>
    Private Sub BtnAlta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAlta.Click
        Response.Redirect("/covesR/gasolinera/configdispensarios/alta_poscarga.aspx" & "?NumDispensario=" + CNumDispensarioAnt.Text + "&NumEs=" + LNumEs.Text)
    End Sub

End Class
