' Code-behind of ~/operacion/correr_coves.aspx (the generated ASP.operacion_correr_coves_aspx derives from it):
' the page shows Label1 in Form1; the repo holds no other behaviour for it.
Public Class correr_coves
    Inherits System.Web.UI.Page

    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm
End Class
