Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

''' <summary>
''' Login page for a station: the first request loads the station into hidden fields and a label,
''' and the Aceptar button validates the credentials and opens the main page.
''' </summary>
Public Class movil
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    ''' <summary>
    ''' Holds the IDSession request value from the first load so the postback from the button can
    ''' copy it into Session.
    ''' </summary>
    Protected WithEvents IDSession As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents CSobreNombre As System.Web.UI.WebControls.TextBox
    Protected WithEvents RequiredFieldValidator1 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents CClave As System.Web.UI.WebControls.TextBox
    Protected WithEvents RequiredFieldValidator2 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents LEstacion As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Station number set on first load; the click handler reads it back through Request("NumEs")
    ''' rather than through this control.
    ''' </summary>
    Protected WithEvents NumEs As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents BtnAceptar As System.Web.UI.WebControls.ImageButton
    Protected WithEvents forma As System.Web.UI.HtmlControls.HtmlForm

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
        'Introducir aquí el código de usuario para inicializar la página
        If Not Page.IsPostBack Then
            Me.IDSession.Value = Request("IDSession")

            Dim Conn As SqlClient.SqlConnection = Nothing
            Dim Comm As New SqlClient.SqlCommand
            Dim Read As SqlClient.SqlDataReader = Nothing
            Dim Sql As String = ""
            Dim Cnn As String = Application("Conexion")
            Try
                Conn = New SqlClient.SqlConnection(Cnn)
                Conn.Open()
                Comm.Connection = Conn
            Catch
                ' Response.Redirect ends the response by default, so a failed connection stops
                ' here and never reaches the query.
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=" + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            Try
                ' Only the first returned row is used; with no rows Read() returns False, reading
                ' the column throws, and the Catch redirects to the error page with the SQL text.
                Sql = "Select NumEs, Siglas From TEstaciones Where NumEs > 0"
                Comm.CommandText = Sql
                Read = Comm.ExecuteReader
                Read.Read()
                Me.NumEs.Value = Read("NumEs")
                Me.LEstacion.Text = Read("Siglas")
                Read.Close()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                ' Closes the connection whether the query succeeded or redirected.
                Conn.Close()
            End Try
            If Not Page.IsPostBack Then
                ' Wires the client-side validarENTER handler to key presses in both text boxes.
                CSobreNombre.Attributes.Add("onkeypress", "javascript: validarENTER();")
                CClave.Attributes.Add("onkeypress", "javascript: validarENTER();")
            End If

            ' Deletes the chart files in the folder named by Application("FolderGraficos") on each
            ' first visit.
            dibujar_tanques.BorrarGraficos(Server.MapPath(Application("FolderGraficos")))
        End If
    End Sub

    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles BtnAceptar.Click
        Dim acceso As New AccesoCoves

        ' Login fields are written to Session even when validation fails; only a user number above
        ' zero sends the user on, otherwise the page simply re-renders.
        acceso.ValidarUsuarioCOVES(Application("Conexion"), CSobreNombre.Text, CClave.Text, Request("NumEs"))
        Session("Usuario_COVES") = acceso.NumUsuarioCOVES
        Session("SobreNombre") = acceso.SobreNombre
        Session("NumEs") = Request("NumEs")
        Session("IDSession") = IDSession.Value
        If Session("Usuario_COVES") > 0 Then
            Response.Redirect("/covesR/coves.aspx")
        End If


    End Sub

End Class
