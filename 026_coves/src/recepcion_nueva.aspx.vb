Imports System.Data.SqlClient

''' <summary>
''' Web Forms page that records a manual tank reception for the station held in session. Page_Load
''' checks login and permission, then on first load fills the station labels, the tank list and the
''' current date and time. BtnGuardar_Click writes the reception and a log entry in one transaction.
''' </summary>
Public Class recepcion_nueva
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTA: el Diseñador de Web Forms requiere el siguiente procedimiento
    'No debe eliminarse o moverse.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'No la elimine o la mueva usando el editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Runs on every request, postbacks included; the login and permission checks come before any
    ''' data is loaded, so a redirect stops the page before the queries run.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Records this page's own address in the session under the key Action.
        Session("Action") = "/covesR/tanques/adminrecepciones/recepcion_nueva.aspx?algo=0"
        Dim acceso As AccesoCoves
        ' When the request carries Bandera=1, the credentials and station in CSobreNombre, CClave
        ' and NumEs are validated, and the resulting user number, nickname and station replace the
        ' session values.
        If Request("Bandera") = "1" Then
            acceso = New AccesoCoves
            acceso.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), CInt(Request("NumEs")))
            Session("Usuario_COVES") = acceso.NumUsuarioCOVES
            Session("SobreNombre") = acceso.SobreNombre
            Session("NumEs") = Request("NumEs")
            LUsuario.Text = Session("SobreNombre")
        End If
        ' Whether validation just ran or an earlier request set it, a missing or non-numeric
        ' Usuario_COVES sends the user back to the main page with session=1.
        If Not IsNumeric(Session("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If
        LUsuario.Text = Session("SobreNombre")
        acceso = New AccesoCoves
        ' Permission 109 is checked for the session user. A result of 0 redirects to the error
        ' page with the database and server names, -1 leaves three messages in session and
        ' redirects with mensaje=1, and 1 lets the page continue.
        Select Case acceso.Permiso(Application("Conexion"), Session("Usuario_COVES"), 109)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Capturar Recepciones Manuales"
                Session("mensaje3") = "Opcion: Capturar Recepciones Manuales"
                Response.Redirect("/covesR/coves.aspx?mensaje=1")
            Case 1
        End Select
        'Put user code to initialize the page here
        If Page.IsPostBack = False Then
            ' Only on first load: one connection and one command serve both queries below, and
            ' each reader is closed before the command executes again, because by default a
            ' SqlConnection allows one open reader at a time.
            Dim sqlconn1 As SqlConnection = Nothing
            Dim sqlcmd1 As SqlCommand = New SqlCommand
            Dim sqlread1 As SqlDataReader = Nothing
            Dim query As String = ""
            Dim conex1 As String = Application("Conexion")
            Try
                sqlconn1 = New SqlConnection(conex1)
                sqlconn1.Open()
                sqlcmd1.Connection = sqlconn1
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            Try
                ' Only the first row for the session's NumEs is read; if there is no row, reading
                ' the columns throws and the user goes to the error page with the query text.
                query = "Select RazonSocial, Siglas, RFC, ClavePemex From TEstaciones Where NumEs = @NumEs"
                sqlcmd1.CommandText = query
                sqlcmd1.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
                sqlread1 = sqlcmd1.ExecuteReader
                sqlread1.Read()
                LRazonSocial.Text = sqlread1("RazonSocial")
                LSiglas.Text = sqlread1("Siglas")
                LRFC.Text = sqlread1("RFC")
                LClavePemex.Text = sqlread1("ClavePemex")
                sqlread1.Close()
            Catch
                sqlconn1.Close()
                Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, query))
            End Try
            Try
                ' Reuses the command together with the @NumEs parameter added for the previous
                ' query, so that parameter must stay in place; the list shows Descripcion and
                ' posts NumTanque as each item's value.
                query = "Select NumTanque, Descripcion From TTanques Where NumEs = @NumEs"
                sqlcmd1.CommandText = query
                sqlread1 = sqlcmd1.ExecuteReader
                CNumTanque.DataTextField = "Descripcion"
                CNumTanque.DataValueField = "NumTanque"
                CNumTanque.DataSource = sqlread1
                CNumTanque.DataBind()
                ' If this query fails, the tank list stays unbound and the page still loads.
                sqlread1.Close()
            Catch
            End Try
            sqlconn1.Close()
            ' Date and time default to now; the short time text goes through Fechas.Hora4 before
            ' it is shown.
            CFechaRecepcion.Text = FormatDateTime(Now, DateFormat.ShortDate)
            CHoraRecepcion.Text = Fechas.Hora4(FormatDateTime(Now, DateFormat.ShortTime))
        End If
    End Sub

    ''' <summary>
    ''' Reception insert, identity read and log insert all run on one command bound to one
    ''' transaction; any failing step rolls back, closes the connection and redirects to the error
    ''' page.
    ''' </summary>
    Private Sub BtnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnGuardar.Click
        Dim sqlconn1 As SqlConnection = Nothing
        Dim sqlcmd1 As New SqlCommand
        Dim sqlread1 As SqlDataReader = Nothing
        Dim query As String = ""
        Dim conex1 As String = Application("Conexion")
        Dim sqltrans As SqlTransaction = Nothing
        Try
            sqlconn1 = New SqlConnection(conex1)
            sqlconn1.Open()
            sqltrans = sqlconn1.BeginTransaction()
            sqlcmd1.Connection = sqlconn1
            sqlcmd1.Transaction = sqltrans
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' Appends the time, converted by Fechas.Hora5, to the date text box itself, so the single
        ' FechaRecepcion value carries both.
        CFechaRecepcion.Text &= " " & Fechas.Hora5(CHoraRecepcion.Text)

        Try
            ' Set DateFormat dmy makes SQL Server read the date string as day-month-year; every
            ' row is stored with TipoRegistro 'DR' and RecepcionManual 1.
            query = "Set DateFormat dmy Insert Into TRecepcion (NumEs, NumTanque, VolumenInicial, " & _
                    "VolumenFinal, VolumenRecepcion, TemperaturaFinal, FechaRecepcion, TipoRegistro, RecepcionManual) " & _
                    "Values (@NumEs, @NumTanque, @VolumenInicial, @VolumenFinal, @VolumenRecepcion, @TemperaturaFinal, @FechaRecepcion, 'DR', 1)"
            sqlcmd1.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
            sqlcmd1.Parameters.AddWithValue("@NumTanque", CNumTanque.SelectedItem.Value.ToString)
            sqlcmd1.Parameters.AddWithValue("@VolumenInicial", CVolumenInicial.Text)
            ' Final volume is initial plus received, so 1200 and 350 give 1550; non-numeric text
            ' makes CDbl throw and the transaction is rolled back.
            sqlcmd1.Parameters.AddWithValue("@VolumenFinal", (CDbl(CVolumenInicial.Text) + CDbl(CVolumenRecepcion.Text)).ToString)
            sqlcmd1.Parameters.AddWithValue("@VolumenRecepcion", CVolumenRecepcion.Text)
            sqlcmd1.Parameters.AddWithValue("@TemperaturaFinal", CTemperaturaFinal.Text)
            sqlcmd1.Parameters.AddWithValue("@FechaRecepcion", CFechaRecepcion.Text)
            sqlcmd1.CommandText = query
            sqlcmd1.ExecuteNonQuery()
        Catch
            sqltrans.Rollback()
            sqlconn1.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, query))
        End Try

        Try
            ' Run on the same connection and transaction right after the insert, @@IDENTITY
            ' returns the last identity value generated on that connection; it becomes the
            ' reception number that is shown and logged.
            sqlcmd1.CommandText = "Select @@IDENTITY as ident"
            sqlread1 = sqlcmd1.ExecuteReader
            sqlread1.Read()
            CNumRecepcion.Text = sqlread1("ident")
            sqlread1.Close()
        Catch
            sqltrans.Rollback()
            sqlconn1.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, query))
        End Try

        Try
            query = "Insert Into TBitacoraCoves (NumUsuarioCoves, NumEs, NumRecepcion, Descripcion) Values (" & _
                    "@NumUsuarioCoves, @NumEs, @NumRecepcion" & _
                    ", 'Nueva Recepcion Manual')"
            ' The insert's parameters are still on the command: @NumEs already exists, so its
            ' value is set rather than added a second time.
            sqlcmd1.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES").ToString)
            sqlcmd1.Parameters("@NumEs").Value = Session("NumEs").ToString
            sqlcmd1.Parameters.AddWithValue("@NumRecepcion", CNumRecepcion.Text)
            sqlcmd1.CommandText = query
            sqlcmd1.ExecuteNonQuery()
        Catch
            sqltrans.Rollback()
            sqlconn1.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, query))
        End Try

        Try
            ' Only after the commit completes does the user go to the reception list; Finally
            ' closes the connection whether the commit succeeds or fails.
            sqltrans.Commit()
        Catch
            sqltrans.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, query))
        Finally
            sqlconn1.Close()
        End Try
        Response.Redirect("/covesR/tanques/adminrecepciones/admin_recep.aspx")
    End Sub

    ''' <summary>
    ''' Leaves without saving and returns to the reception list.
    ''' </summary>
    Private Sub BtnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSalir.Click
        Response.Redirect("/covesR/tanques/adminrecepciones/admin_recep.aspx")
    End Sub

End Class
