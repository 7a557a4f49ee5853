Imports System.Data.SqlClient

''' <summary>
''' Code-behind for admin_recep.aspx, whose Inherits names coves.admin_recep, so renaming breaks
''' the page.
''' </summary>
Public Class admin_recep
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' These boxes are Visible=False and are never rendered to the browser.
    ''' </summary>
    Protected WithEvents Titulo As System.Web.UI.WebControls.Label
    Protected WithEvents CNumRecepciones As System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumRecepcion As System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumRelacion As System.Web.UI.WebControls.TextBox
    Protected WithEvents CRecepciones As System.Web.UI.WebControls.TextBox
    Protected WithEvents CMensaje As System.Web.UI.WebControls.TextBox

    'NOTA: el Diseñador de Web Forms requiere la siguiente declaración del marcador de posición.
    'No se debe eliminar o mover.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region
    ''' <summary>
    ''' Each field name must match its control ID in the markup.
    ''' </summary>
    Protected WithEvents Mensaje As BunnyBear.msgBox
    Protected WithEvents DatosRecepciones As System.Web.UI.WebControls.DataGrid
    Protected WithEvents BtnAgrupar As System.Web.UI.WebControls.Button
    Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents LRazonSocial As System.Web.UI.WebControls.Label
    Protected WithEvents LSiglas As System.Web.UI.WebControls.Label
    Protected WithEvents LRFC As System.Web.UI.WebControls.Label
    Protected WithEvents LClavePemex As System.Web.UI.WebControls.Label
    Protected WithEvents PanelRecepciones As System.Web.UI.WebControls.Panel
    ''' <summary>
    ''' The Capturar button raises DeleteCommand and the X button raises UpdateCommand, as their
    ''' CommandName values in the markup say.
    ''' </summary>
    Protected WithEvents DatosRecepcionesCompletas As System.Web.UI.WebControls.DataGrid

    Protected WithEvents forma As System.Web.UI.HtmlControls.HtmlForm

End Class
