Option Strict Off
Public Class control_autoservicio
    Inherits System.Web.UI.UserControl
    ''' <summary>
    ''' Must be set before Cargar; nothing here assigns it.
    ''' </summary>
    Public NumPosCarga As Integer
    Protected WithEvents LNumPosCarga As System.Web.UI.WebControls.Label
#Region " Código generado por el Diseñador de Web Forms "
    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTA: el Diseñador de Web Forms requiere la siguiente declaración del procedimiento
    'No se debe modificar utilizando el Editor de código.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub
#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Introducir aquí el código de usuario para inicializar la página
    End Sub

    Public Sub Cargar()
        ' Needs a form named forma with CNumPosCarga and CMontoPrepago, plus page functions
        ' cambiaFocus and submitboton. Position 7 shows as 07; three digits stay unpadded.
        LNumPosCarga.Text = "<a href=""#"" onclick=""document.forma.CNumPosCarga.value=" & NumPosCarga.ToString() & ";document.forma.CMontoPrepago.value='';cambiaFocus('CMontoPrepago');submitboton('BtnActualizar')""><font face='Verdana' size='7' color='darkgreen'>" & NumPosCarga.ToString.PadLeft(2, "0") & "</font></a>"
    End Sub
End Class
