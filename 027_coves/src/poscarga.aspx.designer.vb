Option Strict On
Option Explicit On


Partial Public Class poscarga

    '''<summary>
    '''Control Titulo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Titulo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CNumUsuario.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CNumUsuario As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CNumEs.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CNumEs As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CNumDispensario.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CNumDispensario As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CNumPosCargaAnt.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CNumPosCargaAnt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LUsuario.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CNumPosCarga.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CNumPosCarga As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control VNumPosCarga.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents VNumPosCarga As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control RENumPosCarga.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents RENumPosCarga As Global.System.Web.UI.WebControls.RangeValidator

    '''<summary>
    '''Control CNumLadoDisp.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CNumLadoDisp As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control VNumLadoDisp.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents VNumLadoDisp As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control RENumLadoDisp.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents RENumLadoDisp As Global.System.Web.UI.WebControls.RangeValidator

    '''<summary>
    '''Control CDescripcion.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CDescripcion As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control VDescripcion.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents VDescripcion As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control REDescripcion.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents REDescripcion As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''Control CModoOperacion.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CModoOperacion As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control CProducto1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CProducto1 As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control LManguera1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LManguera1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CNumManguera1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CNumManguera1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control VNumManguera1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents VNumManguera1 As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control RENumManguera1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents RENumManguera1 As Global.System.Web.UI.WebControls.RangeValidator

    '''<summary>
    '''Control CProducto2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CProducto2 As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control LManguera2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LManguera2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CNumManguera2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CNumManguera2 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control VNumManguera2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents VNumManguera2 As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control RENumManguera2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents RENumManguera2 As Global.System.Web.UI.WebControls.RangeValidator

    '''<summary>
    '''Control CProducto3.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CProducto3 As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control LManguera3.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LManguera3 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CNumManguera3.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CNumManguera3 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control VNumManguera3.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents VNumManguera3 As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control RENumManguera3.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents RENumManguera3 As Global.System.Web.UI.WebControls.RangeValidator

    '''<summary>
    '''Control CNumImpresora.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CNumImpresora As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control VNumImpresora.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents VNumImpresora As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control COpciones.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents COpciones As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control Rangevalidator1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Rangevalidator1 As Global.System.Web.UI.WebControls.RangeValidator

    '''<summary>
    '''Control CPumpNumberEnabler.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CPumpNumberEnabler As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control VPumpNumberEnabler.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents VPumpNumberEnabler As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control REPumpNumberEnabler.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents REPumpNumberEnabler As Global.System.Web.UI.WebControls.RangeValidator

    '''<summary>
    '''Control BtnAceptar.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnAceptar As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control BtnCancelar.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnCancelar As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control forma.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración de campo movido, del archivo del diseñador, al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Propiedad Profile.
    '''</summary>
    '''<remarks>
    '''Propiedad generada automáticamente.
    '''</remarks>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''Propiedad ApplicationInstance.
    '''</summary>
    '''<remarks>
    '''Propiedad generada automáticamente.
    '''</remarks>
    Protected ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property
End Class
