Option Strict On
Option Explicit On


Partial Public Class alta_usuario

    '''<summary>
    '''Control Titulo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para la modificación, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Titulo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LUsuario.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para la modificación, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CNombre.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para la modificación, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CNombre As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control VNombre.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para la modificación, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents VNombre As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control RENombre.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para la modificación, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents RENombre As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''Control CClave2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para la modificación, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CClave2 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control VClave2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para la modificación, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents VClave2 As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control REClave2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para la modificación, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents REClave2 As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''Control CSobreNombre2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para la modificación, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CSobreNombre2 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control VSobreNombre2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para la modificación, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents VSobreNombre2 As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control RESobreNombre.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para la modificación, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents RESobreNombre As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''Control CClave3.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para la modificación, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CClave3 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control VClave3.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para la modificación, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents VClave3 As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control REClave3.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para la modificación, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents REClave3 As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''Control CompareValidator1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para la modificación, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CompareValidator1 As Global.System.Web.UI.WebControls.CompareValidator

    '''<summary>
    '''Control BtnOpcionesAutorizadas.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para la modificación, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnOpcionesAutorizadas As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''Control BtnAceptar.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para la modificación, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnAceptar As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control OpcionesDisp.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para la modificación, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents OpcionesDisp As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''Control OpcionesAut.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para la modificación, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents OpcionesAut As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''Control forma.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para la modificación, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
