Imports System.Data.SqlClient

Partial Class autoservicio_visual
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub


    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'EVENTO OPCIONAL UTILIZADO PARA INICIALIZAR EL CODIGO EN LA PAGINA
        InitializeComponent()
    End Sub

    '-------------------------------------------------------
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Turns off caching so a return to this page reads the positions again instead of showing
        ' a stored copy with old states and amounts.
        Response.Cache.SetCacheability(System.Web.HttpCacheability.NoCache)

        ' Only requests that carry Bandera=152 are served. Any other request, including one with
        ' no Bandera at all, is sent back to the COVES entry page with session=1.
        If Request("Bandera") <> "152" Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        Else
            ' The station and user numbers are copied from the session only while the station box
            ' is empty, which is the first request. On post backs the box already holds the posted
            ' value. DoDataBindPosiciones later overwrites CNumEs with its own lookup.
            If CNumEs.Text = "" Then
                CNumEs.Text = Session("NumEs")
                CNumUsuario.Text = Session("Usuario_COVES")
            End If
        End If

        '---- Abre Conexion con el Servidor y la Base Especificados -------------------
        Dim sCmd As SqlCommand
        Dim sqlConn As SqlConnection = Nothing
        Dim ActiveConn As String
        sCmd = New SqlCommand
        Dim sdr As SqlDataReader = Nothing
        Dim Cadena As String = ""
        ' The connection string comes from application state. This open, redirect-on-failure block
        ' is repeated in every method that touches the database, and each method opens and closes
        ' its own connection.
        ActiveConn = Application("Conexion")
        Try
            sqlConn = New SqlConnection(ActiveConn)
            sqlConn.Open()
            sCmd.Connection = sqlConn
        Catch
            ' The connection to the SQL Server failed!
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '-------------------------------------------------------------------------------------------

        If Not Page.IsPostBack Then

            Try
                ' Finds the dispatcher whose NumDesp equals the TipoUsuarioCoves of the logged-in
                ' user. Rows with NumDesp 0 or named 'BORRADO.' are excluded. If no row matches,
                ' Read returns False and the next field access throws, which the outer Catch turns
                ' into a redirect to the error page.
                Cadena = "Select NumDesp, Nombre,  SobreNombre, Identificador From TDespachadores Where NumDesp > 0 and Nombre <> 'BORRADO.' " & _
                         "and NumDesp = (Select TipoUsuarioCoves From TUsuariosCoves Where NumUsuarioCOVES = @Usuario)"
                sCmd.CommandText = Cadena
                sCmd.Parameters.Clear()
                sCmd.Parameters.AddWithValue("@Usuario", Session("Usuario_COVES").ToString)

                sdr = sCmd.ExecuteReader()
                sdr.Read()

                LNombreDesp.Text = sdr("Nombre")
                LSobreNombreDesp.Text = sdr("SobreNombre")
                ' The dispatcher's Identificador is kept in CIDPrepago so that the update below
                ' can stamp it on the station's positions.
                CIDPrepago.Text = sdr("Identificador")

                sdr.Close()

                ' Writes the dispatcher identifier into IdPrePago of every mode-3 position of the
                ' station. A failure here is swallowed by the empty Catch, so the page still
                ' loads. The Finally closes the connection in both cases.
                Try
                    Cadena = "Update TPosCarga set IdPrePago = @IdPrePago Where ModoOperacion = 3 and NumEs = @NumEs"
                    sCmd.CommandText = Cadena
                    sCmd.Parameters.Clear()
                    sCmd.Parameters.AddWithValue("@IdPrePago", CIDPrepago.Text)
                    sCmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                    sCmd.ExecuteNonQuery()
                Catch
                Finally
                    sqlConn.Close()
                End Try


            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, Cadena))
            End Try

            ' Fills the position controls using a separate connection. It runs only on the first
            ' request, so post backs keep the controls as they were unless a handler rebinds them.
            Call DoDataBindPosiciones()

            ' Adds browser-side handlers. A key press in the position box calls changeFocus for
            ' the amount box, and focusing either box calls cambiaFocus with that box's own id.
            CNumPosCarga.Attributes.Add("onkeypress", "javascript: changeFocus('CMontoPrepago');")
            CNumPosCarga.Attributes.Add("onfocus", "javascript: cambiaFocus('CNumPosCarga');")
            CMontoPrepago.Attributes.Add("onfocus", "javascript: cambiaFocus('CMontoPrepago');")

            Javascript.SetFocusControl("CNumPosCarga", Me.Page)
        Else

            ' hid_f is the hidden field that BtnReautorizar_Click names in its confirm prompt.
            ' When a post back brings it as "1", MensajeConfirm runs the action recorded in
            ' CTipoMensaje by the button clicked before.
            If Request.Form("hid_f") = "1" Then
                Request.Form("hid_f").Replace("1", "0")
                Call MensajeConfirm()

            End If

        End If
        ' Calling Close on a SqlConnection that is already closed is allowed. The inner Finally
        ' may already have closed this one.
        sqlConn.Close()
    End Sub

    '-------------------------------------------------------
    Protected Sub DoDataBindPosiciones()
        '---- Abre Conexion con el Servidor y la Base Especificados -------------------
        Dim sCmd As SqlCommand
        ' Loads the station's positions in self-service mode (ModoOperacion 3) and hands each one,
        ' in position order, to one of the twenty controls P1 to P20. It is called on first load
        ' and after a prepaid check in BtnPrepago_Click.
        Dim sqlConn As SqlConnection = Nothing
        Dim ActiveConn As String
        sCmd = New SqlCommand
        Dim sdr As SqlDataReader = Nothing
        Dim Cadena As String
        ActiveConn = Application("Conexion")
        Cadena = ""
        Dim N, NN As Integer
        Dim Estado As String
        Dim Digitos As Array
        Dim Mangueras As Array
        Dim Importe As Array
        Dim Litros As Array
        Dim EstadoPosCarga As Integer
        Dim Color As String
        Dim Bandera As Integer = 0
        N = 1
        NN = 1
        Color = "bgColor='#ffffff'"

        Try
            sqlConn = New SqlConnection(ActiveConn)
            sqlConn.Open()
            sCmd.Connection = sqlConn
        Catch
            ' The connection to the SQL Server failed!
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0")
        End Try
        '-------------------------------------------------------------------------------------------


        Try
            ' The station number used for the listing is the first TEstaciones row with NumEs > 0.
            ' It replaces whatever CNumEs held, so later button handlers also work against this
            ' station.
            Cadena = "Select top 1 NumEs  From TEstaciones Where NumEs > 0 "

            sCmd.CommandText = Cadena

            sdr = sCmd.ExecuteReader()
            sdr.Read()

            CNumEs.Text = sdr("NumEs")

            sdr.Close()

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=18")
        End Try

        Try
            ' Subqueries turn the state and mode codes into their descriptions, and
            ' dbo.NumManguera supplies a hose number per position and product. Only mode-3 rows of
            ' this station are read, ordered by position number. vbTab only adds whitespace to the
            ' statement.
            Cadena = "Select " & vbTab & "NumPosCarga, Descripcion, EstadoActual, Producto, Monto, Volumen, Prepago, NumManguera=dbo.NumManguera(NumPosCarga, NumEs, Producto), " & _
                            "EstadoPC=(Select Descripcion From TTEstadoPC Where EstadoPC = TPosCarga.EstadoActual), " & _
                            "ModoOperacion=(Select Descripcion From TTModoOperPC Where ModoOperPC = TPosCarga.ModoActual) " & _
                            "From TPosCarga " & _
                            "Where ModoOperacion = 3 and NumEs = @NumEs Order by NumPosCarga"

            sCmd.CommandText = Cadena
            sCmd.Parameters.Clear()
            sCmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)

            sdr = sCmd.ExecuteReader()
            While sdr.Read()

                ' LlenarCeros pads the position number to two characters with a leading "E". For
                ' example, position 3 gives "E3", which becomes the characters E and 3.
                Digitos = LlenarCeros(sdr("NumPosCarga").ToString, 2).ToCharArray
                ' Bandera holds the real position number. N, by contrast, is only the row count
                ' used to choose the control.
                Bandera = CInt(sdr("NumPosCarga"))
                ' For example, a Monto of 12.5 is formatted as "12.50" (five characters) and
                ' padded to seven as "EE12.50".
                Importe = LlenarCeros(FormatoNumero(CDbl(sdr("Monto")), 2), 7).ToCharArray
                Litros = LlenarCeros(FormatoNumero(CDbl(sdr("Volumen")), 2), 7).ToCharArray
                ' This second assignment is the value Litros keeps. Math.Round returns a number
                ' whose string form drops trailing zeros, so a volume of 10.5 becomes "10.5" and
                ' then "EEE10.5".
                Litros = LlenarCeros(Math.Round(sdr("Volumen"), 2), 7).ToCharArray

                ' Color is cleared for each row, so only a row in state 11 gets the grey
                ' background.
                Color = ""

                ' These are the state codes this page distinguishes. Code 1 is waiting, with any
                ' prepaid amount shown. Code 7 is dispensing. Code 8 is end of sale, or change
                ' still to return when Prepago is positive. Code 10 is a communication error, and
                ' code 11 is a lifted nozzle.
                Select Case CInt(sdr("EstadoActual"))
                    Case 1
                        Estado = "Esperando"
                        If sdr("Prepago") > 0 Then
                            Estado = Estado & "<br />PrePago:" & FormatCurrency(sdr("Prepago"), 2).ToString
                        Else
                            Estado = Estado & "<br />&nbsp;"
                        End If
                    Case 7
                        Estado = "Despachando<br />&nbsp;"
                    Case 8
                        If sdr("Prepago") > 0 Then
                            ' In state 8 a positive Prepago is the money left over after the sale.
                            ' It is shown in red as change to hand back.
                            Estado = "Regresar Cambio:<br /><font color='#FF0000'>" & FormatCurrency(sdr("Prepago"), 2).ToString & "</font>"
                        Else
                            Estado = "Fin de Despacho<br />&nbsp;"
                        End If
                    Case 10
                        Estado = "Error linea <br />de Comunicaciones"
                    Case 11
                        Estado = "Posicion con <br />Leva Levantada"
                        Color = "bgcolor='#C0C0C0'"
                End Select

                ' Row N goes to control PN, and the control is told its position number before
                ' Cargar is called. Rows beyond the twentieth match no Case and get no control.
                Select Case N
                    Case 1
                        P1.NumPosCarga = Bandera
                        P1.Cargar()
                        P1.Visible = True
                    Case 2
                        P2.NumPosCarga = Bandera
                        P2.Cargar()
                        P2.Visible = True
                    Case 3
                        P3.NumPosCarga = Bandera
                        P3.Cargar()
                        P3.Visible = True
                    Case 4
                        P4.NumPosCarga = Bandera
                        P4.Cargar()
                        P4.Visible = True
                    Case 5
                        P5.NumPosCarga = Bandera
                        P5.Cargar()
                        P5.Visible = True
                    Case 6
                        P6.NumPosCarga = Bandera
                        P6.Cargar()
                        P6.Visible = True
                    Case 7
                        P7.NumPosCarga = Bandera
                        P7.Cargar()
                        P7.Visible = True
                    Case 8
                        P8.NumPosCarga = Bandera
                        P8.Cargar()
                        P8.Visible = True
                    Case 9
                        P9.NumPosCarga = Bandera
                        P9.Cargar()
                        P9.Visible = True
                    Case 10
                        P10.NumPosCarga = Bandera
                        P10.Cargar()
                        P10.Visible = True
                    Case 11
                        P11.NumPosCarga = Bandera
                        P11.Cargar()
                        P11.Visible = True
                    Case 12
                        P12.NumPosCarga = Bandera
                        P12.Cargar()
                        P12.Visible = True
                    Case 13
                        P13.NumPosCarga = Bandera
                        P13.Cargar()
                        P13.Visible = True
                    Case 14
                        P14.NumPosCarga = Bandera
                        P14.Cargar()
                        P14.Visible = True
                    Case 15
                        P15.NumPosCarga = Bandera
                        P15.Cargar()
                        P15.Visible = True
                    Case 16
                        P16.NumPosCarga = Bandera
                        P16.Cargar()
                        P16.Visible = True
                    Case 17
                        P17.NumPosCarga = Bandera
                        P17.Cargar()
                        P17.Visible = True
                    Case 18
                        P18.NumPosCarga = Bandera
                        P18.Cargar()
                        P18.Visible = True
                    Case 19
                        P19.NumPosCarga = Bandera
                        P19.Cargar()
                        P19.Visible = True
                    Case 20
                        P20.NumPosCarga = Bandera
                        P20.Cargar()
                        P20.Visible = True
                End Select


                N += 1
            End While
        Catch
            ' back=-2 is passed here, unlike the back=-1 used elsewhere. The error text is
            ' appended without going through QuitarCambioDeLinea.
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&Error=" & Err.Description)
        Finally
            sqlConn.Close()
        End Try


    End Sub


    '-------------------------------------------------------
    Protected Function LlenarCeros(ByVal Cadena As String, ByVal Tamaño As Integer) As String

        ' Left-pads Cadena with "E" up to Tamaño characters. Each pass adds one "E" until the
        ' remaining room equals the length of Cadena, then adds Cadena and forces the loop to end.
        ' For example, ("5", 3) gives "EE5". A string already Tamaño long or longer, such as
        ' ("12345", 2), is returned whole and unchanged.
        Dim Elementos As String = ""

        For i As Integer = 1 To Tamaño
            If Len(Cadena) + i > Tamaño Then
                Elementos = Elementos + Cadena
                ' Setting the loop variable to its upper bound makes Next finish the loop after
                ' Cadena has been appended once.
                i = Tamaño
            Else
                Elementos = Elementos + "E"
            End If
        Next


        Return Elementos
    End Function

    '-------------------------------------------------------
    Protected Function FormatoNumero(ByVal Numero As Double, ByVal Decimales As Integer) As String
        ' FormatNumber rounds to two decimals and inserts group separators. Removing commas then
        ' gives a plain number, for example 1234.5 becomes "1,234.50" and then "1234.50" under a
        ' culture that groups with commas.
        Dim Resultado As String = FormatNumber(Numero, 2)

        Resultado = Replace(Resultado, ",", "")

        Return Resultado
    End Function

    '-------------------------------------------------------
    Protected Function Manguera(ByVal Producto As Integer, ByVal EstadoPC As Integer) As String

        ' Builds an image file name from a product name and a number grouped from the position
        ' state. For example, Producto 2 with EstadoPC 3 gives "Premium2.gif". A product other
        ' than 1 to 3 leaves the prefix empty (state 1 gives "1.gif"), and an unlisted state
        ' gives, for example, "Diesel.gif".
        Dim Estado As String = ""
        Select Case Producto
            Case 1
                Estado = "Magna"
            Case 2
                Estado = "Premium"
            Case 3
                Estado = "Diesel"
        End Select

        Select Case EstadoPC
            Case 0
                Estado = Estado & "0"
            Case 1, 8, 9, 12, 14
                Estado = Estado & "1"
            Case 2, 3, 4, 5
                Estado = Estado & "2"
            Case 6
                Estado = Estado & "6"
            Case 7
                Estado = Estado & "7"
            Case 10
                Estado = Estado & "10"
            Case 11, 13
                Estado = Estado & "11"
        End Select

        Estado = Estado & ".gif"

        Return Estado
    End Function

    ''' <summary>
    ''' Leaves the page through the clean page, passing the current station number.
    ''' </summary>
    Private Sub BtnCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Response.Redirect("/covesR/comunes/clean.aspx?NumEs=" & CNumEs.Text)
    End Sub

    ''' <summary>
    ''' Prepaid entry. The position must be in state 1, 8 or 11. If it already holds more than 1
    ''' peso of prepaid, the browser is asked to confirm adding more. Otherwise the amount is
    ''' applied at once. CTipoMensaje is set first so a confirm post back routes to AplicaPrepago.
    ''' </summary>
    Private Sub BtnPrepago_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles BtnPrepago.Click
        CTipoMensaje.Text = "Prepago"

        '---- Abre Conexion con el Servidor y la Base Especificados -------------------
        Dim sCmd As SqlCommand
        Dim sqlConn As SqlConnection = Nothing
        Dim ActiveConn As String
        Dim Salir As Boolean = False
        sCmd = New SqlCommand
        Dim sdr As SqlDataReader = Nothing
        Dim Cadena As String = ""
        Dim Prepago As Double
        ActiveConn = Application("Conexion")
        Try
            sqlConn = New SqlConnection(ActiveConn)
            sqlConn.Open()
            sCmd.Connection = sqlConn
        Catch
            ' The connection to the SQL Server failed!
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '-------------------------------------------------------------------------------------------

        Try
            Cadena = "Select EstadoActual, Prepago From TPosCarga  Where NumPosCarga = @NumPosCarga and NumEs = @NumEs"

            sCmd.CommandText = Cadena
            sCmd.Parameters.Clear()
            ' Position and station are sent as the text of the boxes. SQL Server converts them to
            ' the column types, so a non-numeric position fails the query and leads to the error
            ' page.
            sCmd.Parameters.AddWithValue("@NumPosCarga", CNumPosCarga.Text)
            sCmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)

            sdr = sCmd.ExecuteReader()
            sdr.Read()
            ' Prepago is read before the state check so that the decision below can use it after
            ' the reader is closed.
            Prepago = CDbl(sdr("PrePago"))

            ' Only states 1, 8 and 11 accept a prepaid amount. For any other state an alert script
            ' is registered and Salir stops the rest of the handler.
            If sdr("EstadoActual") = "1" Or _
                sdr("EstadoActual") = "8" Or _
                sdr("EstadoActual") = "11" Then
                'Continua
            Else

                Call RegistraScript("alert('No se puede hacer un Prepago a esta Posicion de Carga ya que su estado no lo permite')")
                Salir = True

            End If

            sdr.Close()

        Catch
            ' Closes the connection before the redirect, because this Catch has no Finally.
            sqlConn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, Cadena))
        End Try

        If Not Salir Then
            ' With a balance above 1, for example 50, the registered script calls BtnMasPrepago
            ' with "$50.00" (the format depends on the culture), and the positions are rebound.
            ' The add itself happens when BtnMasPrepago posts back. A balance from 0 up to 1 goes
            ' straight to AplicaPrepago.
            If Prepago > 1 Then
                Call RegistraScript("BtnMasPrepago('" & FormatCurrency(Prepago, 2) & "')")
                Call DoDataBindPosiciones()
            Else

                If Prepago < 0 Then
                    ' A negative balance is folded into the new amount. For example, Prepago -20
                    ' with 100 entered stores 120 in the box, and AplicaPrepago then adds 120 to
                    ' -20, leaving 100.
                    CMontoPrepago.Text = CDbl(CMontoPrepago.Text) + Math.Abs(Prepago)
                End If

                Call AplicaPrepago()
            End If
        End If
        sqlConn.Close()

    End Sub


    ''' <summary>
    ''' Runs after a confirmed prompt, choosing the action from the text that the last button
    ''' handler put in CTipoMensaje. Any other text, including an empty one, does nothing.
    ''' </summary>
    Protected Sub MensajeConfirm()
        Dim Tipo As String

        Tipo = CTipoMensaje.Text


        Select Case Tipo
            Case "Prepago"
                Call AplicaPrepago()
            Case "Cambio"
                Call RegresarCambio()
            Case "Reautorizar"
                Call Reautorizar()
        End Select

    End Sub
    '-------------------------------------------------------

    '-------------------------------------------------------
    Protected Sub AplicaPrepago()
        '---- Abre Conexion con el Servidor y la Base Especificados -------------------
        Dim sCmd As SqlCommand
        ' Adds the amount in CMontoPrepago to the position's PrePago, sets the state to 1
        ' (waiting) and writes a log line for the session user. It is called directly from
        ' BtnPrepago_Click, from BtnMasPrepago_Click, or through MensajeConfirm.
        Dim sqlConn As SqlConnection = Nothing
        Dim ActiveConn As String
        sCmd = New SqlCommand
        Dim Cadena As String = ""
        ActiveConn = Application("Conexion")
        Try
            sqlConn = New SqlConnection(ActiveConn)
            sqlConn.Open()
            sCmd.Connection = sqlConn
        Catch
            ' The connection to the SQL Server failed!
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '-------------------------------------------------------------------------------------------

        Try
            Cadena = "Update TPosCarga Set PrePago = PrePago + @Monto, EstadoActual = 1  Where NumPosCarga = @NumPosCarga and NumEs = @NumEs"
            ' @Monto is sent as text. It is converted to a number in the addition and concatenated
            ' as text in the log description. An amount that does not convert fails the batch and
            ' leads to the error page.
            Cadena = Cadena & " Insert Into TBitacora (NumUsuario, Descripcion, NumPosCarga) Values (@Usuario, 'AplicandoPrePago:' + @Monto, @NumPosCarga)"
            sCmd.CommandText = Cadena
            sCmd.Parameters.Clear()
            sCmd.Parameters.AddWithValue("@Monto", CMontoPrepago.Text)
            sCmd.Parameters.AddWithValue("@NumPosCarga", CNumPosCarga.Text)
            sCmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            sCmd.Parameters.AddWithValue("@Usuario", Session("Usuario_COVES").ToString)

            sCmd.ExecuteNonQuery()

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=" & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, Cadena))
        Finally
            sqlConn.Close()
        End Try

        ' The entry boxes are cleared and focus returns to the position box, ready for the next
        ' sale.
        CNumPosCarga.Text = ""
        CMontoPrepago.Text = ""
        Javascript.SetFocusControl("CNumPosCarga", Me.Page)

    End Sub
    '-------------------------------------------------------
    '-------------------------------------------------------
    Protected Sub RegresarCambio()
        '---- Abre Conexion con el Servidor y la Base Especificados -------------------
        Dim sCmd As SqlCommand
        ' Returns the change by zeroing PrePago, but only if the position is in state 1 or 8. The
        ' check is done inside the SQL batch, so the state is read again at the moment of the
        ' update rather than trusting the check made in BtnCambio_Click.
        Dim sqlConn As SqlConnection = Nothing
        Dim ActiveConn As String
        sCmd = New SqlCommand
        Dim Cadena As String = ""
        ActiveConn = Application("Conexion")
        Try
            sqlConn = New SqlConnection(ActiveConn)
            sqlConn.Open()
            sCmd.Connection = sqlConn
        Catch
            ' The connection to the SQL Server failed!
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '-------------------------------------------------------------------------------------------

        Try
            ' Example: a position in state 8 has PrePago zeroed and goes back to state 1. A
            ' position in state 7 is left as it is, and 'RegresarCambio Error, EstadoActual:' with
            ' the padded state number is logged. If the position does not exist, @EstadoActual
            ' stays NULL and the Else branch runs.
            Cadena = "Declare @EstadoActual int " & _
                    "Select @EstadoActual = EstadoActual From TPosCarga Where (NumPosCarga = @NumPosCarga And NumEs = @NumEs) " & _
                    "if (@EstadoActual = 1 or @EstadoActual = 8) " & _
                        "Update TPosCarga Set PrePago = 0, EstadoActual = 1  " & _
                        "Where NumPosCarga = @NumPosCarga and NumEs = @NumEs " & _
                    "Else Insert Into TBitacora (NumUsuario, Descripcion, NumPosCarga) " & _
                        "Values (0, 'RegresarCambio Error, EstadoActual:'+STR(@EstadoActual), @NumPosCarga) "
            ' This log line is written after either branch, with user number 0, so every call
            ' leaves a 'RegresarCambio' entry.
            Cadena = Cadena & " Insert Into TBitacora (NumUsuario, Descripcion, NumPosCarga) Values (0, 'RegresarCambio', @NumPosCarga)"

            sCmd.CommandText = Cadena
            sCmd.Parameters.Clear()
            sCmd.Parameters.AddWithValue("@NumPosCarga", CNumPosCarga.Text)
            sCmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)

            sCmd.ExecuteNonQuery()

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, Cadena))
        Finally
            sqlConn.Close()
        End Try

    End Sub
    '-------------------------------------------------------
    '-------------------------------------------------------
    Protected Sub Reautorizar()
        '---- Abre Conexion con el Servidor y la Base Especificados -------------------
        Dim sCmd As SqlCommand
        ' Puts the position back into state 1 (waiting) and logs the session user. It is reached
        ' only through MensajeConfirm after the prompt raised by BtnReautorizar_Click.
        Dim sqlConn As SqlConnection = Nothing
        Dim ActiveConn As String
        sCmd = New SqlCommand
        Dim Cadena As String = ""
        ActiveConn = Application("Conexion")
        Try
            sqlConn = New SqlConnection(ActiveConn)
            sqlConn.Open()
            sCmd.Connection = sqlConn
        Catch
            ' The connection to the SQL Server failed!
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '-------------------------------------------------------------------------------------------

        Try
            Cadena = "Update TPosCarga Set EstadoActual = 1  Where NumPosCarga = @NumPosCarga and NumEs = @NumEs"
            Cadena = Cadena & " Insert Into TBitacora (NumUsuario, Descripcion, NumPosCarga) Values (@Usuario, 'ReautorizarVenta, EstadoActual=1', @NumPosCarga)"
            sCmd.CommandText = Cadena
            sCmd.Parameters.Clear()
            sCmd.Parameters.AddWithValue("@NumPosCarga", CNumPosCarga.Text)
            sCmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            sCmd.Parameters.AddWithValue("@Usuario", Session("Usuario_COVES").ToString)

            sCmd.ExecuteNonQuery()

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, Cadena))
        Finally
            sqlConn.Close()
        End Try

    End Sub
    '-------------------------------------------------------
    Private Sub BtnCambio_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles BtnCambio.Click
        ' Salir starts False, so the block below always runs. It is set to True only when the
        ' position's state refuses the change.
        Dim Salir As Boolean
        Dim PrePago As Double
        ' Recording "Cambio" lets a later confirm post back route to RegresarCambio, although this
        ' handler calls it directly.
        CTipoMensaje.Text = "Cambio"
        If Not Salir Then

            '---- Abre Conexion con el Servidor y la Base Especificados -------------------
            Dim sCmd As SqlCommand
            Dim sqlConn As SqlConnection = Nothing
            Dim ActiveConn As String
            sCmd = New SqlCommand
            Dim sdr As SqlDataReader = Nothing
            Dim Cadena As String = ""
            ActiveConn = Application("Conexion")
            Try
                sqlConn = New SqlConnection(ActiveConn)
                sqlConn.Open()
                sCmd.Connection = sqlConn
            Catch
                ' The connection to the SQL Server failed!
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            '-------------------------------------------------------------------------------------------

            Try

                Cadena = "Select PrePago, EstadoActual From TPosCarga Where NumPosCarga = @NumPosCarga and NumEs = @NumEs"

                sCmd.CommandText = Cadena
                sCmd.Parameters.Clear()
                sCmd.Parameters.AddWithValue("@NumPosCarga", CNumPosCarga.Text)
                sCmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)

                sdr = sCmd.ExecuteReader()
                sdr.Read()

                ' Only states 1 and 8 allow change to be returned. The state is read again in
                ' RegresarCambio's own batch.
                If CInt(sdr("EstadoActual")) = 1 Or CInt(sdr("EstadoActual")) = 8 Then


                    Dim Estado As Integer = CInt(sdr("EstadoActual"))
                    PrePago = CDbl(sdr("Prepago"))
                    sdr.Close()

                    ' The state number is written into the statement as text. The @NumPosCarga
                    ' still bound from the select above supplies the position, because the
                    ' parameters are not cleared here.
                    Cadena = " Insert Into TBitacora (NumUsuario, Descripcion, NumPosCarga) Values (0, 'RegresarCambio Inicio, EstadoActual:" & Estado.ToString & "', @NumPosCarga )"

                    sCmd.CommandText = Cadena
                    sCmd.ExecuteNonQuery()

                Else
                    sdr.Close()
                    Mensaje.alert("No se puede regresar el Cambio a esta Posicion de Carga\n\nSu estado no es Esperando")
                    Salir = True
                End If

            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, Cadena))
            Finally
                sqlConn.Close()
            End Try


            If Not Salir Then
                ' A zero or negative balance is refused with an alert. A positive balance, for
                ' example 35.50, is zeroed by RegresarCambio without a further prompt.
                If PrePago > 0 Then
                    Call RegresarCambio()
                Else
                    Mensaje.alert("No se pueden Regresar Cero Pesos")
                End If
            End If

        End If


    End Sub
    '-------------------------------------------------------
    '-------------------------------------------------------
    Private Sub BtnTicket_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles BtnTicket.Click
        ' Queues a ticket for the sale on the selected position. It looks up the station's
        ' self-service printer, then the position's current movement and its amount, and inserts a
        ' pending print with a log line.
        Dim Salir As Boolean

        ' IsNumeric rejects an empty or non-numeric position before any database work.
        If Not IsNumeric(CNumPosCarga.Text) Then
            Mensaje.alert("Por Favor Seleccione la Posicion de Carga de la que desea Imprimir Ticket de la venta")
            Salir = True
        End If

        If Not Salir Then
            '---- Abre Conexion con el Servidor y la Base Especificados -------------------
            Dim sCmd As SqlCommand
            Dim sqlConn As SqlConnection = Nothing
            Dim ActiveConn As String
            sCmd = New SqlCommand
            Dim sdr As SqlDataReader = Nothing
            Dim Cadena As String = ""
            Dim Impresora As Integer
            Dim Monto As Double
            Dim NumMov As Integer
            ActiveConn = Application("Conexion")
            Try
                sqlConn = New SqlConnection(ActiveConn)
                sqlConn.Open()
                sCmd.Connection = sqlConn
            Catch
                ' The connection to the SQL Server failed!
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            '-------------------------------------------------------------------------------------------

            Try
                Cadena = "Select NumImpAutoServicio From TEstaciones Where NumEs = @NumEs"

                sCmd.CommandText = Cadena
                sCmd.Parameters.Clear()
                sCmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)

                sdr = sCmd.ExecuteReader()
                sdr.Read()
                Impresora = CInt(sdr("NumImpAutoServicio"))
                sdr.Close()

            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, Cadena))
            End Try

            Try
                ' The amount comes from TMovs for the NumMov currently stored on the position. If
                ' the position has no movement, the NULL fails the conversion and leads to the
                ' error page.
                Cadena = "Select NumEs, NumMov, Monto=(Select Monto From TMovs Where NumMov = TPosCarga.NumMov) From TPosCarga Where NumPosCarga = @NumPosCarga and NumEs = @NumEs"

                sCmd.CommandText = Cadena
                sCmd.Parameters.Clear()
                sCmd.Parameters.AddWithValue("@NumPosCarga", CNumPosCarga.Text)
                sCmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)

                sdr = sCmd.ExecuteReader()
                sdr.Read()
                NumMov = sdr("NumMov")
                Monto = CDbl(sdr("Monto"))
                sdr.Close()


            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, Cadena))
            End Try

            '-------------------------------------------------------------------------------------------------------------------------------------

            '---- Guarda el Ticket en la Cola de Impresión -------------------------------------------------------------------------------
            Try
                Cadena = "Insert Into TImpresionesPend (NumEs, NumMov, NumImpresora, Monto) " & _
                        "Values (@NumEs, @NumMov, @Impresora, @Monto)"
                Cadena = Cadena & " Insert Into TBitacora (NumUsuario, Descripcion, NumPosCarga) Values (@Usuario, 'ImprimirTicket de Autoservicio', @NumPosCarga)"

                sCmd.CommandText = Cadena
                sCmd.Parameters.Clear()
                sCmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                sCmd.Parameters.AddWithValue("@NumMov", NumMov)
                sCmd.Parameters.AddWithValue("@Impresora", Impresora)
                sCmd.Parameters.AddWithValue("@Monto", Monto)
                sCmd.Parameters.AddWithValue("@Usuario", Session("Usuario_COVES").ToString)
                sCmd.Parameters.AddWithValue("@NumPosCarga", CNumPosCarga.Text)

                sCmd.ExecuteNonQuery()

            Catch
                ' Any failure of the queue insert or the log insert shows this same message. No
                ' redirect happens, and the Finally closes the connection.
                Mensaje.alert("Esta Venta ya esta en la Cola de Impresion")
            Finally
                sqlConn.Close()
            End Try

            '-------------------------------------------------------------------------------------------------------------------------------------


        End If


    End Sub
    '-------------------------------------------------------
    '-------------------------------------------------------

    Private Sub BtnFactura_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles BtnFactura.Click
        ' Opens the invoicing screen for the position's current sale. It reads NumMov for the
        ' position and writes a script that opens a 1024×700 window named "operacion" with that
        ' movement number.
        Dim Salir As Boolean
        Dim NumMov As Integer
        If Not IsNumeric(CNumPosCarga.Text) Then
            Mensaje.alert("Por Favor Seleccione la Posicion de Carga de la que desea Facturar la venta")
            Salir = True
        End If


        If Not Salir Then
            '---- Abre Conexion con el Servidor y la Base Especificados -------------------
            Dim sCmd As SqlCommand
            Dim sqlConn As SqlConnection = Nothing
            Dim ActiveConn As String
            sCmd = New SqlCommand
            Dim sdr As SqlDataReader = Nothing
            Dim Cadena As String = ""
            ActiveConn = Application("Conexion")
            Try
                sqlConn = New SqlConnection(ActiveConn)
                sqlConn.Open()
                sCmd.Connection = sqlConn
            Catch
                ' The connection to the SQL Server failed!
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            '-------------------------------------------------------------------------------------------

            Try
                Cadena = "Select NumEs, NumMov From TPosCarga Where NumPosCarga = @NumPosCarga and NumEs = @NumEs"

                sCmd.CommandText = Cadena
                sCmd.Parameters.Clear()
                sCmd.Parameters.AddWithValue("@NumPosCarga", CNumPosCarga.Text)
                sCmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)

                sdr = sCmd.ExecuteReader()
                sdr.Read()
                NumMov = sdr("NumMov")
                sdr.Close()

            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, Cadena))
            Finally
                sqlConn.Close()
            End Try

            ' Response.Write puts this script ahead of the page markup, so the window opens as the
            ' response loads.
            Response.Write("<script>" & _
                                "var ventana;" & _
                                "ventana = window.open(""/radecred/facturacion/listar_empresas_factura.aspx?opcion=5&NumMov=" & NumMov.ToString & """, ""operacion"", 'resizable=no,width=1024,scrollbars=yes,height=700,left=0,top=0');" & _
                                "ventana.focus();" & _
                           "</script>")
        End If


    End Sub
    '-------------------------------------------------------
    '-------------------------------------------------------
    Private Sub BtnCerrar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        ' Leaves through the clean page, passing the station number and the idenvalidar value from
        ' the session.
        Response.Redirect("/covesR/comunes/clean.aspx?NumEs=" & CNumEs.Text & "&idenvalidar=" & Session("idenvalidar"))
    End Sub
    '-------------------------------------------------------

    Private Sub BtnReautorizar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles BtnReautorizar.Click
        ' Starts a re-authorisation of the sale. It checks the position, then asks the user to
        ' confirm. Only the confirm post back, through MensajeConfirm and Reautorizar, changes the
        ' position.
        Dim Salir As Boolean
        CTipoMensaje.Text = "Reautorizar"

        If Not IsNumeric(CNumPosCarga.Text) Then
            Mensaje.alert("Por Favor Seleccione la Posicion de Carga de la que desea Reautorizar su Venta")
            Salir = True
        End If

        If Not Salir Then
            '---- Abre Conexion con el Servidor y la Base Especificados -------------------
            Dim sCmd As SqlCommand
            Dim sqlConn As SqlConnection = Nothing
            Dim ActiveConn As String
            sCmd = New SqlCommand
            Dim sdr As SqlDataReader = Nothing
            Dim Cadena As String = ""
            ActiveConn = Application("Conexion")
            Try
                sqlConn = New SqlConnection(ActiveConn)
                sqlConn.Open()
                sCmd.Connection = sqlConn
            Catch
                ' The connection to the SQL Server failed!
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            '-------------------------------------------------------------------------------------------

            Try
                Cadena = "Select PrePago, EstadoActual From TPosCarga Where NumPosCarga = @NumPosCarga and NumEs = @NumEs"

                sCmd.CommandText = Cadena
                sCmd.Parameters.Clear()
                sCmd.Parameters.AddWithValue("@NumPosCarga", CNumPosCarga.Text)
                sCmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)

                sdr = sCmd.ExecuteReader()
                sdr.Read()

                ' The position must be in state 8 or 11 and hold prepaid above zero. CInt rounds
                ' to the nearest integer, with halves going to the even one, so a Prepago of 0.40
                ' or 0.50 counts as 0 and is refused, while 1.50 counts as 2.
                If (CInt(sdr("EstadoActual")) = 11 Or CInt(sdr("EstadoActual")) = 8) And CInt(sdr("Prepago")) > 0 Then
                    'continua
                Else
                    Mensaje.alert("No se puede Reautorizar Venta en esta Posicion de Carga que no tiene Prepago Disponible")
                    Salir = True
                End If

                sdr.Close()

            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & encripta.QuitarCambioDeLinea(Err.Description, Cadena))
            Finally
                sqlConn.Close()
            End Try

            If Not Salir Then
                ' The prompt names hid_f as the field for the answer. A confirmed answer posts
                ' back with hid_f as "1", which Page_Load passes to MensajeConfirm, and
                ' "Reautorizar" in CTipoMensaje selects Reautorizar.
                Mensaje.confirm("¿Estás Seguro que deseas Reautorizar la Venta de la Posición" & CNumPosCarga.Text & "?", "hid_f")
            End If

        End If

    End Sub

    '-------------------------------------------------------
    Private Sub BtnActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnActualizar.Click

        ' All detail labels are hidden first. They become visible again only when SecDespacho
        ' falls in one of the ranges below, so a position with any other value shows just the two
        ' display lines.
        LEmpresa.Visible = False
        LRazonSocial.Visible = False
        LCondVehi.Visible = False
        LCondVehiDato.Visible = False
        LMontoAut.Visible = False
        LMontoAutDatoS.Visible = False

        '---- Abre Conexion con el Servidor y la Base Especificados -------------------
        Dim sCmd As SqlCommand
        Dim sqlConn As SqlConnection = Nothing
        Dim ActiveConn As String
        sCmd = New SqlCommand
        Dim sdr As SqlDataReader = Nothing
        Dim Cadena As String = ""
        ActiveConn = Application("Conexion")
        Try
            sqlConn = New SqlConnection(ActiveConn)
            sqlConn.Open()
            sCmd.Connection = sqlConn
        Catch
            ' The connection to the SQL Server failed!
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' Subqueries bring in the company name, the driver's nickname and the vehicle plates
            ' for the position's current sale. Each one is NULL when the position has no matching
            ' record.
            Cadena = "Select DisplayR1, DisplayR2, MontoAut, SecDespacho, Empresa   = (Select RazonSocial From TEmpresas Where NumEmpresa = TPosCarga.NumEmpresa), " & _
                     "Conductor = (Select SobreNombre From TConductores Where NumConductor = TPosCarga.NumConductor), " & _
                     "Vehiculo  = (Select Placas From TVehiculos Where NumVehiculo = TPosCarga.NumVehiculo)" & _
                     " From TPosCarga Where NumPosCarga = @NumPosCarga and NumEs = @NumEs"

            sCmd.CommandText = Cadena
            sCmd.Parameters.Clear()
            sCmd.Parameters.AddWithValue("@NumPosCarga", CNumPosCarga.Text)
            sCmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)

            sdr = sCmd.ExecuteReader()
            sdr.Read()

            LDisplayR1.Text = sdr("DisplayR1")
            LDisplayR2.Text = sdr("DisplayR2")
            ' SecDespacho 1 to 4 shows company, driver and authorised amount. SecDespacho 5 to 8
            ' shows company, plates and authorised amount. The company name is cut to 30
            ' characters.
            Select Case CInt(sdr("SecDespacho"))

                Case 1 To 4
                    LRazonSocial.Text = Left(sdr("Empresa"), 30)
                    LRazonSocial.Visible = True
                    LCondVehiDato.Text = sdr("Conductor")
                    LCondVehiDato.Visible = True
                    LMontoAutDatoS.Text = FormatCurrency(sdr("MontoAut"), 2)
                    LCondVehi.Visible = True
                    LCondVehi.Text = "Conductor"
                    LEmpresa.Visible = True
                    LMontoAut.Visible = True
                    LMontoAutDatoS.Visible = True
                Case 5 To 8
                    LRazonSocial.Text = Left(sdr("Empresa"), 30)
                    LRazonSocial.Visible = True
                    LCondVehiDato.Text = sdr("Vehiculo")
                    LCondVehiDato.Visible = True
                    LMontoAutDatoS.Text = FormatCurrency(sdr("MontoAut"), 2)
                    LCondVehi.Visible = True
                    LEmpresa.Visible = True
                    LCondVehi.Text = "Vehiculo"
                    LMontoAut.Visible = True
                    LMontoAutDatoS.Visible = True
            End Select

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        Finally
            ' The reader is closed only if it was created, since the open or the query may have
            ' failed before ExecuteReader.
            If sdr IsNot Nothing Then sdr.Close()
            sqlConn.Close()
        End Try

        ' After the details are shown, focus moves to the amount box for the prepaid entry.
        Javascript.SetFocusControl("CMontoPrepago", Me.Page)

    End Sub
    '-------------------------------------------------------
    '-------------------------------------------------------
    Protected Sub RegistraScript(ByVal Script As String)
        ' Queues a script to run in the browser when the page loads. It is used here to show
        ' alerts and to call BtnMasPrepago from BtnPrepago_Click.
        Dim Page As System.Web.UI.Page = System.Web.HttpContext.Current.Handler
        ' Ensures exactly one closing semicolon. For example, "alert('x');;" becomes "alert('x');"
        ' and "f()" becomes "f();".
        Script = Script.TrimEnd(";") & ";"
        ' A fresh GUID is used as the key so that several scripts registered in one request do not
        ' replace each other. The final True wraps the code in script tags.
        System.Web.UI.ScriptManager.RegisterStartupScript(Page, Page.GetType(), System.Guid.NewGuid().ToString(), Script, True)
        Page = Nothing
    End Sub
    '-------------------------------------------------------
    Protected Sub BtnMasPrepago_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnMasPrepago.Click
        ' This is the second step of a prepaid entry on a position that already has a balance. It
        ' applies whatever amount and position the boxes hold when the browser posts back.
        Call AplicaPrepago()
    End Sub
    '-------------------------------------------------------
End Class
