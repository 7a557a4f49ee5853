Imports Microsoft.VisualBasic.CompilerServices

Imports System.Web.UI.WebControls
Imports System.Web
Imports System.Data.SqlClient
Partial Public Class alta_usuario
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTA: el Diseñador de Web Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Web Forms.  
    'No lo modifique con el editor de código.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Runs on every request: it checks the session and the Alta de Usuarios permission, and only
    ''' on the first request fills OpcionesDisp with the options the logged-in user holds, so a new
    ''' user can be given only those.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ''Verificar el Privilegio
        Session("Action") = "/covesR/usuarios/alta_usuario.aspx?nada=0"

        '**************
        If Request("Bandera") = "1" Then
            ' With Bandera=1 the request carries a nickname, password and NumEs, and these rebuild
            ' the session user before the check below.
            Dim AccesoC As New AccesoCoves
            AccesoC.ValidarUsuarioCOVES(Application.Item("Conexion"), Request("CSobreNombre"), Request("CClave"), Request("NumEs"))
            Session("Usuario_COVES") = CType(AccesoC.NumUsuarioCOVES, Integer)
            Session("SobreNombre") = CType(AccesoC.SobreNombre, String)
            Session("NumEs") = Request("NumEs")
        End If
        ' A missing Usuario_COVES value compares as zero here, so a request without a logged-in
        ' user is sent back to the main page.
        If Session("Usuario_COVES") <= 0 Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If
        '**************

        Me.LUsuario.Text = Session("SobreNombre")
        Dim accesoCoves As AccesoCoves
        accesoCoves = New AccesoCoves
        ' Permiso answers 0 (failure, sent to the error page with the database and server names),
        ' -1 (denied, three messages left in the session for the main page) or 1 (allowed, the
        ' page goes on).
        Select Case accesoCoves.Permiso(Application.Item("Conexion"), Session("Usuario_COVES"), Enumerados.PuedeCavesE.AltaUsuarios)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Alta de Usuario"
                Session("mensaje3") = "Opcion: Editar Usuario"

                Response.Redirect("/covesR/coves.aspx?mensaje=1")
            Case 1
        End Select

        ' The list is filled only on the first request, so a postback does not add the same
        ' options a second time.
        If Not Page.IsPostBack Then
            Dim Conn As SqlConnection = Nothing
            Dim Cmd As New SqlCommand
            Dim Dr As SqlDataReader = Nothing
            Dim Sql As String = ""
            Dim CadConexion As String = Application.Item("Conexion")
            Try
                Conn = New SqlConnection(CadConexion)
                Conn.Open()
                Cmd.Connection = Conn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                ' The subquery limits the rows to options granted to the current user in
                ' TOpcionescOVESAut, with the user number written into the SQL text.
                Sql = "Select * From TOpcionescOVES Where Opcion in (Select Opcion From TOpcionescOVESAut Where NumUsuariocOVES = " & Session("Usuario_COVES").ToString & ")"
                Cmd.CommandText = Sql
                Dr = Cmd.ExecuteReader()
                Dim lItem As ListItem
                While Dr.Read
                    Dim Nombre As String = ""
                    Dim Nivel As Integer = CType(Dr("Nivel"), Integer)
                    ' The option's level is shown as leading dots: Nivel 2 with Descripcion
                    ' "Altas" gives the text "..Altas", and the value of the item is the Opcion
                    ' code.
                    For Punto As Integer = 1 To Nivel
                        Nombre = Nombre & "."
                    Next
                    Nombre = Nombre + Dr("Descripcion")
                    lItem = New ListItem(Nombre, Dr("Opcion"))
                    OpcionesDisp.Items.Add(lItem)
                End While
            Catch
                ' A read failure names the assigning user and passes the SQL to the error page.
                Response.Redirect(Application("PaginaError") + "?back=-2&err=172&ref=Usuario que esta Asigando Opciones: " + Session("Usuario_COVES").ToString + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                If Dr IsNot Nothing Then
                    Dr.Close()
                End If
                If Conn IsNot Nothing Then
                    Conn.Close()
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Creates the user and its options in one transaction: the user row, its new identity, one
    ''' copy per chosen option, a log row, then commit and a redirect to the user list.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        ' Exits if any validator on the page failed.
        If Not Page.IsValid Then Exit Sub

        Dim Conn As SqlConnection = Nothing
        Dim Cmd As New SqlCommand
        Dim Dr As SqlDataReader = Nothing
        Dim Sql As String = ""
        Dim CadConexion As String = Application.Item("Conexion")
        Dim Transaccion As SqlTransaction = Nothing
        Dim NumDatos As Integer
        Dim Datos As Array
        Dim Maximo As Integer
        Try
        Try
            Conn = New SqlConnection(CadConexion)
            Conn.Open()
            ' Every later command uses the same Cmd bound to this transaction, so a rollback
            ' undoes the user row, its options and the log entry together.
            Transaccion = Conn.BeginTransaction
            Cmd.Connection = Conn
            Cmd.Transaction = Transaccion
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            Sql = "Insert Into TUsuariosCoves (Nombre, SobreNombre, Clave, TipoUsuarioCoves) Values (@Nombre, @SobreNombre, @Clave, 0)"
            Cmd.CommandText = Sql
            Cmd.Parameters.AddWithValue("@Nombre", CNombre.Text)
            Cmd.Parameters.AddWithValue("@SobreNombre", CSobreNombre2.Text)
            Cmd.Parameters.AddWithValue("@Clave", encripta.encriptar(CClave2.Text))
            Cmd.ExecuteNonQuery()
            ' Cmd is reused for the following statements, so its parameters must be cleared or the
            ' same names would be added twice.
            Cmd.Parameters.Clear()
        Catch
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Try
            ' @@IDENTITY is read on the same connection and transaction right after the insert,
            ' giving the new user's number, which is kept in Maximo.
            Cmd.CommandText = "Select @@IDENTITY as ident"
            Dr = Cmd.ExecuteReader()
            Dr.Read()
            Maximo = CType(Dr("ident"), Integer)
            Dr.Close()
        Catch
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        ' OpcionesAut is read straight from the posted form as a comma list; appending "" turns a
        ' missing field into an empty string, and RemoveEmptyEntries turns "3,,7" into {"3","7"}
        ' and "" into no entries, so the loop then runs zero times.
        Datos = CStr(Request("OpcionesAut") & "").Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
        For NumDatos = 0 To Datos.Length - 1
            Try
                ' INSERT…SELECT copies an option to the new user only when the creator holds it;
                ' an option the creator lacks inserts zero rows and raises no error, and Distinct
                ' keeps one row even if the creator holds that option more than once.
                Sql = "Insert Into TOpcionesCovesAut Select Distinct " & Maximo.ToString & ", Opcion From TOpcionesCovesAut Where NumUsuarioCoves = @Creador And Opcion = @Opcion"
                Cmd.CommandText = Sql
                Cmd.Parameters.AddWithValue("@Creador", Session("Usuario_COVES"))
                Cmd.Parameters.AddWithValue("@Opcion", Datos.GetValue(NumDatos).ToString)
                Cmd.ExecuteNonQuery()
                Cmd.Parameters.Clear()
            Catch
                Transaccion.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=11900&ref=" + Datos.GetValue(NumDatos).ToString + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
            End Try
        Next
        Try
            ' The log records who created the user, the NumEs saved in the session, and the new
            ' user number.
            Sql = "Insert Into TBitacoraCoves (NumUsuarioCoves, NumEs, NumUsu, Descripcion) Values (@NumUsuarioCoves, @NumEs, @NumUsu, 'Alta de Usuario')"
            Cmd.CommandText = Sql
            Cmd.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES"))
            Cmd.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
            Cmd.Parameters.AddWithValue("@NumUsu", Maximo)
            Cmd.ExecuteNonQuery()
            Cmd.Parameters.Clear()
        Catch
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Try
            ' Nothing is written for good until this commit succeeds.
            Transaccion.Commit()
        Catch
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Response.Redirect("/covesR/usuarios/listar_usuarios.aspx")
        Finally
            ' The connection is closed on every path out of the outer Try, including after a
            ' redirect.
            If Conn IsNot Nothing Then
                Conn.Close()
            End If
        End Try
    End Sub
End Class
