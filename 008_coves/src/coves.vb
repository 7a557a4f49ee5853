Imports Microsoft.VisualBasic
Imports System.Web
Imports System.web.UI
Public Class coves
    Inherits System.Web.UI.Page
    Implements system.web.SessionState.IRequiresSessionState

    Protected WithEvents forma As System.Web.UI.HtmlControls.HtmlForm


    'NOTA: el Diseñador de Web Forms requiere el siguiente marcador de posición de declaración.
    'No se debe eliminar o mover.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub


    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Session("Action") = "/covesR/coves.aspx?algo=0"

        ' Only a request with Bandera equal to "1" replaces the session sign-in values; other
        ' requests keep what the session already holds.
        If Request("Bandera") = "1" Then
            Dim oAcceso As New AccesoCoves
            oAcceso.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), Request("NumEs"))

            Session("Usuario_COVES") = oAcceso.NumUsuarioCOVES
            Session("SobreNombre") = oAcceso.SobreNombre
            Session("NumEs") = Request("NumEs")
        End If

        Try
            Dim oAcceso_Coves As New AccesoCoves
            ' Any exception from the version check is discarded, so the page still loads when the
            ' check fails.
            oAcceso_Coves.VerificarVersionCoves(Application("Conexion"), "140723")
        Catch
        End Try
    End Sub

End Class
