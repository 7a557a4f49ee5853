Imports System.Data.SqlClient

Namespace coves
    ' Base of the generated page ~/comunes/tposcarga.aspx: the board of the self-service pumps. Each
    ' pump in mode 3 takes one of the panels P1..P20 in order; the page reloads itself every second.
    Public Class tposcarga
        Inherits System.Web.UI.Page

        Protected Form1 As HtmlForm
        Protected P1, P2, P3, P4, P5, P6, P7, P8, P9, P10, P11, P12, P13, P14, P15, P16, P17, P18, P19, P20 As control_autoservicio_chico

        Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
            Dim Paneles() As control_autoservicio_chico = {P1, P2, P3, P4, P5, P6, P7, P8, P9, P10, P11, P12, P13, P14, P15, P16, P17, P18, P19, P20}
            Dim Sql As String = "Select NumPosCarga From TPosCarga Where ModoOperacion = 3 and NumEs > 0 Order by NumPosCarga"
            Dim Posiciones As New DataTable()
            Try
                Dim Adaptador As New SqlDataAdapter(Sql, CStr(Application("Conexion")))
                Adaptador.Fill(Posiciones)
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, Sql))
            End Try
            For N As Integer = 0 To Math.Min(Posiciones.Rows.Count, Paneles.Length) - 1
                Paneles(N).NumPosCarga = CInt(Posiciones.Rows(N)("NumPosCarga"))
                Paneles(N).Cargar()
                Paneles(N).Visible = True
            Next
        End Sub
    End Class
End Namespace
