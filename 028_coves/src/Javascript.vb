' Registers a startup script that focuses the page element whose id is ControlName, if that
' element exists; because the key "Focus" is fixed, only the first registration for a page takes
' effect.
Imports Microsoft.VisualBasic

Public Module Javascript

    Public Sub SetFocusControl(ByVal ControlName As String, ByVal Pagina As System.Web.UI.Page)
        Dim js As String = "<script language=""javascript"">" & _
           "  var control = document.getElementById(""" & ControlName & """);" & _
              "  if( control != null ){" & _
                   "control.focus();" & _
              "}</script>"
        Pagina.ClientScript.RegisterStartupScript(Pagina.GetType(), "Focus", js)
    End Sub

End Module
