' Shows the live status of one position as labels and an image. The host sets NumPosCarga and then
' calls Cargar. Cargar opens a connection from the application's "Conexion" string and reads one
' row joined with its company. It formats the amount, volume, prepaid amount and company
' abbreviation into labels. It builds the image file name from the position number, the state and,
' in some states, the product.
Imports System.Data.SqlClient

Public Class control_autoservicio_chico
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Must be set before Cargar runs, because it is concatenated into the query's NumPosCarga
    ''' filter.
    ''' </summary>
    Public NumPosCarga As Integer
    Protected WithEvents ImagePosCarga As System.Web.UI.WebControls.Image
    Protected WithEvents LMonto As System.Web.UI.WebControls.Label
    Protected WithEvents LVolumen As System.Web.UI.WebControls.Label
    Protected WithEvents LPrepago As System.Web.UI.WebControls.Label
    Protected WithEvents LSiglas As System.Web.UI.WebControls.Label
    Protected WithEvents LNoAut As System.Web.UI.WebControls.Label

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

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
        Dim myCommand As SqlCommand
        Dim Connection As SqlConnection = Nothing
        myCommand = New SqlCommand
        Dim sonido As Boolean
        Dim myReader As SqlDataReader = Nothing
        Dim strSQL As String
        Dim connectionString As String = CStr(Application("Conexion"))
        strSQL = ""
        sonido = False

        Try
            Connection = New SqlConnection(connectionString)
            Connection.Open()
            myCommand.Connection = Connection
        Catch ex As Exception
            ' A failed open sends the browser to the configured error page, with back=-1 and err=0
            ' in the query string.
            Response.Redirect(CStr(Application("PaginaError") + "?back=-1&err=0"))
        End Try

        Try
            strSQL = "Select Siglas, TPosCarga.NumEmpresa, NumPosCarga, EstadoActual, Producto, Monto, Volumen, Prepago From TPosCarga, TEmpresas Where TPosCarga.NumEmpresa = TEmpresas.NumEmpresa and ModoOperacion = 3 And NumEs > 0 And NumPosCarga = " & NumPosCarga.ToString()
            myCommand.CommandText = strSQL
            myReader = myCommand.ExecuteReader()
            ' Only the first matching row is read.
            myReader.Read()

            LMonto.Text = FormatCurrency(myReader("Monto"), 2)
            LVolumen.Text = FormatNumber(myReader("Volumen"), 2)

            ' A positive prepaid amount is shown as currency; zero or less renders a non-breaking
            ' space.
            If myReader("Prepago") > 0 Then
                LPrepago.Text = FormatCurrency(myReader("Prepago"), 2)
            Else
                LPrepago.Text = "&nbsp;"
            End If

            ' A company number of 0 shows a blank instead of Siglas.
            If myReader("NumEmpresa") = 0 Then
                LSiglas.Text = "&nbsp;"
            Else
                LSiglas.Text = CStr(myReader("Siglas"))
            End If

            ' Example: position 4 in state 1 with Prepago 50 gets "PC4-15". The same position in
            ' state 3 gets "PC4-3".
            If myReader("EstadoActual").ToString() = "1" And CDbl(myReader("Prepago")) > 0 Then
                ImagePosCarga.ImageUrl = "/covesR/design/imgautoservicio/PC" & myReader("NumPosCarga").ToString() & "-15"
            Else
                ImagePosCarga.ImageUrl = "/covesR/design/imgautoservicio/PC" & myReader("NumPosCarga").ToString() & "-" & myReader("EstadoActual").ToString()
            End If

            ' States 6 and 7 add a product suffix, so product 2 in state 7 at position 4 ends as
            ' "PC4-7-P.jpg". Other product codes add nothing. State 11 sets sonido instead.
            If myReader("EstadoActual").ToString() = "7" Or myReader("EstadoActual").ToString() = "6" Then
                Select Case myReader("Producto").ToString()
                    Case "1"
                        ImagePosCarga.ImageUrl = ImagePosCarga.ImageUrl & "-M"
                    Case "2"
                        ImagePosCarga.ImageUrl = ImagePosCarga.ImageUrl & "-P"
                    Case "3"
                        ImagePosCarga.ImageUrl = ImagePosCarga.ImageUrl & "-D"
                End Select
            ElseIf myReader("EstadoActual").ToString() = "11" And Not sonido Then
                sonido = True
            End If

            ' The extension is appended last, after any state and product suffixes.
            ImagePosCarga.ImageUrl = ImagePosCarga.ImageUrl & ".jpg"

            ' Only state 11 reaches here. The sound tag is appended to whatever text LNoAut
            ' already holds.
            If sonido Then
                LNoAut.Visible = True
                LNoAut.Text = LNoAut.Text & "<BGSOUND SRC='/covesR/design/imgautoservicio/NoAutorizado.wav' >"
            End If
        Catch ex As Exception
            ' Any failure while reading or formatting shows the error description in LNoAut.
            LNoAut.Text = Err.Description
            LNoAut.Visible = True
        Finally
            If Not myReader Is Nothing Then myReader.Close()
            Connection.Close()
        End Try
    End Sub

End Class
