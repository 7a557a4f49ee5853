' Runs a settings page for a service station: it signs a user in or checks the session, requires
' permission 91, and then lets the user edit three sets of values. Two DataGrids edit rows of
' TConfiguracion and TConfiguracionFE, and a third edits one-character flags taken from the
' OpcionesEstacion string of TEstaciones. Page_Load fills CNumEs and the station labels on the
' first request, before any grid is bound. Every update handler writes the new value, records a
' TBitacoraCoves log row with the same connection and rebinds its grid. The hidden text boxes
' CNumEs and COpciones carry the station number and the raw flag string across postbacks for the
' update handlers.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls


Public Class gasolinera_estaciondeservicio_configuracion
    Inherits System.Web.UI.Page

    Protected WithEvents Titulo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CNumEs As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Holds the full OpcionesEstacion string as last read. DatosOpciones_UpdateCommand splices one
    ''' character into this text rather than re-reading it from the database.
    ''' </summary>
    Protected WithEvents COpciones As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LRazonSocialEs As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LSiglasEs As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LRFCEs As Global.System.Web.UI.WebControls.Label
    Protected WithEvents DatosConfiguracion As Global.System.Web.UI.WebControls.DataGrid
    Protected WithEvents pnlConfiguracion As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents DatosConfiguracionFE As Global.System.Web.UI.WebControls.DataGrid
    Protected WithEvents pnlConfiguracionFE As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents DatosOpciones As Global.System.Web.UI.WebControls.DataGrid
    Protected WithEvents pnlOpciones As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm


