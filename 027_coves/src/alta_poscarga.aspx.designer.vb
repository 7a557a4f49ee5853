Option Strict On
Option Explicit On


Partial Public Class alta_poscarga
    Implements Global.System.Web.SessionState.IRequiresSessionState
    
    '''<summary>
    '''Titulo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Titulo As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''CNumUsuario control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CNumUsuario As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''CNumEs control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CNumEs As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''CNumDispensario control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CNumDispensario As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''LUsuario control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''CNumPosCarga control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CNumPosCarga As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''VNumPosCarga control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VNumPosCarga As Global.System.Web.UI.WebControls.RequiredFieldValidator
    
    '''<summary>
    '''RENumPosCarga control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RENumPosCarga As Global.System.Web.UI.WebControls.RangeValidator
    
    '''<summary>
    '''CNumLadoDisp control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CNumLadoDisp As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''VNumLadoDisp control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VNumLadoDisp As Global.System.Web.UI.WebControls.RequiredFieldValidator
    
    '''<summary>
    '''RENumLadoDisp control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RENumLadoDisp As Global.System.Web.UI.WebControls.RangeValidator
    
    '''<summary>
    '''CDescripcion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CDescripcion As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''VDescripcion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VDescripcion As Global.System.Web.UI.WebControls.RequiredFieldValidator
    
    '''<summary>
    '''REDescripcion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents REDescripcion As Global.System.Web.UI.WebControls.RegularExpressionValidator
    
    '''<summary>
    '''CModoOperacion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CModoOperacion As Global.System.Web.UI.WebControls.DropDownList
    
    '''<summary>
    '''CProducto1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CProducto1 As Global.System.Web.UI.WebControls.DropDownList
    
    '''<summary>
    '''LManguera1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LManguera1 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''CNumManguera1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CNumManguera1 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''VNumManguera1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VNumManguera1 As Global.System.Web.UI.WebControls.RequiredFieldValidator
    
    '''<summary>
    '''RENumManguera1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RENumManguera1 As Global.System.Web.UI.WebControls.RangeValidator
    
    '''<summary>
    '''CProducto2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CProducto2 As Global.System.Web.UI.WebControls.DropDownList
    
    '''<summary>
    '''LManguera2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LManguera2 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''CNumManguera2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CNumManguera2 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''VNumManguera2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VNumManguera2 As Global.System.Web.UI.WebControls.RequiredFieldValidator
    
    '''<summary>
    '''RENumManguera2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RENumManguera2 As Global.System.Web.UI.WebControls.RangeValidator
    
    '''<summary>
    '''CProducto3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CProducto3 As Global.System.Web.UI.WebControls.DropDownList
    
    '''<summary>
    '''LManguera3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LManguera3 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''CNumManguera3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CNumManguera3 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''VNumManguera3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VNumManguera3 As Global.System.Web.UI.WebControls.RequiredFieldValidator
    
    '''<summary>
    '''RENumManguera3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RENumManguera3 As Global.System.Web.UI.WebControls.RangeValidator
    
    '''<summary>
    '''CNumImpresora control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CNumImpresora As Global.System.Web.UI.WebControls.DropDownList
    
    '''<summary>
    '''VNumImpresora control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VNumImpresora As Global.System.Web.UI.WebControls.RequiredFieldValidator
    
    '''<summary>
    '''CPumpNumberEnabler control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CPumpNumberEnabler As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''VPumpNumberEnabler control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VPumpNumberEnabler As Global.System.Web.UI.WebControls.RequiredFieldValidator
    
    '''<summary>
    '''REPumpNumberEnabler control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents REPumpNumberEnabler As Global.System.Web.UI.WebControls.RangeValidator
    
    '''<summary>
    '''BtnAceptar control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnAceptar As Global.System.Web.UI.WebControls.Button
    
    '''<summary>
    '''BtnCancelar control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnCancelar As Global.System.Web.UI.WebControls.Button
    
    '''<summary>
    '''forma control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm
    
    '''<summary>
    '''Returns a strongly typed Profile object.
    '''</summary>
    Protected Shadows ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile,Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property
    
    '''<summary>
    '''Returns a strongly typed HttpApplication object.
    '''</summary>
    Protected Shadows ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance,Global.ASP.global_asax)
        End Get
    End Property
End Class
