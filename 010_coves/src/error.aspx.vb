' Fills the error page's labels from request values: the error and SQL text always, and up to
' three reference strings chosen by the numeric err code.
Imports System.Data.SqlClient
Imports System.Web.Configuration

Partial Class _error
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim CONN As SqlConnection = Nothing
        Dim err As String
        Dim mensaje As String = ""
        Dim ref As String
        Dim ref2 As String
        Dim ref3 As String
        Dim reader As SqlDataReader = Nothing
        Dim strConn As String = CType(Application.Item("Conexion"), String)

        ' Request.Item looks in the query string, form, cookies and server variables in turn, and
        ' gives Nothing when the key is absent.
        err = Request.Item("err")
        ref = Request.Item("ref")
        ref2 = Request.Item("ref2")
        ref3 = Request.Item("ref3")
        ' Encoding makes any markup in these values display as text.
        LError.Text = Server.HtmlEncode(Request.Item("error"))
        LSQL.Text = Server.HtmlEncode(Request.Item("sql"))


        ' err is a string compared against integer cases, so VB converts it to a number; "0" and
        ' "-1" match, and a non-numeric value fails the conversion.
        Select Case err
            Case 0
                Label1.Text = "No se pudo Conectar a la Base de Datos"
                Label2.Text = Server.HtmlEncode(ref)
                ' Clears the SQL text that was set above.
                LSQL.Text = ""
            ' Sets no labels, so only LError and LSQL show.
            Case 1
            Case -1
                ' Shows all three references.
                Label1.Text = "Pagina Debug"
                Label2.Text = Server.HtmlEncode(ref)
                Label3.Text = Server.HtmlEncode(ref2)
                Label4.Text = Server.HtmlEncode(ref3)
        End Select



    End Sub

End Class
