Imports System.Data
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

''' <summary>
''' Page where a signed-in user types free-form SQL into CSQL and runs it on the connection string
''' held in Application("Conexion"). The text is first screened against a keyword list. Results show
''' in GResultados and messages in LErrores.
''' </summary>
Public Class sqlsat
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

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set on every load, before any login check, to this page's own URL.
        Session("Action") = "/covesR/comunes/sqlsat.aspx?algo=0"

        ' When Bandera is "1", the request carries login data, which AccesoCoves checks before the
        ' results are put in session. CInt throws if NumEs is not numeric.
        If Request("Bandera") = "1" Then
            Dim MiAcceso As New AccesoCoves
            MiAcceso.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), CInt(Request("NumEs")))
            'Crear un Objeto de Acceso COVES 
            Session("Usuario_COVES") = MiAcceso.NumUsuarioCOVES
            Session("SobreNombre") = MiAcceso.SobreNombre
            Session("NumEs") = Request("NumEs")
            LUsuario.Text = CStr(Session("SobreNombre"))
        End If

        ' A non-numeric user number means no valid login, so the user is sent to the login page
        ' with session=1.
        If Not IsNumeric(Session("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If
        LUsuario.Text = CStr(Session("SobreNombre"))

    End Sub

    ''' <summary>
    ''' Runs only text that passes the keyword screen. It first tries the text as a query through a
    ''' data adapter, and if that throws, runs the same text with ExecuteNonQuery.
    ''' </summary>
    Private Sub BtnExecutar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExecutar.Click
        Dim Conn As SqlConnection = Nothing
        Dim Cmd As New SqlCommand
        Dim ConnectionString As String = Application("Conexion")

        'antes de procesar ningun query
        'validar si no hay ninguna instruccion que no permitamos
        If BuscaPalabrasNoPermitidas(CSQL.Text) Then
            ' If the connection fails, the error text is shown and nothing else runs.
            Try
                Conn = New SqlConnection(ConnectionString)
                Conn.Open()
                Cmd.Connection = Conn
            Catch
                LErrores.Text = "No se pudo Conectar a la Base de Datos<br />" & Err.Description
                Exit Sub
            End Try
            Try
                'Checar si es query o no
                'como en visual studio.Net
                'si es un SELECT fill dataadapter                    
                Dim Adp As New SqlDataAdapter(CSQL.Text, Conn)
                Dim Ds As New DataSet
                ' Fill adds no table when the statement returns no result set, even though the
                ' statement has already run. That is why the check below reports success without
                ' showing a grid.
                Adp.Fill(Ds, "TablaSQL")
                If Not Ds.Tables.Contains("TablaSQL") Then
                    GResultados.Visible = False
                    LErrores.Text = "The command(s) completed successfully."
                    LErrores.ForeColor = System.Drawing.Color.Black
                    Conn.Close()
                    ' This early exit closes the connection itself, because the Close at the end
                    ' is skipped.
                    Exit Sub
                End If
                GResultados.DataSource = Ds.Tables("TablaSQL").DefaultView
                GResultados.DataBind()
                ' This is the count of rows returned. For example, a SELECT that returns 3 rows
                ' shows "3 row(s) affected".
                LErrores.Text = Ds.Tables("TablaSQL").Rows.Count.ToString & " row(s) affected"
                LErrores.ForeColor = System.Drawing.Color.Black

                GResultados.Visible = True
            Catch
                ' Any error from Fill lands here, such as bad syntax. The text is then retried as
                ' a non-query, and if that fails too, the error text shows in red.
                GResultados.Visible = False
                'else executenonquery 
                Try
                    Cmd.Connection = Conn
                    Cmd.CommandText = CSQL.Text
                    ' ExecuteNonQuery returns the rows changed, or -1 for statements that report
                    ' no count.
                    LErrores.Text = "The command(s) completed successfully. " & Cmd.ExecuteNonQuery().ToString
                    LErrores.ForeColor = System.Drawing.Color.Black
                Catch
                    LErrores.Text = Err.Description
                    LErrores.ForeColor = System.Drawing.Color.Red
                End Try
            End Try
            Conn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when no listed word appears as a whole word. It clears LErrores first and
    ''' reports only the first word found.
    ''' </summary>
    Protected Function BuscaPalabrasNoPermitidas(ByVal SQL As String) As Boolean

        Dim Aint As Integer
        Dim PlabrasNoPermitidas As New ArrayList

        LErrores.Text = ""

        'las palabras en el arreglo van con mayusculas
        PlabrasNoPermitidas.Add("INSERT")
        PlabrasNoPermitidas.Add("DELETE")
        PlabrasNoPermitidas.Add("DROP")
        PlabrasNoPermitidas.Add("CREATE")
        PlabrasNoPermitidas.Add("ALTER")
        PlabrasNoPermitidas.Add("RESTORE")
        PlabrasNoPermitidas.Add("BACKUP")
        PlabrasNoPermitidas.Add("UPDATE")
        PlabrasNoPermitidas.Add("MERGE")
        PlabrasNoPermitidas.Add("TRUNCATE")
        PlabrasNoPermitidas.Add("INTO")
        PlabrasNoPermitidas.Add("EXEC")
        PlabrasNoPermitidas.Add("EXECUTE")
        PlabrasNoPermitidas.Add("GRANT")
        PlabrasNoPermitidas.Add("REVOKE")
        PlabrasNoPermitidas.Add("DENY")

        ' Uppercasing lets the uppercase list match any casing, so "select 1; drop table t" is
        ' caught by DROP.
        SQL = UCase(SQL)

        For Aint = 0 To PlabrasNoPermitidas.Count - 1
            ' The \b boundaries need a whole word. "INSERTED" or "LASTUPDATE" do not match, but
            ' "SELECT * INTO T" matches INTO.
            If Regex.IsMatch(SQL, "\b" & Regex.Escape(CStr(PlabrasNoPermitidas.Item(Aint))) & "\b") Then
                LErrores.Text = "No esta permitida las Instrucciones con: " + PlabrasNoPermitidas.Item(Aint)

                Return False
            End If
        Next

        Return True

    End Function

End Class
