''' <summary>
''' No server logic; the page's markup closes the browser window on load.
''' </summary>
Public Class clean
    Inherits System.Web.UI.Page

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Introducir aquí el código de usuario para inicializar la página
    End Sub

End Class
