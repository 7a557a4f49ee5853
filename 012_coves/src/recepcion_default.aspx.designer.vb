Option Strict On
Option Explicit On


Partial Public Class recepcion_default

    '''<summary>
    '''Control Label1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control Imagen.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Imagen As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control Form1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Propiedad del perfil.
    '''</summary>
    '''<remarks>
    '''Propiedad generada automáticamente.
    '''Para modificarlo, mueva la declaración de la propiedad del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile,Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''Propiedad ApplicationInstance.
    '''</summary>
    '''<remarks>
    '''Propiedad generada automáticamente.
    '''Para modificarlo, mueva la declaración de la propiedad del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance,Global.ASP.global_asax)
        End Get
    End Property
End Class