#Region " Codigo generado por el Diseñador de Web Forms "

    ''' <summary>
    ''' Typed accessor that returns the request's profile as DefaultProfile.
    ''' </summary>
    Protected Shadows ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property
    ''' <summary>
    ''' Typed accessor that returns the running application object as the site's global_asax class.
    ''' </summary>
    Protected Shadows ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return CType(Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property



#End Region

    ''' <summary>
    ''' Authenticates or validates the session, checks the permission, and on the first request
    ''' loads the station header and binds all three grids. On postbacks only the session and
    ''' permission checks run, and the text boxes keep their values from view state.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Set on every request, before any redirect below can happen.
        Session("Action") = "/covesR/gasolinera/estaciondeservicio/estacionservicio.aspx?algo=0"

        ' Bandera=1 means the credentials arrive in the request. AccesoCoves validates them, and
        ' the resulting user number and nickname are stored in the session for later requests.
        If Request("Bandera") = "1" Then
            Dim Acceder As AccesoCoves = New AccesoCoves
            Acceder.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), Request("NumEs"))
            Session("Usuario_COVES") = Acceder.NumUsuarioCOVES
            Session("SobreNombre") = Acceder.SobreNombre
            Session("NumEs") = Request("NumEs")
            LUsuario.Text = Session("SobreNombre")
        End If

        ' A missing or non-numeric user number sends the user back to the login page.
        ' Response.Redirect ends the request here, so nothing below runs.
        If IsNumeric(Session("Usuario_COVES")) = False Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If
        LUsuario.Text = Session("SobreNombre")

        Dim A As AccesoCoves
        A = New AccesoCoves
        ' Permiso returns 0 on a database error, which goes to the error page with the current Err
        ' description. It returns -1 when the user lacks permission, which sets three messages and
        ' redirects. A result of 1, or any value not listed, continues to the page logic.
        Select Case A.Permiso(Application("Conexion"), Session("Usuario_COVES"), 91)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Configuracion Especial"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Response.Redirect("/covesR/coves.aspx?mensaje=1")
            Case 1

        End Select

        ' Loads data only on the first GET. Rebinding on every postback would discard a grid's
        ' edit state before its Edit, Cancel or Update event runs.
        If Not Page.IsPostBack Then

            Dim Conn As SqlConnection = Nothing
            Dim Cmd As SqlCommand = New SqlCommand
            Dim Dr As SqlDataReader = Nothing
            Dim SQL As String = ""
            Dim Conexion As String = Application("Conexion")

            Try
                Conn = New SqlConnection(Conexion)
                Conn.Open()
                Cmd.Connection = Conn
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                ' Takes the first row the reader returns among stations with NumEs > 0 and shows
                ' that station's header.
                SQL = "Select * From TEstaciones Where NumEs > 0 "
                Cmd.CommandText = SQL
                Dr = Cmd.ExecuteReader
                Dr.Read()
                CNumEs.Text = Dr("NumEs")
                LRazonSocialEs.Text = Dr("RazonSocial")
                LRFCEs.Text = Dr("RFC")
                LSiglasEs.Text = Dr("Siglas")
                Dr.Close()
            Catch Exc As Exception
            End Try
            Conn.Close()

            ' Order matters here: the flag grid reads CNumEs, which the station query above has
            ' just filled.
            DoDataBindConfiguracion(False)
            DoDataBindConfiguracionFE(False)
            DoDataBindOpciones(False)
        End If

    End Sub

    Protected Sub DatosConfiguracion_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosConfiguracion.EditCommand
        ' Puts the clicked row into edit mode, which shows its txtValor box, and rebinds so the
        ' template switch takes effect. The Cancel handlers reset the index to -1 the same way.
        DatosConfiguracion.EditItemIndex = e.Item.ItemIndex
        DoDataBindConfiguracion(True)
    End Sub

    Private Sub DatosConfiguracion_CancelCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosConfiguracion.CancelCommand
        DatosConfiguracion.EditItemIndex = -1
        DoDataBindConfiguracion(False)
    End Sub

    Protected Sub DatosConfiguracionFE_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosConfiguracionFE.EditCommand
        DatosConfiguracionFE.EditItemIndex = e.Item.ItemIndex
        DoDataBindConfiguracionFE(True)
    End Sub

    Private Sub DatosConfiguracionFE_CancelCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosConfiguracionFE.CancelCommand
        DatosConfiguracionFE.EditItemIndex = -1
        DoDataBindConfiguracionFE(False)
    End Sub


    Protected Sub DatosOpciones_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosOpciones.EditCommand
        DatosOpciones.EditItemIndex = e.Item.ItemIndex
        DoDataBindOpciones(True)
    End Sub

    Private Sub DatosOpciones_CancelCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosOpciones.CancelCommand
        DatosOpciones.EditItemIndex = -1
        DoDataBindOpciones(False)
    End Sub

    ''' <summary>
    ''' Saves the edited value of one TConfiguracion row and logs the change. Cell 0 must hold the
    ''' numeric ID (CInt fails otherwise), cell 1 holds the variable name, and txtValor is the edit
    ''' template's text box.
    ''' </summary>
    Private Sub DatosConfiguracion_UpdateCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosConfiguracion.UpdateCommand

        Dim Conn As SqlConnection = Nothing
        Dim Cmd As SqlCommand = New SqlCommand
        Dim Q As Integer
        Dim SQL As String
        Dim Conexion As String = Application("Conexion")
        Dim nombre As String
        Dim Valor As String

        SQL = ""

        Q = CInt(e.Item.Cells(0).Text)
        nombre = e.Item.Cells(1).Text.Trim()

        ' The value is trimmed, so leading and trailing spaces are never stored. An empty box
        ' stores an empty string.
        Valor = Trim(CType(e.Item.FindControl("txtValor"), TextBox).Text)

        Try
            Conn = New SqlConnection(Conexion)
            Conn.Open()
            Cmd.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' The ID is an Integer produced by CInt, so only digits reach the concatenated SQL.
            ' The value itself is passed as a parameter.
            SQL = "Update TConfiguracion Set Valor = @Valor Where id = " & Q.ToString
            Cmd.CommandText = SQL
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@Valor", Valor)
            Cmd.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, SQL))
        End Try

        Try
            ' Reuses the open connection for the audit row. For example, variable IVA set to 16
            ' logs "CONFIGURACION : IVA=16" against the user in the session and the station in
            ' CNumEs.
            SQL = "Insert Into TBitacoraCoves (NumUsuarioCoves, NumEs, Descripcion) Values (" &
                                Session("Usuario_Coves").ToString & ",@NumEs,@Descripcion)"
            Cmd.CommandText = SQL
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            Cmd.Parameters.AddWithValue("@Descripcion", "CONFIGURACION : " & nombre & "=" & Valor)
            Cmd.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, SQL))
        Finally
            ' Runs whether or not the log insert succeeds, and is the only place this handler
            ' closes the connection opened above.
            Conn.Close()
            Conn = Nothing
        End Try

        ' Leaves edit mode and rebinds, so the grid shows the trimmed value as stored.
        DatosConfiguracion.EditItemIndex = -1
        DoDataBindConfiguracion(False)

    End Sub

    ''' <summary>
    ''' Same flow as DatosConfiguracion_UpdateCommand but against TConfiguracionFE. Its log
    ''' description is prefixed "CONFIGURACIONFE : ".
    ''' </summary>
    Private Sub DatosConfiguracionFE_UpdateCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosConfiguracionFE.UpdateCommand

        Dim Conn As SqlConnection = Nothing
        Dim Cmd As SqlCommand = New SqlCommand
        Dim Q As Integer
        Dim SQL As String
        Dim Conexion As String = Application("Conexion")
        Dim nombre As String
        Dim Valor As String

        SQL = ""

        Q = CInt(e.Item.Cells(0).Text)
        nombre = e.Item.Cells(1).Text.Trim()

        Valor = Trim(CType(e.Item.FindControl("txtValor"), TextBox).Text)

        Try
            Conn = New SqlConnection(Conexion)
            Conn.Open()
            Cmd.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            SQL = "Update TConfiguracionFE Set Valor = @Valor Where id = " & Q.ToString
            Cmd.CommandText = SQL
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@Valor", Valor)
            Cmd.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, SQL))
        End Try

        Try
            SQL = "Insert Into TBitacoraCoves (NumUsuarioCoves, NumEs, Descripcion) Values (" &
                                Session("Usuario_Coves").ToString & ",@NumEs,@Descripcion)"
            Cmd.CommandText = SQL
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            Cmd.Parameters.AddWithValue("@Descripcion", "CONFIGURACIONFE : " & nombre & "=" & Valor)
            Cmd.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, SQL))
        Finally
            Conn.Close()
            Conn = Nothing
        End Try

        DatosConfiguracionFE.EditItemIndex = -1
        DoDataBindConfiguracionFE(False)

    End Sub

    ''' <summary>
    ''' Replaces a single character of the station's OpcionesEstacion string. Cell 0 holds the
    ''' 1-based position that CreateDataSource assigned as id.
    ''' </summary>
    Private Sub DatosOpciones_UpdateCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosOpciones.UpdateCommand

        Dim Conn As SqlConnection = Nothing
        Dim Cmd As SqlCommand = New SqlCommand
        Dim Q As Integer
        Dim SQL As String
        Dim Conexion As String = Application("Conexion")
        Dim nombre As String
        Dim Valor As String
        Dim ValorTotal As String

        SQL = ""

        Q = CInt(e.Item.Cells(0).Text)
        nombre = e.Item.Cells(1).Text.Trim()

        Valor = Trim(CType(e.Item.FindControl("txtValor"), TextBox).Text)
        ValorTotal = COpciones.Text
        ' Only a single character is accepted. Any other length exits before the database is
        ' touched, and the row stays in edit mode because EditItemIndex is not reset.
        If Valor.Length <> 1 Then
            Exit Sub
        End If

        Try
            Conn = New SqlConnection(Conexion)
            Conn.Open()
            Cmd.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' Rebuilds the string around position Q. For COpciones "0101", Q=3 and Valor "1":
        ' Substring(0,2) gives "01", then "1" is added, then Substring(3,1) gives "1", so the
        ' result is "0111". The length is unchanged.
        ValorTotal = COpciones.Text.Substring(0, Q - 1)
        ValorTotal += Valor
        ValorTotal += COpciones.Text.Substring(Q, COpciones.Text.Length - Q)
        Try
            ' Writes the whole rebuilt string back for the station in CNumEs, so the rest of the
            ' string comes from the copy in COpciones rather than a fresh read.
            SQL = "Update TEstaciones Set OpcionesEstacion = @OpcionesEstacion Where NumEs = @NumEs"
            Cmd.CommandText = SQL
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@OpcionesEstacion", ValorTotal)
            Cmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            Cmd.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, SQL))
        End Try

        Try
            SQL = "Insert Into TBitacoraCoves (NumUsuarioCoves, NumEs, Descripcion) Values (" &
                                Session("Usuario_Coves").ToString & ",@NumEs,@Descripcion)"
            Cmd.CommandText = SQL
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            ' The log records the option label and its new character, for example "OPCIONES
            ' ESTACION : Opcion12=1".
            Cmd.Parameters.AddWithValue("@Descripcion", "OPCIONES ESTACION : " & nombre & "=" & Valor)
            Cmd.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, SQL))
        Finally
            Conn.Close()
            Conn = Nothing
        End Try

        DatosOpciones.EditItemIndex = -1
        DoDataBindOpciones(False)

    End Sub

    ''' <summary>
    ''' Binds only rows with Configurable = 1, ordered by Variable, with Valor trimmed on the
    ''' server. The Editar argument is not read here; edit mode comes from the grid's EditItemIndex.
    ''' </summary>
    Protected Sub DoDataBindConfiguracion(ByVal Editar As Boolean)

        Dim Conn As SqlConnection = Nothing
        Dim Cmd As SqlCommand = New SqlCommand
        Dim SQL As String
        Dim Da As SqlDataAdapter = Nothing
        Dim Ds As DataSet
        Dim Dr As SqlDataReader = Nothing
        Dim Conexion As String = Application("Conexion")

        SQL = ""

        Try
            Conn = New SqlConnection(Conexion)
            Conn.Open()
            Cmd.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            SQL = "Select ID, Variable, Valor = LTrim(RTrim(Valor)) From TConfiguracion Where Configurable = 1 " &
                    " Order by Variable"
            Da = New SqlDataAdapter(SQL, Conn)
            Ds = New DataSet
            ' Fills a disconnected DataSet, so the grid binds after the connection is closed in
            ' Finally.
            Da.Fill(Ds, "TConfiguracion")

            DatosConfiguracion.DataSource = Ds.Tables("TConfiguracion").DefaultView
            DatosConfiguracion.DataBind()

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, SQL))
        Finally
            Conn.Close()
            Conn = Nothing
        End Try

        ' Hides the whole panel when no configurable rows exist, so an empty grid is never shown.
        If DatosConfiguracion.Items.Count = 0 Then
            pnlConfiguracion.Visible = False
        Else
            pnlConfiguracion.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Same as DoDataBindConfiguracion but reads TConfiguracionFE and toggles pnlConfiguracionFE.
    ''' </summary>
    Protected Sub DoDataBindConfiguracionFE(ByVal Editar As Boolean)

        Dim Conn As SqlConnection = Nothing
        Dim Cmd As SqlCommand = New SqlCommand
        Dim SQL As String
        Dim Da As SqlDataAdapter = Nothing
        Dim Ds As DataSet
        Dim Dr As SqlDataReader = Nothing
        Dim Conexion As String = Application("Conexion")

        SQL = ""

        Try
            Conn = New SqlConnection(Conexion)
            Conn.Open()
            Cmd.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            SQL = "Select ID, Variable, Valor = LTrim(RTrim(Valor)) From TConfiguracionFE Where Configurable = 1 " &
                    " Order by Variable"
            Da = New SqlDataAdapter(SQL, Conn)
            Ds = New DataSet
            Da.Fill(Ds, "TConfiguracionFE")

            DatosConfiguracionFE.DataSource = Ds.Tables("TConfiguracionFE").DefaultView
            DatosConfiguracionFE.DataBind()

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, SQL))
        Finally
            Conn.Close()
            Conn = Nothing
        End Try

        If DatosConfiguracionFE.Items.Count = 0 Then
            pnlConfiguracionFE.Visible = False
        Else
            pnlConfiguracionFE.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Reads the flag string of the station in CNumEs, keeps it in COpciones for the update
    ''' handler, and expands it into one grid row per character.
    ''' </summary>
    Protected Sub DoDataBindOpciones(ByVal Editar As Boolean)

        Dim Conn As SqlConnection = Nothing
        Dim Cmd As SqlCommand = New SqlCommand
        Dim SQL As String
        Dim Dr As SqlDataReader = Nothing
        Dim Conexion As String = Application("Conexion")

        SQL = ""

        Try
            Conn = New SqlConnection(Conexion)
            Conn.Open()
            Cmd.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            SQL = "Select OpcionesEstacion From TEstaciones Where NumEs = @NumEs"
            Cmd.CommandText = SQL
            Cmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            Dr = Cmd.ExecuteReader
            ' Only the first matching row is read. A missing row, or a NULL column, makes the Dr
            ' access throw, which goes to the error page.
            Dr.Read()
            COpciones.Text = Dr("OpcionesEstacion")

            DatosOpciones.DataSource = CreateDataSource(COpciones.Text)
            DatosOpciones.DataBind()

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, SQL))
        Finally
            Conn.Close()
            Conn = Nothing
        End Try

        ' An empty OpcionesEstacion string produces no rows, so the panel is hidden.
        If DatosOpciones.Items.Count = 0 Then
            pnlOpciones.Visible = False
        Else
            pnlOpciones.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Turns a flag string into a DataView with columns id, Variable and Valor. The view is one row
    ''' per character, with id counting from 1 so that it matches the Substring arithmetic in
    ''' DatosOpciones_UpdateCommand.
    ''' </summary>
    Protected Function CreateDataSource(ByVal Opciones As String) As ICollection

        Dim datos As DataTable = New DataTable
        Dim fila As DataRow
        Dim ds As DataView
        Dim I As Integer = 1

        datos.Columns.Add(New DataColumn("id", GetType(Int32)))
        datos.Columns.Add(New DataColumn("Variable", GetType(String)))
        datos.Columns.Add(New DataColumn("Valor", GetType(String)))

        ' For example, "102" yields rows (1, first label, "1"), (2, second label, "0") and (3,
        ' third label, "2"). Characters are not validated here.
        For Each chr As Char In Opciones
            fila = datos.NewRow()
            fila(0) = I
            fila(2) = chr
            Select Case I
                Case 1
                    fila(1) = "Permitir Pagos a Facturas mayores a la cantidad Facturada"
                Case 2
                    fila(1) = "Envio de Config. de Tanques y Disp. cada 4 Horas"
                Case 3
                    fila(1) = "Permitir Manejar Detalle en Abonos a Empresas"
                Case 4
                    fila(1) = "Actualizar Automaticamente Precio Fact e IEPS Fact"
                Case 5
                    fila(1) = "Usar Cortes de Turno por Posicion de Carga"
                Case 6
                    fila(1) = "Opciones de Impresion para Cortes de Turno (0-7)"
                Case 7
                    fila(1) = "RESERVADO"
                Case 8
                    fila(1) = "Desglose de Factura sin ningun Impuesto"
                Case 9
                    fila(1) = "Checar Estado Conexion de Dispensarios Impresoras"
                Case 10
                    fila(1) = "Checar Estado Conexion de Centros Radec"
                Case 11
                    fila(1) = "Manejar Exhibidores de Productos en Cortes de Turno"
                ' Positions beyond the fixed labels get a generic name. The 12th character, for
                ' instance, becomes "Opcion12".
                Case Else
                    fila(1) = "Opcion" & I.ToString
            End Select
            datos.Rows.Add(fila)
            I = I + 1
        Next

        ds = New DataView(datos)
        Return ds

    End Function

End Class
