Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

''' <summary>
''' Page for one COVES user, chosen by the NumUsuario query value. A read-only panel shows the
''' record, and an edit panel saves changes. Every request goes through Page_Load, which checks the
''' session login and the permissions that control whether the modify and delete buttons are shown
''' before doing anything else.
''' </summary>
Public Class usuario
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' The delete flow uses this message control. alert reports that the 'Administrador' record
    ''' cannot be removed. confirm is given the hidden field name hid_f, and Page_Load looks for the
    ''' value 1 in that field on the next postback.
    ''' </summary>
    Protected WithEvents Mensaje As BunnyBear.msgBox
    Protected WithEvents Titulo As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Filled from the NumUsuario query value on first load only. A TextBox keeps its value through
    ''' view state, so later postbacks (save, delete) still use it as the key of the edited user.
    ''' </summary>
    Protected WithEvents CNumUsuarioCoves As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CClaveAntiguaReal As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LRazonSocial As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LSiglas As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LRFC As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LClavePemex As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LNombre As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LSobreNombre As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LManejoAutoservicio As Global.System.Web.UI.WebControls.Label
    Protected WithEvents BtnOpcionesAutorizadas As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnEliminar As Global.System.Web.UI.WebControls.Button
    Protected WithEvents BtnModificar As Global.System.Web.UI.WebControls.Button
    Protected WithEvents BtnSalir As Global.System.Web.UI.WebControls.Button
    ''' <summary>
    ''' Display-only list of the edited user's granted options, built from text with dots for
    ''' indentation and no values.
    ''' </summary>
    Protected WithEvents OpcionesAutC As Global.System.Web.UI.WebControls.ListBox
    Protected WithEvents PanelConsulta As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents CNombre As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VNombre As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents RENombre As Global.System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents CSobreNombreCoves As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VSobreNombre As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents RESobreNombre As Global.System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents chkManejoAutoservicio As Global.System.Web.UI.WebControls.CheckBox
    ''' <summary>
    ''' Item values are NumDesp. The selected value is stored as TipoUsuarioCOVES, where 0 means
    ''' self-service handling is off.
    ''' </summary>
    Protected WithEvents CNumDespachador As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents BtnRestablecerContraseña As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents Button1 As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents CClave2 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents REClave2 As Global.System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents CompareValidator2 As Global.System.Web.UI.WebControls.CompareValidator
    Protected WithEvents CClave3 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents REClave3 As Global.System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents Comparevalidator3 As Global.System.Web.UI.WebControls.CompareValidator
    ''' <summary>
    ''' Options that the session user holds and the edited user does not. Item values are option
    ''' codes.
    ''' </summary>
    Protected WithEvents OpcionesDisp As Global.System.Web.UI.HtmlControls.HtmlSelect
    ''' <summary>
    ''' The save reads this select's posted values through Request("OpcionesAut"), not through this
    ''' control. Its item values are option codes.
    ''' </summary>
    Protected WithEvents OpcionesAut As Global.System.Web.UI.HtmlControls.HtmlSelect
    Protected WithEvents BtnGuardar As Global.System.Web.UI.WebControls.Button
    Protected WithEvents BtnSalir2 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents PanelModificacion As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region


    ''' <summary>
    ''' Runs in this order on every request: optional login from posted credentials, session check,
    ''' permission checks, then either a first-load fill of all controls or, on postback, the
    ''' confirmed delete.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Guardar la URL a la que se quiere ir
        'Dentro de este guardado estará la intención de a donde querra ir el usurio una ves logeado
        Session("Action") = "/covesR/usuarios/usuario.aspx?algo=0"

        ' Bandera=1 means the request carries credentials. The results of AccesoCoves replace the
        ' user number, nickname and station in the session. The numeric check below decides
        ' whether the request may go on.
        If Request("Bandera") = "1" Then
            Dim login As New AccesoCoves
            login.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), Request("NumEs"))
            Session("Usuario_COVES") = login.NumUsuarioCOVES
            Session("SobreNombre") = login.SobreNombre
            Session("NumEs") = Request("NumEs")
            LUsuario.Text = Session("SobreNombre")
        End If

        ' 20100116
        If Not IsNumeric(Session("Usuario_COVES")) Then
            ' A non-numeric session user number, including Nothing when no one is logged in, sends
            ' the browser to the login page with session=1. Response.Redirect ends the response
            ' here, so nothing below runs.
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If

        ' Set again outside the login branch, so the label is filled on every request and not only
        ' on the one that logs in.
        LUsuario.Text = Session("SobreNombre")

        ' Permiso para Modificar - 20100409

        Dim pw As New AccesoCoves

        ' Permission check for the modify button. A result of 0 goes to the error page, -1 hides
        ' BtnModificar, and 1 leaves it as is. This runs on every request, so a hidden button
        ' stays hidden across postbacks.
        Select Case pw.Permiso(Application("Conexion"), Session("Usuario_COVES"), 42)
            Case 0 : Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 : BtnModificar.Visible = False
            Case 1 ' Acceso completo
        End Select

        ' Permiso para Eliminar

        Select Case pw.Permiso(Application("Conexion"), Session("Usuario_COVES"), 41)
            ' Same result handling for the delete permission. Hiding BtnEliminar also blocks the
            ' confirmed delete in the postback branch, which checks BtnEliminar.Visible.
            Case 0 : Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 : BtnEliminar.Visible = False
            Case 1 ' Acceso Total
        End Select

        ' The first load uses one connection and one SqlCommand for every query. Parameters build
        ' up on that command (@NumEs, then @NumUsuario, then @UsuarioSesion), so each later query
        ' can use any of the earlier names.
        If Not Page.IsPostBack Then

            Dim conn As SqlConnection = Nothing
            Dim comm As New SqlCommand
            Dim dr As SqlDataReader = Nothing
            Dim strSql As String = ""

            'Abrir Conexion a la B.D.
            Dim strConn As String = Application("Conexion")
            Try
                ' If opening fails, Response.Redirect inside the Catch ends the request, so the
                ' queries below never run without a connection.
                conn = New SqlConnection(strConn)
                conn.Open()
                comm.Connection = conn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            'Cargar DropDownList CNumDespachador
            Try
                ' The text reads "SobreNombre, Nombre" with both parts trimmed, and the value is
                ' NumDesp. Rows with NumDesp 0 and rows named 'BORRADO.' are left out, so 0 can
                ' stand for "no dispatcher" in TipoUsuarioCOVES.
                strSql = "Select Nombre = LTrim(RTrim(SobreNombre)) + ', ' + LTrim(RTrim(Nombre)), NumDespachador = NumDesp From TDespachadores Where NumDesp > 0 and Nombre <> 'BORRADO.' Order by Nombre "
                comm.CommandText = strSql
                dr = comm.ExecuteReader()
                CNumDespachador.DataSource = dr
                CNumDespachador.DataBind()
                dr.Close()
            Catch ex As Exception
                conn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSql))
            End Try

            ' Datos de la Estacion
            Try
                ' The station comes from the session, not from the user record. If no row matches,
                ' reading a column after dr.Read throws, and the Catch goes to the error page.
                comm.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
                strSql = "Select RazonSocial, Siglas, RFC, ClavePemex From TEstaciones Where NumEs = @NumEs"
                comm.CommandText = strSql
                dr = comm.ExecuteReader()
                dr.Read()
                LRazonSocial.Text = dr("RazonSocial")
                LSiglas.Text = dr("Siglas")
                LRFC.Text = dr("RFC")
                LClavePemex.Text = dr("ClavePemex")
                dr.Close()
            Catch
                conn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSql))
            End Try

            ' @NumUsuario is added once here and is used by the user query and by the three option
            ' queries that follow.
            CNumUsuarioCoves.Text = Request("NumUsuario")
            comm.Parameters.AddWithValue("@NumUsuario", CNumUsuarioCoves.Text)

            'Cargar Datos del usuario
            Try
                strSql = "Select NumUsuarioCoves,	SobreNombre, Nombre, TipoUsuarioCoves, Clave From TUsuariosCoves Where NumUsuarioCoves = @NumUsuario"
                comm.CommandText = strSql
                dr = comm.ExecuteReader()
                dr.Read()
                LNombre.Text = dr("Nombre")
                LSobreNombre.Text = dr("SobreNombre")

                CNombre.Text = Trim(dr("Nombre"))
                CSobreNombreCoves.Text = Trim(dr("SobreNombre"))
                CClaveAntiguaReal.Text = ""

                ' TipoUsuarioCOVES is also the dispatcher number. 0 means self-service is off. Any
                ' other value is looked up with FindByValue among the NumDesp values; for example,
                ' 7 selects the item whose NumDesp is 7, and the label becomes "SI" in quotes
                ' followed by that item's text.
                If dr("TipoUsuarioCOVES") = 0 Then
                    chkManejoAutoservicio.Checked = False
                    CNumDespachador.Visible = False
                    LManejoAutoservicio.Text = "NO"
                Else
                    chkManejoAutoservicio.Checked = True
                    CNumDespachador.Visible = True
                    CNumDespachador.SelectedIndex = CNumDespachador.Items.IndexOf(CNumDespachador.Items.FindByValue(dr("TipoUsuarioCOVES")))
                    LManejoAutoservicio.Text = """SI"" " + CNumDespachador.SelectedItem.Text
                End If
                dr.Close()

            Catch
                conn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSql))

            End Try

            Dim i As Integer
            Dim item As String
            Dim tx As ListItem
            Dim n As Integer
            Dim itma As String
            Dim txa As ListItem

            ' Cargar Opciones Autorizadas
            Try
                ' Creando indentacion ... armar jerarquia con puntos
                strSql = "Select Descripcion, Nivel From TOpcionesCoves Where Opcion in (Select Opcion From TOpcionesCovesAut Where NumUsuarioCoves = @NumUsuario )"
                comm.CommandText = strSql
                dr = comm.ExecuteReader()
                ' Each row's Nivel sets the number of leading dots. Nivel 2 with Descripcion
                ' "Ventas" gives "..Ventas", and Nivel 0 gives no dots because For 1 To 0 does not
                ' run.
                While dr.Read()
                    item = ""
                    For i = 1 To dr("Nivel")
                        item = item & "."
                    Next
                    item = item + dr("Descripcion")
                    OpcionesAutC.Items.Add(item)
                End While
            Catch
                conn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-2&err=172&ref=Usuario: " + CNumUsuarioCoves.Text + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSql))
            Finally
                dr.Close()
            End Try

            ' Cargar Opciones Autorizadas
            Try
                ' Creando indentacion ... armar jerarquia con puntos
                strSql = "Select Descripcion, Nivel, Opcion From TOpcionesCoves Where Opcion in (Select Opcion From TOpcionesCovesAut Where NumUsuarioCoves = @NumUsuario )"
                ' Same set of options as the list above, but selected with Opcion so each item can
                ' carry the option code as its value. The save works from these values.
                comm.CommandText = strSql
                dr = comm.ExecuteReader()
                While dr.Read()
                    itma = ""
                    For n = 1 To dr("Nivel")
                        itma = itma & "."
                    Next
                    itma = itma + dr("Descripcion")
                    txa = New ListItem(itma, CStr(dr("Opcion")))
                    OpcionesAut.Items.Add(txa)
                End While
            Catch
                conn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-2&err=172&ref=Opciones Autorizadas del Usuario Modificado&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSql))
            Finally
                dr.Close()
            End Try

            'Cargar listbox OpcionesAut
            Try
                ' Creando indentacion ... armar jerarquia con puntos
                comm.Parameters.AddWithValue("@UsuarioSesion", Session("Usuario_COVES").ToString)
                ' Options the session user holds that the edited user lacks. Only these are
                ' offered for granting, which matches the save's insert: it copies a grant only
                ' from the editor's own rows.
                strSql = "Select * From TOpcionesCoves Where Opcion not in (Select Opcion From TOpcionesCovesAut Where NumUsuarioCoves = @NumUsuario) and Opcion in (Select Opcion From TOpcionesCovesAut Where NumUsuarioCoves = @UsuarioSesion)"
                comm.CommandText = strSql
                dr = comm.ExecuteReader()
                While dr.Read()
                    item = ""
                    For n = 1 To dr("Nivel")
                        item = item & "."
                    Next
                    item = item + dr("Descripcion")
                    tx = New ListItem(item, CStr(dr("Opcion")))
                    OpcionesDisp.Items.Add(tx)
                End While
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-2&err=172&ref=Opciones Autorizadas del Usuario que esta Modificando&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSql))
            Finally
                ' The reader and the connection are closed here after the last first-load query,
                ' whether or not it succeeded.
                dr.Close()
                conn.Close()
            End Try

        Else
            ' Postback path for deletion. The confirm shown by BtnEliminar_Click leads here when
            ' hid_f comes back as "1". BtnEliminar.Visible was just set by the permission check,
            ' so a user without delete permission cannot reach EliminarUsuario.
            If Request.Form("hid_f") = "1" AndAlso BtnEliminar.Visible Then
                Request.Form("hid_f").Replace("1", "0")
                ' Usuario ratifica la tarea a Eliminar
                Call EliminarUsuario()
            End If
        End If

    End Sub

    Private Sub BtnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSalir.Click
        Call Salir()
    End Sub

    Private Sub BtnSalir2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSalir2.Click
        Call Salir()
    End Sub

    ''' <summary>
    ''' Both exit buttons, and the end of a successful save or delete, return to the user list.
    ''' </summary>
    Protected Sub Salir()
        Response.Redirect("/covesR/usuarios/listar_usuarios.aspx")
    End Sub

    ''' <summary>
    ''' Only swaps the panels. The edit fields were filled on first load and keep their values
    ''' through view state, so nothing is reloaded.
    ''' </summary>
    Private Sub BtnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnModificar.Click
        PanelConsulta.Visible = False
        PanelModificacion.Visible = True
    End Sub

    ''' <summary>
    ''' Save sequence, all on one command inside one transaction: update the user row, read the
    ''' current grants, insert newly posted options, delete grants no longer posted, write a log
    ''' row, commit, then return to the list. A failure at any step rolls back and goes to the error
    ''' page.
    ''' </summary>
    Private Sub BtnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnGuardar.Click
        ' Stops when any validator on the edit panel fails, so no connection or transaction is
        ' opened for invalid input.
        If Not Page.IsValid Then Exit Sub


        Dim conn As SqlConnection = Nothing
        Dim comm As New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim strSql As String = ""
        Dim sqlTransaccion As SqlTransaction = Nothing

        'Abrir Conexion a la B.D.
        Dim strConn As String = Application("Conexion")
        Dim TipoUsuarioCOVES As Integer = 0
        Try
            conn = New SqlConnection(strConn)
            conn.Open()
            sqlTransaccion = conn.BeginTransaction
            comm.Connection = conn
            comm.Transaction = sqlTransaccion
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim ClaveNueva As String = ""
        ' An empty CClave2 leaves ClaveNueva as "". The UPDATE's CASE then keeps the stored Clave,
        ' so the password changes only when a new one is typed.
        If CClave2.Text <> "" Then
            ClaveNueva = encripta.encriptar(CClave3.Text)
        End If

        ' Stays 0 when self-service is unchecked. Otherwise it takes the NumDesp of the chosen
        ' dispatcher, converted from the item's string value.
        If chkManejoAutoservicio.Checked Then
            TipoUsuarioCOVES = CNumDespachador.SelectedItem.Value
        End If


        Try
            comm.Parameters.AddWithValue("@Nombre", CNombre.Text)
            comm.Parameters.AddWithValue("@SobreNombre", CSobreNombreCoves.Text)
            comm.Parameters.AddWithValue("@Clave", ClaveNueva)
            comm.Parameters.AddWithValue("@NumUsuario", CNumUsuarioCoves.Text)
            strSql = "Update TUsuariosCoves Set  " & _
            " Nombre = @Nombre," & _
            " SobreNombre = @SobreNombre," & _
            " Clave = CASE WHEN @Clave = '' THEN Clave ELSE @Clave END," & _
            " TipoUsuarioCOVES = " & TipoUsuarioCOVES.ToString & _
            " Where NumUsuarioCoves = @NumUsuario"

            comm.CommandText = strSql
            comm.ExecuteNonQuery()
        Catch
            sqlTransaccion.Rollback()
            conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=El Numero de Tanque no pude ser Modificaco, <br />ya que hay registros relacionados con el&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSql))
        End Try

        Dim CopiaOpcionesAut As String = ""
        Dim OpcionesAutorizadas As String = ""
        Dim ArregloOpcAut As Array
        Dim i As Integer

        If Request("OpcionesAut") <> "" Then
            ArregloOpcAut = Split(Request("OpcionesAut"), ",")
        Else
            ArregloOpcAut = Array.CreateInstance(GetType(Int32), 0)
        End If


        Try
            ' Builds the current grants as a comma-terminated string, for example "3,7,". This
            ' runs inside the transaction, after the user row was updated.
            strSql = "Select Opcion From TOpcionesCovesAut Where NumUsuarioCoves = @NumUsuario"
            comm.CommandText = strSql
            dr = comm.ExecuteReader()

            While dr.Read()
                OpcionesAutorizadas += dr("Opcion").ToString + ","
            End While
            dr.Close()
        Catch
            conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSql))
        End Try


        If ArregloOpcAut.Length <> 0 Then
            For i = 0 To ArregloOpcAut.Length - 1

                ' A comma is placed on both sides so only whole codes match. For example, ",7," is
                ' found in ",3,7,", but ",1," is not found in ",3,17,", so 1 is treated as new.
                If (InStr("," & OpcionesAutorizadas, "," & ArregloOpcAut.GetValue(i).ToString & ",")) = 0 Then
                    Try
                        ' The option is copied from the editor's own rows. If the editor does not
                        ' hold it, the SELECT returns nothing and no grant is added. The three
                        ' parameters are removed after each run so the next pass can add them
                        ' again with new values.
                        comm.CommandText = "Insert Into TOpcionesCovesAut Select Distinct @Usuario, Opcion From TOpcionesCovesAut Where NumUsuarioCoves = @Editor And Opcion = @Opcion"
                        comm.Parameters.AddWithValue("@Editor", Session("Usuario_COVES"))
                        comm.Parameters.AddWithValue("@Usuario", CInt(CNumUsuarioCoves.Text))
                        comm.Parameters.AddWithValue("@Opcion", ArregloOpcAut.GetValue(i).ToString)
                        comm.ExecuteNonQuery()
                        comm.Parameters.RemoveAt("@Opcion")
                        comm.Parameters.RemoveAt("@Editor")
                        comm.Parameters.RemoveAt("@Usuario")
                    Catch
                        sqlTransaccion.Rollback()
                        conn.Close()
                        Response.Redirect(Application("PaginaError") + "?back=-1&err=11900&ref=" + ArregloOpcAut.GetValue(i).ToString + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSql))
                    End Try
                End If
                ' CopiaOpcionesAut collects the posted codes joined by commas, and it is passed as
                ' ref if the later delete fails.
                If CopiaOpcionesAut <> "" Then
                    CopiaOpcionesAut += ","
                End If
                CopiaOpcionesAut += ArregloOpcAut.GetValue(i).ToString
            Next
        End If

        ' An empty posted list removes every grant of the edited user.
        If ArregloOpcAut.Length = 0 Then
            Try
                comm.CommandText = "Delete TOpcionesCovesAut Where NumUsuarioCoves = @NumUsuario"
                comm.ExecuteNonQuery()
            Catch
                sqlTransaccion.Rollback()
                conn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=211&ref=11&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSql))
            End Try

        Else
            Try
                Dim ListaParametrosOpc As String = ""
                ' Adds one parameter per posted code. Three codes give
                ' "@OpcionAut0,@OpcionAut1,@OpcionAut2" for the NOT IN list. Together with the
                ' inserts above, the user ends up with only the posted options that could be
                ' granted.
                For i = 0 To ArregloOpcAut.Length - 1
                    If ListaParametrosOpc <> "" Then
                        ListaParametrosOpc += ","
                    End If
                    ListaParametrosOpc += "@OpcionAut" & i.ToString
                    comm.Parameters.AddWithValue("@OpcionAut" & i.ToString, ArregloOpcAut.GetValue(i).ToString)
                Next
                comm.CommandText = "Delete TOpcionesCovesAut Where Opcion Not In (" & ListaParametrosOpc & ") and NumUsuarioCoves = @NumUsuario"
                comm.ExecuteNonQuery()
            Catch
                sqlTransaccion.Rollback()
                conn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=211&ref=" + CopiaOpcionesAut.ToString + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSql))
            End Try
        End If

        dr.Close()

        Try
            ' @UsuarioSesion is the editor and @NumUsuario (already on the command) is the edited
            ' user. One log row is written per save, inside the same transaction.
            comm.Parameters.AddWithValue("@UsuarioSesion", Session("Usuario_COVES").ToString)
            comm.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
            strSql = "Insert Into TBitacoraCoves (NumUsuarioCoves, NumEs, NumUsu, Descripcion) Values (@UsuarioSesion, @NumEs, @NumUsuario, 'Modificacion de Usuario')"
            comm.CommandText = strSql
            comm.ExecuteNonQuery()
        Catch
            sqlTransaccion.Rollback()
            conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSql))
        End Try

        Try
            ' Nothing from the update, grants or log becomes permanent until this commit. On
            ' failure it rolls back, and the Finally closes the connection in either case.
            sqlTransaccion.Commit()
        Catch
            sqlTransaccion.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSql))
        Finally
            conn.Close()
        End Try

        Call Salir()

    End Sub

    ''' <summary>
    ''' Does not delete anything. It only checks whether the key is the 'Administrador' record. When
    ''' no row matches, reading the column after dr.Read throws, and the Catch shows the confirm, so
    ''' a non-administrator user always reaches the confirm through that branch.
    ''' </summary>
    Private Sub BtnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEliminar.Click

        Dim conn As SqlConnection = Nothing
        Dim comm As New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim strSql As String = ""

        'Abrir Conexion a la B.D.
        Dim strConn As String = Application("Conexion")
        Try
            conn = New SqlConnection(strConn)
            conn.Open()
            comm.Connection = conn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            comm.Parameters.AddWithValue("@NumUsuario", CNumUsuarioCoves.Text)
            strSql = "Select NumUsuarioCoves From TUsuariosCoves Where NumUsuarioCoves = @NumUsuario and SobreNombre = 'Administrador' "
            comm.CommandText = strSql
            dr = comm.ExecuteReader()
            dr.Read()
            strSql = dr("NumUsuarioCoves")
            Mensaje.alert("No se puede Eliminar a el Administrador")
        Catch
            Mensaje.confirm("Seguro que quiere Eliminar a el Usuario", "hid_f")
        Finally
            conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Deletes inside one transaction. First, log rows pointing at the user are moved to the user
    ''' named 'BORRADO.', then the user row is removed, so the log keeps no reference to the deleted
    ''' number. Both statements skip the 'Administrador' record.
    ''' </summary>
    Protected Sub EliminarUsuario()

        Dim conn As SqlConnection = Nothing
        Dim comm As New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim strSql As String = ""
        Dim sqlTransaccion As SqlTransaction = Nothing

        'Abrir Conexion a la B.D.
        Dim strConn As String = Application("Conexion")
        Try
            conn = New SqlConnection(strConn)
            conn.Open()
            sqlTransaccion = conn.BeginTransaction
            comm.Connection = conn
            comm.Transaction = sqlTransaccion
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            comm.Parameters.AddWithValue("@NumUsuario", CNumUsuarioCoves.Text.ToString)
            ' The subquery must return exactly one 'BORRADO.' user. If it returns more than one
            ' row, SQL Server raises an error, and the Catch rolls back and goes to the error
            ' page.
            strSql = "Update TBitacoraCoves Set NumUsuarioCoves = (SELECT NumUsuarioCOVES FROM TUsuariosCoves WHERE Nombre = 'BORRADO.')" & "Where NumUsuarioCoves = @NumUsuario and @NumUsuario Not In (Select NumUsuarioCoves From TUsuariosCoves Where SobreNombre = 'Administrador')"
            comm.CommandText = strSql
            comm.ExecuteNonQuery()
        Catch
            sqlTransaccion.Rollback()
            conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSql))
        End Try

        Try
            strSql = "Delete TUsuariosCoves " & _
                     "Where NumUsuarioCOVES = @NumUsuario and NumUsuarioCOVES Not In (Select NumUsuarioCoves From TUsuariosCoves Where SobreNombre = 'Administrador')"
            comm.CommandText = strSql
            comm.ExecuteNonQuery()
        Catch
            sqlTransaccion.Rollback()
            conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSql))
        End Try

        Try
            sqlTransaccion.Commit()
        Catch
            sqlTransaccion.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, strSql))
        Finally
            conn.Close()
        End Try

        Call Salir()

    End Sub

    ''' <summary>
    ''' Shows the dispatcher list only while the box is checked. On save, an unchecked box stores
    ''' TipoUsuarioCOVES as 0 whatever the list holds.
    ''' </summary>
    Protected Sub chkManejoAutoservicio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkManejoAutoservicio.CheckedChanged
        CNumDespachador.Visible = chkManejoAutoservicio.Checked
    End Sub

End Class
