' Shows one reception for the station held in session: on the first request it reads the reception
' number from the request, loads a header row (registration date, product, total received and
' documented volumes), then fills two grids with the linked 'DR' and 'DD' rows. Each of the three
' queries opens its own connection from the connection string in Application("Conexion") and
' closes it in Finally. A failed connection or query redirects to the application error page with
' the error text. Both bind methods read CNumRecepcion.Text, so Page_Load must set it before
' calling them.
Imports System.Data.SqlClient
Imports encripta

Public Class ver_recepcion
    Inherits System.Web.UI.Page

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
        ' Everything below runs only on the first request, not on postbacks.
        If Page.IsPostBack = False Then
            Dim Comando As SqlCommand
            Dim ConexionN As SqlConnection = Nothing
            Comando = New SqlCommand
            Dim Lector As SqlDataReader = Nothing
            Dim Cmd As String = ""
            Dim Cnn As String = Application.Item("Conexion")
            'Conectando con la base de datos
            Try
                ConexionN = New SqlConnection(Cnn)
                ConexionN.Open()
                Comando.Connection = ConexionN
            Catch
                ' Response.Redirect ends the request here, so a failed Open never reaches the
                ' queries below.
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            ' The number is stored in CNumRecepcion so the header query and both grid queries use
            ' the same value.
            CNumRecepcion.Text = Request("NumRecepcion")
            Try
                ' Producto takes the tank of one linked row (Top 1) and looks up its product
                ' description. The volumes sum the rows whose NumRelacion is this reception, split
                ' by TipoRegistro 'DR' and 'DD'. isnull turns "no linked rows" into 0; for
                ' example, DR rows of 1000 and 500 give VolumenRecepcion 1500.
                Cmd = "Select FechaRegistro, " &
                      "Producto=(Select Descripcion From TProductos Where Producto = (Select Producto From TTanques Where NumTanque = (Select Top 1 NumTanque From TRecepcion as TR1 Where TR1.NumRelacion = TRecepcion.NumRecepcion) and NumEs = TRecepcion.NumEs)), " &
                      "VolumenRecepcion=isnull((Select Sum(VolumenRecepcion) From TRecepcion as TR2 Where TR2.NumRelacion = TRecepcion.NumRecepcion and TipoRegistro = 'DR'), 0), " &
                      "VolumenDocumentado=isnull((Select Sum(VolumenDocumentado) From TRecepcion as TR2 Where TR2.NumRelacion = TRecepcion.NumRecepcion and TipoRegistro = 'DD'), 0) " &
                      "From TRecepcion Where NumRecepcion = @NumRecepcion and NumEs = @NumEs"

                Comando.CommandText = Cmd
                Comando.Parameters.AddWithValue("@NumRecepcion", CNumRecepcion.Text)
                ' NumEs limits every query to the session's station. If the session value is
                ' missing, ToString throws and the Catch redirects.
                Comando.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)

                Lector = Comando.ExecuteReader()
                ' The result of Read is not checked. If no row matches, the Item reads below throw
                ' and the Catch redirects.
                Lector.Read()

                LNumRecepcion.Text = CNumRecepcion.Text
                LFechaRegistro.Text = Fechas.FechaHora(Lector.Item("FechaRegistro"))
                ' Two decimals, with digit grouping from the current culture; for example, 1500 is
                ' shown as 1,500.00.
                LVolumenRecepcion.Text = FormatNumber(Lector.Item("VolumenRecepcion"), 2)
                LVolumenDocumentado.Text = FormatNumber(Lector.Item("VolumenDocumentado"), 2)
                LProducto.Text = Lector.Item("Producto").ToString()

            Catch
                Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, Cmd))
            Finally
                ' Lector is still Nothing if the command failed before executing, hence the check.
                If Lector IsNot Nothing Then Lector.Close()
                ConexionN.Close()
            End Try
            DoDataBindRecepciones()
            DoDataBindDocumentos()
        End If
    End Sub
    ''' <summary>
    ''' Fills DatosRecepciones with the 'DR' rows linked to the reception, looking up each row's
    ''' tank and product descriptions from its own NumTanque.
    ''' </summary>
    Protected Sub DoDataBindRecepciones()
        Dim Adaptador As SqlDataAdapter
        Dim ConexionN As SqlConnection = Nothing
        Dim Tabla As DataSet
        Dim Cmd As String = ""
        Dim Cnn As String = Application.Item("Conexion")
        'Conectando con la base de datos
        Try
            ConexionN = New SqlConnection(Cnn)
            ConexionN.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' Style 21 renders yyyy-mm-dd hh:mi:ss.mmm, and Char(16) cuts it to yyyy-mm-dd hh:mi.
            ' That text sorts in the same order as the date, to the minute.
            Cmd = "Select " & vbTab & "NumRelacion, VolumenRecepcion, FechaRecepcion = Convert(Char(16), FechaRecepcion, 21) , " & _
                                "Tanque=(Select Descripcion From TTanques Where NumTanque = TRecepcion.NumTanque and NumEs = TRecepcion.NumEs), " & _
                                "Producto=(Select Descripcion From TProductos Where Producto = (Select Producto From TTanques Where NumTanque = TRecepcion.NumTanque and NumEs = TRecepcion.NumEs)) " & _
                    "From TRecepcion " & _
                    "Where NumRelacion = @NumRecepcion" & _
                            " and TipoRegistro = 'DR' " & " and NumEs = @NumEs" & " Order by FechaRecepcion "

            Adaptador = New SqlDataAdapter(Cmd, ConexionN)
            Adaptador.SelectCommand.Parameters.AddWithValue("@NumRecepcion", CNumRecepcion.Text)
            Adaptador.SelectCommand.Parameters.AddWithValue("@NumEs", Session("NumEs"))
            Tabla = New DataSet
            ' The DataSet table name must match the name used to read it back on the next lines.
            Adaptador.Fill(Tabla, "TRecepcion")

            DatosRecepciones.DataSource = Tabla.Tables("TRecepcion").DefaultView
            DatosRecepciones.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, Cmd))
        Finally
            ConexionN.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Fills DatosDocumentos with the 'DD' rows linked to the reception, ordered by document date,
    ''' following the same connect, query, bind and close pattern as DoDataBindRecepciones.
    ''' </summary>
    Protected Sub DoDataBindDocumentos()
        Dim Adaptador As SqlDataAdapter
        Dim ConexionN As SqlConnection = Nothing
        Dim Tabla As DataSet
        Dim Cmd As String = ""
        Dim Cnn As String = Application.Item("Conexion")
        'Conectando con la base de datos
        Try
            ConexionN = New SqlConnection(Cnn)
            ConexionN.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try

            ' No lookups are needed here; every column comes straight from the TRecepcion row.
            Cmd = "Select " & vbTab & "NumRelacion, NumRecepcion, TerminalAlmacenamiento, VolumenDocumentado, FechaDocumento = Convert(Char(16), FechaDocumento, 21), " & _
                            "FolioDocumento, ClaveVehiculo, Enviado " & _
                    "From TRecepcion " & _
                    "Where NumRelacion = @NumRecepcion" & _
                            " and TipoRegistro = 'DD' " & " and NumEs = @NumEs" & " Order by FechaDocumento "

            Adaptador = New SqlDataAdapter(Cmd, ConexionN)
            Adaptador.SelectCommand.Parameters.AddWithValue("@NumRecepcion", CNumRecepcion.Text)
            Adaptador.SelectCommand.Parameters.AddWithValue("@NumEs", Session("NumEs"))
            Tabla = New DataSet
            Adaptador.Fill(Tabla, "TRecepcion")

            DatosDocumentos.DataSource = Tabla.Tables("TRecepcion").DefaultView
            DatosDocumentos.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, Cmd))
        Finally
            ' Runs after success and after a failed query alike; a failed Open has already
            ' redirected before this Try.
            ConexionN.Close()
        End Try
    End Sub
End Class
