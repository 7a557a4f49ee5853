Partial Public Class estado_dispensarios
    Inherits System.Web.UI.Page


#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs during page initialization, before Page_Load, so any designer setup in
    ''' InitializeComponent is in place before the session checks and data binding below.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Authenticates the request, checks this screen's permission and then rebuilds the dispenser
    ''' display. There is no postback check, so the display is also rebuilt on every postback,
    ''' including the one raised by the refresh button.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Session("Action") is overwritten on every load with the sales report address, whichever
		' branch follows, so other pages reading it from the session see this value.
		Session("Action") = "/covesR/dispensarios/reporte_ventas.aspx?algo=0"
		' When Bandera is "1" the credentials arrive in the request itself, so the user is
		' validated and the session filled here, before the numeric check below; without this
		' branch a first visit carrying credentials would be sent back to the main page.
		If Request("Bandera") = "1" Then
			Dim UsuarioCoves As New AccesoCoves
			' ValidarUsuarioCOVES receives the connection string, nickname, password and station
			' number from the request; its results are read back through NumUsuarioCOVES and
			' SobreNombre on the same AccesoCoves instance.
			UsuarioCoves.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), Request("NumEs"))
			Session("Usuario_COVES") = UsuarioCoves.NumUsuarioCOVES
			Session("SobreNombre") = UsuarioCoves.SobreNombre
			' NumEs is copied straight from the request rather than from the validator, and later
			' becomes the @NumEs parameter of the dispenser query.
			Session("NumEs") = Request("NumEs")
		End If

		' A missing or non-numeric user number means no validated session, so the user is sent to
		' the main page with session=1 before any permission lookup or database read.
		If Not IsNumeric(Session("Usuario_COVES")) Then
			Response.Redirect("/covesR/coves.aspx?session=1")
		End If

		Dim VP As New AccesoCoves
		' Permiso is asked about permission 107 for the current user; the handled results are 0,
		' -1 and 1, and only 1 leads quietly on to the data binding.
		Select Case VP.Permiso(Application("Conexion"), Session("Usuario_COVES"), 107)
			Case 0
					' A 0 result sends the user to the configured error page, passing the database
					' name, the server name and the current Err.Description with line breaks
					' removed by encripta.QuitarCambioDeLinea.
					Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
			Case -1
				' The three session messages are set before redirecting so that the main page,
				' opened with mensaje=1, can show why access was refused.
				Session.Item("mensaje1") = "Usuario no tiene Privilegios"
				Session.Item("mensaje2") = "Privilegio Denegado: Estado de Dispensarios"
				Session.Item("mensaje3") = "Opcion: Estado de Dispensarios"
				Response.Redirect("/covesR/coves.aspx?mensaje=1")
			' This case is empty because a granted permission needs no extra step; execution
			' simply continues below the Select.
			Case 1
		End Select

		' Reached only when none of the redirects above fired, since Response.Redirect with a
		' single argument ends the current request.
		DoDataBindCoves()

	End Sub

	''' <summary>
	''' Reads every loading position of the current station and deals them round robin into seven
	''' label columns. Each position becomes an HTML card whose position number, amount and volume
	''' are composed from digit images. It is called both from Page_Load and from the refresh button
	''' handler.
	''' </summary>
	Protected Sub DoDataBindCoves()
        ' All seven columns are emptied first because each one is then built only by appending; on
        ' a refresh postback this method runs twice, once from Page_Load and once from
        ' BtnActualizar_Click, and without the reset each card would appear twice.
        Dispensarios1.Text=""
        Dispensarios2.Text=""
        Dispensarios3.Text=""
        Dispensarios4.Text=""
        Dispensarios5.Text=""
        Dispensarios6.Text=""
        Dispensarios7.Text=""
        ' Label3 is only cleared here; nothing later in this method writes to it.
        Label3.Text=""
		'----Variables---------------------------------------------
		Dim Data As SqlClient.SqlDataReader = Nothing
		Dim Cmd As New System.Data.SqlClient.SqlCommand
		Dim Cnx As SqlClient.SqlConnection = Nothing
		Dim Tempo As String
		Dim sQuery As String
		Dim n As Integer
		Dim z As Integer
		' These hold the character arrays the digit loops walk through: each character is a digit,
		' a decimal point or the padding letter E produced by LlenarCeros.
		Dim NumPosCarga As Array
		Dim Monto As Array
		Dim Volumen As Array
		Dim NumPosCargaActual As Integer
		Dim Bgcolor As String

		'----Variables---------------------------------------------
		Dim StrCnx As String = Application("Conexion")

        sQuery = ""
        ' z is the column that receives the next row, cycling from 1 to 7, and it restarts at the
        ' first column on every call.
        z = 1
        n = 1
        ' The background attribute is the same white for every position; it is spliced into the
        ' outer table tag of each card.
        Bgcolor = "bgColor='#ffffff'"

		'-----Conexion a la base de datos--------
		Try
			' If creating or opening the connection fails, the user goes to the error page with
			' back=-1 and the query below is not reached.
			Cnx = New SqlClient.SqlConnection(StrCnx)
			Cnx.Open()
			Cmd.Connection = Cnx
		Catch
			Response.Redirect(Application("PaginaError") & "?back=-1&err=0")
		End Try

		'----------------------------------------
		Try
			' The joins are written as WHERE conditions, so a position appears only if its
			' company, driver, vehicle and dispatcher numbers all match rows in their tables. The
			' two display strings are trimmed and joined with a space, NumManguera comes from a
			' database function taking position, station and product, and the state and operation
			' mode texts come from correlated subqueries on TTEstadoPC and TTModoOperPC.
			sQuery = "Select " & vbTab & "TEmpresas.NumEmpresa, TConductores.NumConductor, TVehiculos.NumVehiculo, RazonSocial, Conductor = TConductores.SobreNombre, Vehiculo = Placas, Despachador = TDespachadores.SobreNombre, NumPosCarga, Descripcion = TPosCarga.Descripcion, Display=LTrim(RTrim(DisplayR1))+' '+LTrim(RTrim(Displayr2)), EstadoActual, Producto, Monto, Volumen, NumMov, FechaMov, MontoAut, NumManguera=dbo.NumManguera(NumPosCarga, NumEs, Producto), EstadoPC=(Select Descripcion From TTEstadoPC Where EstadoPC = TPosCarga.EstadoActual), ModoOperacion=(Select Descripcion From TTModoOperPC Where ModoOperPC = TPosCarga.ModoActual) From TPosCarga, TEmpresas, TConductores, TVehiculos, TDespachadores Where TPosCarga.NumEmpresa = TEmpresas.NumEmpresa and TPosCarga.NumConductor = TConductores.NumConductor and TPosCarga.NumVehiculo = TVehiculos.NumVehiculo and TPosCarga.NumDespachador = TDespachadores.NumDesp and NumEs = @NumEs"
			Cmd.CommandText = sQuery
			' The station number from the session is bound as a parameter instead of being
			' concatenated into the SQL text.
			Cmd.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
			Data = Cmd.ExecuteReader

				' Each row read produces exactly one card, appended to the column selected by z,
				' in the order the reader returns the rows.
				Do While Data.Read
					Tempo=""
					' The company, driver and vehicle lines are built only when the company number
					' is positive, and the driver and vehicle lines further require their own
					' numbers to be positive; the block ends with two carriage returns to set it
					' apart from the authorization details that follow.
					If Data.Item("NumEmpresa") > 0 then
						Tempo = "Empresa: " + Trim(Data.Item("RazonSocial"))
						If Data.Item("NumConductor") > 0 then	Tempo = Tempo & vbcr & "Conductor: "+ Data.Item("Conductor")
						If Data.Item("NumVehiculo") > 0 then Tempo = Tempo & vbcr & "Vehiculo: " + Data.Item("Vehiculo")
						Tempo = Tempo & vbCr & vbCr
					End If
					'MontoAut, NumManguera, NumMov, FechaMov Despachador

					Tempo = Tempo + "Monto Aut.: "+FormatCurrency(Data.Item("MontoAut"),2)+vbCr & "Folio: "+Data.Item("NumMov").ToString+vbCr & "Fecha: "+Fechas.FechaHora(Data.Item("FechaMov"))+vbCr & "Despachador: " + Data.Item("Despachador")
					' The tooltip text is HTML-encoded and its apostrophes turned into the &#39;
					' entity because it is placed inside the single-quoted alt attribute of the
					' hose image, where a bare apostrophe would end the attribute early. The vbCr
					' separators added above stay inside the encoded value.
					Tempo = Replace(Server.HtmlEncode(Tempo), "'", "&#39;")

					' The position number is padded to two characters: for position 5,
					' LlenarCeros("5", 2) gives "E5", drawn as a blank image followed by the 5
					' image. A position number of two or more digits is used as it is.
					NumPosCarga = LlenarCeros(Data.Item("NumPosCarga").ToString , 2).ToCharArray
					NumPosCargaActual = Data.Item("NumPosCarga")
					' Amount and volume go through FormatoNumero and are padded to seven
					' characters: 45.5 becomes "45.50" and then "EE45.50", drawn as two blanks, 4,
					' 5, point, 5 and 0. Text already seven characters or longer, such as
					' "1234.50", passes through unchanged.
					Monto = LlenarCeros(FormatoNumero(Data.Item("Monto"),2),7).ToCharArray
					Volumen = LlenarCeros(FormatoNumero(Data.Item("Volumen"),2),7).ToCharArray

					' The seven Case blocks build identical markup and differ only in the target
					' label and the next value of z, so any change to the card layout must be
					' repeated in all seven.
					Select case z
						Case 1
							' The card's outer table opens with the hose image that Manguera picks
							' from product and current state, carrying the tooltip in its alt
							' text, followed by the nested gray table holding the digit displays.
							Dispensarios1.Text = Dispensarios1.Text + "<table border='1' cellspacing='0' width='75' "+Bgcolor+"><tr><td><table><tr><td><img width='35' alt='" & Tempo & "' src='/covesR/design/imagenes/"+Manguera(Data.Item("Producto"),Data.Item("EstadoActual"))+"'></td><td><table border='1'><tr><td><table bgcolor='#C0C0C0'><tr><td align='middle'>"
							' Position digits use the wider 10-pixel images whose file names end
							' in G, so digit 3 is drawn from 3G.jpg; the padding letter E draws
							' Blanco.jpg.
							For n = 0 To UBound (NumPosCarga)
								If NumPosCarga(n) = "E" Then
									Dispensarios1.Text = Dispensarios1.Text + "<img width='10' src='/covesR/design/imagenes/numeros/Blanco.jpg'>"
								Else
									Dispensarios1.Text = Dispensarios1.Text + "<img width='10' src='/covesR/design/imagenes/numeros/"&NumPosCarga(n)&"G.jpg'>"
								End If
							Next
							Dispensarios1.Text = Dispensarios1.Text + "</td></tr><tr><td align='center'><font size='1'>Monto<font><br />"
							' Amount characters use 5-pixel images: the decimal point maps to
							' Punto.jpg, E to Blanco.jpg and any other character to the image
							' named after it, so digit 7 is drawn from 7.jpg.
							For n = 0 To UBound (Monto)
								If Monto(n) = "." Then
									Dispensarios1.Text = Dispensarios1.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Punto.jpg'>"
								ElseIf Monto(n) = "E" Then
										Dispensarios1.Text = Dispensarios1.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Blanco.jpg'>"
								Else
									Dispensarios1.Text = Dispensarios1.Text + "<img width='5' src='/covesR/design/imagenes/numeros/"&Monto(n)&".jpg'>"
								End If
							Next
							' Volume is drawn with exactly the same character-to-image rule as the
							' amount.
							Dispensarios1.Text = Dispensarios1.Text + "</td></tr><tr><td align='center'><font size='1'>Volumen<font><br />"
							For n = 0 To UBound (Volumen)
								If Volumen(n) = "." Then
									Dispensarios1.Text = Dispensarios1.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Punto.jpg'>"
								ElseIf Volumen(n) = "E" Then
										Dispensarios1.Text = Dispensarios1.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Blanco.jpg'>"
								Else
									Dispensarios1.Text = Dispensarios1.Text + "<img width='5' src='/covesR/design/imagenes/numeros/"&Volumen(n)&".jpg'>"
								End If
							Next
							' These appends close the nested digit tables and the image row, then
							' add a centered row with the position description and its state text
							' in bold, ending with the horizontal rule that separates cards within
							' a column.
							Dispensarios1.Text = Dispensarios1.Text + "</td></tr>"
							Dispensarios1.Text = Dispensarios1.Text + "</table></td></tr></table>"
							Dispensarios1.Text = Dispensarios1.Text + "</td>"
							Dispensarios1.Text = Dispensarios1.Text + "</tr>"
							Dispensarios1.Text = Dispensarios1.Text + "</table>"
							Dispensarios1.Text = Dispensarios1.Text + "</td>"
							Dispensarios1.Text = Dispensarios1.Text + "</tr>"
							Dispensarios1.Text = Dispensarios1.Text + "<tr>"
							Dispensarios1.Text = Dispensarios1.Text + "<td align='center'>"
							' Descripcion is the position's description column and EstadoPC here
							' is the text returned by the TTEstadoPC subquery, not the numeric
							' EstadoActual that Manguera receives.
							Dispensarios1.Text = Dispensarios1.Text + "<font size='1'>" + Data.Item("Descripcion") + "</font><br />"
							Dispensarios1.Text = Dispensarios1.Text + "<font size='1'><b>" + Data.Item("EstadoPC") + "</b></font>"
							Dispensarios1.Text = Dispensarios1.Text + "</td>"
							Dispensarios1.Text = Dispensarios1.Text + "</tr>"
							Dispensarios1.Text = Dispensarios1.Text + "</table><hr>"
							' Advancing z sends the next row to the next column, so row 1 lands in
							' column 1, row 7 in column 7 and row 8 back in column 1.
							z=2
						Case 2
							Dispensarios2.Text = Dispensarios2.Text + "<table border='1' cellspacing='0' width='75' "+Bgcolor+"><tr><td><table><tr><td><img width='35' alt='" & Tempo & "' src='/covesR/design/imagenes/"+Manguera(Data.Item("Producto"),Data.Item("EstadoActual"))+"'></td><td><table border='1'><tr><td><table bgcolor='#C0C0C0'><tr><td align='middle'>"
							For n = 0 To UBound (NumPosCarga)
								If NumPosCarga(n) = "E" Then
									Dispensarios2.Text = Dispensarios2.Text + "<img width='10' src='/covesR/design/imagenes/numeros/Blanco.jpg'>"
								Else
									Dispensarios2.Text = Dispensarios2.Text + "<img width='10' src='/covesR/design/imagenes/numeros/"&NumPosCarga(n)&"G.jpg'>"
								End If
							Next
							Dispensarios2.Text = Dispensarios2.Text + "</td></tr><tr><td align='center'><font size='1'>Monto<font><br />"
							For n = 0 To UBound (Monto)
								If Monto(n) = "." Then
									Dispensarios2.Text = Dispensarios2.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Punto.jpg'>"
								ElseIf Monto(n) = "E" Then
										Dispensarios2.Text = Dispensarios2.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Blanco.jpg'>"
								Else
									Dispensarios2.Text = Dispensarios2.Text + "<img width='5' src='/covesR/design/imagenes/numeros/"&Monto(n)&".jpg'>"
								End If
							Next
							Dispensarios2.Text = Dispensarios2.Text + "</td></tr><tr><td align='center'><font size='1'>Volumen<font><br />"
							For n = 0 To UBound (Volumen)
								If Volumen(n) = "." Then
									Dispensarios2.Text = Dispensarios2.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Punto.jpg'>"
								ElseIf Volumen(n) = "E" Then
										Dispensarios2.Text = Dispensarios2.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Blanco.jpg'>"
								Else
									Dispensarios2.Text = Dispensarios2.Text + "<img width='5' src='/covesR/design/imagenes/numeros/"&Volumen(n)&".jpg'>"
								End If
							Next
							Dispensarios2.Text = Dispensarios2.Text + "</td></tr>"
							Dispensarios2.Text = Dispensarios2.Text + "</table></td></tr></table>"
							Dispensarios2.Text = Dispensarios2.Text + "</td>"
							Dispensarios2.Text = Dispensarios2.Text + "</tr>"
							Dispensarios2.Text = Dispensarios2.Text + "</table>"
							Dispensarios2.Text = Dispensarios2.Text + "</td>"
							Dispensarios2.Text = Dispensarios2.Text + "</tr>"
							Dispensarios2.Text = Dispensarios2.Text + "<tr>"
							Dispensarios2.Text = Dispensarios2.Text + "<td align='center'>"
							Dispensarios2.Text = Dispensarios2.Text + "<font size='1'>" + Data.Item("Descripcion") + "</font><br />"
							Dispensarios2.Text = Dispensarios2.Text + "<font size='1'><b>" + Data.Item("EstadoPC") + "</b></font>"
							Dispensarios2.Text = Dispensarios2.Text + "</td>"
							Dispensarios2.Text = Dispensarios2.Text + "</tr>"
							Dispensarios2.Text = Dispensarios2.Text + "</table><hr>"
							z=3
						Case 3
							Dispensarios3.Text = Dispensarios3.Text + "<table border='1' cellspacing='0' width='75' "+Bgcolor+"><tr><td><table><tr><td><img width='35' alt='" & Tempo & "' src='/covesR/design/imagenes/"+Manguera(Data.Item("Producto"),Data.Item("EstadoActual"))+"'></td><td><table border='1'><tr><td><table bgcolor='#C0C0C0'><tr><td align='middle'>"
							For n = 0 To UBound (NumPosCarga)
								If NumPosCarga(n) = "E" Then
									Dispensarios3.Text = Dispensarios3.Text + "<img width='10' src='/covesR/design/imagenes/numeros/Blanco.jpg'>"
								Else
									Dispensarios3.Text = Dispensarios3.Text + "<img width='10' src='/covesR/design/imagenes/numeros/"&NumPosCarga(n)&"G.jpg'>"
								End If
							Next
							Dispensarios3.Text = Dispensarios3.Text + "</td></tr><tr><td align='center'><font size='1'>Monto<font><br />"
							For n = 0 To UBound (Monto)
								If Monto(n) = "." Then
									Dispensarios3.Text = Dispensarios3.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Punto.jpg'>"
								ElseIf Monto(n) = "E" Then
										Dispensarios3.Text = Dispensarios3.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Blanco.jpg'>"
								Else
									Dispensarios3.Text = Dispensarios3.Text + "<img width='5' src='/covesR/design/imagenes/numeros/"&Monto(n)&".jpg'>"
								End If
							Next
							Dispensarios3.Text = Dispensarios3.Text + "</td></tr><tr><td align='center'><font size='1'>Volumen<font><br />"
							For n = 0 To UBound (Volumen)
								If Volumen(n) = "." Then
									Dispensarios3.Text = Dispensarios3.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Punto.jpg'>"
								ElseIf Volumen(n) = "E" Then
										Dispensarios3.Text = Dispensarios3.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Blanco.jpg'>"
								Else
									Dispensarios3.Text = Dispensarios3.Text + "<img width='5' src='/covesR/design/imagenes/numeros/"&Volumen(n)&".jpg'>"
								End If
							Next
							Dispensarios3.Text = Dispensarios3.Text + "</td></tr>"
							Dispensarios3.Text = Dispensarios3.Text + "</table></td></tr></table>"
							Dispensarios3.Text = Dispensarios3.Text + "</td>"
							Dispensarios3.Text = Dispensarios3.Text + "</tr>"
							Dispensarios3.Text = Dispensarios3.Text + "</table>"
							Dispensarios3.Text = Dispensarios3.Text + "</td>"
							Dispensarios3.Text = Dispensarios3.Text + "</tr>"
							Dispensarios3.Text = Dispensarios3.Text + "<tr>"
							Dispensarios3.Text = Dispensarios3.Text + "<td align='center'>"
							Dispensarios3.Text = Dispensarios3.Text + "<font size='1'>" + Data.Item("Descripcion") + "</font><br />"
							Dispensarios3.Text = Dispensarios3.Text + "<font size='1'><b>" + Data.Item("EstadoPC") + "</b></font>"
							Dispensarios3.Text = Dispensarios3.Text + "</td>"
							Dispensarios3.Text = Dispensarios3.Text + "</tr>"
							Dispensarios3.Text = Dispensarios3.Text + "</table><hr>"
							z=4
						Case 4
							Dispensarios4.Text = Dispensarios4.Text + "<table border='1' cellspacing='0' width='75' "+Bgcolor+"><tr><td><table><tr><td><img width='35' alt='" & Tempo & "' src='/covesR/design/imagenes/"+Manguera(Data.Item("Producto"),Data.Item("EstadoActual"))+"'></td><td><table border='1'><tr><td><table bgcolor='#C0C0C0'><tr><td align='middle'>"
							For n = 0 To UBound (NumPosCarga)
								If NumPosCarga(n) = "E" Then
									Dispensarios4.Text = Dispensarios4.Text + "<img width='10' src='/covesR/design/imagenes/numeros/Blanco.jpg'>"
								Else
									Dispensarios4.Text = Dispensarios4.Text + "<img width='10' src='/covesR/design/imagenes/numeros/"&NumPosCarga(n)&"G.jpg'>"
								End If
							Next
							Dispensarios4.Text = Dispensarios4.Text + "</td></tr><tr><td align='center'><font size='1'>Monto<font><br />"
							For n = 0 To UBound (Monto)
								If Monto(n) = "." Then
									Dispensarios4.Text = Dispensarios4.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Punto.jpg'>"
								ElseIf Monto(n) = "E" Then
										Dispensarios4.Text = Dispensarios4.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Blanco.jpg'>"
								Else
									Dispensarios4.Text = Dispensarios4.Text + "<img width='5' src='/covesR/design/imagenes/numeros/"&Monto(n)&".jpg'>"
								End If
							Next
							Dispensarios4.Text = Dispensarios4.Text + "</td></tr><tr><td align='center'><font size='1'>Volumen<font><br />"
							For n = 0 To UBound (Volumen)
								If Volumen(n) = "." Then
									Dispensarios4.Text = Dispensarios4.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Punto.jpg'>"
								ElseIf Volumen(n) = "E" Then
										Dispensarios4.Text = Dispensarios4.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Blanco.jpg'>"
								Else
									Dispensarios4.Text = Dispensarios4.Text + "<img width='5' src='/covesR/design/imagenes/numeros/"&Volumen(n)&".jpg'>"
								End If
							Next
							Dispensarios4.Text = Dispensarios4.Text + "</td></tr>"
							Dispensarios4.Text = Dispensarios4.Text + "</table></td></tr></table>"
							Dispensarios4.Text = Dispensarios4.Text + "</td>"
							Dispensarios4.Text = Dispensarios4.Text + "</tr>"
							Dispensarios4.Text = Dispensarios4.Text + "</table>"
							Dispensarios4.Text = Dispensarios4.Text + "</td>"
							Dispensarios4.Text = Dispensarios4.Text + "</tr>"
							Dispensarios4.Text = Dispensarios4.Text + "<tr>"
							Dispensarios4.Text = Dispensarios4.Text + "<td align='center'>"
							Dispensarios4.Text = Dispensarios4.Text + "<font size='1'>" + Data.Item("Descripcion") + "</font><br />"
							Dispensarios4.Text = Dispensarios4.Text + "<font size='1'><b>" + Data.Item("EstadoPC") + "</b></font>"
							Dispensarios4.Text = Dispensarios4.Text + "</td>"
							Dispensarios4.Text = Dispensarios4.Text + "</tr>"
							Dispensarios4.Text = Dispensarios4.Text + "</table><hr>"
							z=5
						Case 5
							Dispensarios5.Text = Dispensarios5.Text + "<table border='1' cellspacing='0' width='75' "+Bgcolor+"><tr><td><table><tr><td><img width='35' alt='" & Tempo & "' src='/covesR/design/imagenes/"+Manguera(Data.Item("Producto"),Data.Item("EstadoActual"))+"'></td><td><table border='1'><tr><td><table bgcolor='#C0C0C0'><tr><td align='middle'>"
							For n = 0 To UBound (NumPosCarga)
								If NumPosCarga(n) = "E" Then
									Dispensarios5.Text = Dispensarios5.Text + "<img width='10' src='/covesR/design/imagenes/numeros/Blanco.jpg'>"
								Else
									Dispensarios5.Text = Dispensarios5.Text + "<img width='10' src='/covesR/design/imagenes/numeros/"&NumPosCarga(n)&"G.jpg'>"
								End If
							Next
							Dispensarios5.Text = Dispensarios5.Text + "</td></tr><tr><td align='center'><font size='1'>Monto<font><br />"
							For n = 0 To UBound (Monto)
								If Monto(n) = "." Then
									Dispensarios5.Text = Dispensarios5.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Punto.jpg'>"
								ElseIf Monto(n) = "E" Then
										Dispensarios5.Text = Dispensarios5.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Blanco.jpg'>"
								Else
									Dispensarios5.Text = Dispensarios5.Text + "<img width='5' src='/covesR/design/imagenes/numeros/"&Monto(n)&".jpg'>"
								End If
							Next
							Dispensarios5.Text = Dispensarios5.Text + "</td></tr><tr><td align='center'><font size='1'>Volumen<font><br />"
							For n = 0 To UBound (Volumen)
								If Volumen(n) = "." Then
									Dispensarios5.Text = Dispensarios5.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Punto.jpg'>"
								ElseIf Volumen(n) = "E" Then
										Dispensarios5.Text = Dispensarios5.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Blanco.jpg'>"
								Else
									Dispensarios5.Text = Dispensarios5.Text + "<img width='5' src='/covesR/design/imagenes/numeros/"&Volumen(n)&".jpg'>"
								End If
							Next
							Dispensarios5.Text = Dispensarios5.Text + "</td></tr>"
							Dispensarios5.Text = Dispensarios5.Text + "</table></td></tr></table>"
							Dispensarios5.Text = Dispensarios5.Text + "</td>"
							Dispensarios5.Text = Dispensarios5.Text + "</tr>"
							Dispensarios5.Text = Dispensarios5.Text + "</table>"
							Dispensarios5.Text = Dispensarios5.Text + "</td>"
							Dispensarios5.Text = Dispensarios5.Text + "</tr>"
							Dispensarios5.Text = Dispensarios5.Text + "<tr>"
							Dispensarios5.Text = Dispensarios5.Text + "<td align='center'>"
							Dispensarios5.Text = Dispensarios5.Text + "<font size='1'>" + Data.Item("Descripcion") + "</font><br />"
							Dispensarios5.Text = Dispensarios5.Text + "<font size='1'><b>" + Data.Item("EstadoPC") + "</b></font>"
							Dispensarios5.Text = Dispensarios5.Text + "</td>"
							Dispensarios5.Text = Dispensarios5.Text + "</tr>"
							Dispensarios5.Text = Dispensarios5.Text + "</table><hr>"
							z=6
						Case 6
							Dispensarios6.Text = Dispensarios6.Text + "<table border='1' cellspacing='0' width='75' "+Bgcolor+"><tr><td><table><tr><td><img width='35' alt='" & Tempo & "' src='/covesR/design/imagenes/"+Manguera(Data.Item("Producto"),Data.Item("EstadoActual"))+"'></td><td><table border='1'><tr><td><table bgcolor='#C0C0C0'><tr><td align='middle'>"
							For n = 0 To UBound (NumPosCarga)
								If NumPosCarga(n) = "E" Then
									Dispensarios6.Text = Dispensarios6.Text + "<img width='10' src='/covesR/design/imagenes/numeros/Blanco.jpg'>"
								Else
									Dispensarios6.Text = Dispensarios6.Text + "<img width='10' src='/covesR/design/imagenes/numeros/"&NumPosCarga(n)&"G.jpg'>"
								End If
							Next
							Dispensarios6.Text = Dispensarios6.Text + "</td></tr><tr><td align='center'><font size='1'>Monto<font><br />"
							For n = 0 To UBound (Monto)
								If Monto(n) = "." Then
									Dispensarios6.Text = Dispensarios6.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Punto.jpg'>"
								ElseIf Monto(n) = "E" Then
										Dispensarios6.Text = Dispensarios6.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Blanco.jpg'>"
								Else
									Dispensarios6.Text = Dispensarios6.Text + "<img width='5' src='/covesR/design/imagenes/numeros/"&Monto(n)&".jpg'>"
								End If
							Next
							Dispensarios6.Text = Dispensarios6.Text + "</td></tr><tr><td align='center'><font size='1'>Volumen<font><br />"
							For n = 0 To UBound (Volumen)
								If Volumen(n) = "." Then
									Dispensarios6.Text = Dispensarios6.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Punto.jpg'>"
								ElseIf Volumen(n) = "E" Then
										Dispensarios6.Text = Dispensarios6.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Blanco.jpg'>"
								Else
									Dispensarios6.Text = Dispensarios6.Text + "<img width='5' src='/covesR/design/imagenes/numeros/"&Volumen(n)&".jpg'>"
								End If
							Next
							Dispensarios6.Text = Dispensarios6.Text + "</td></tr>"
							Dispensarios6.Text = Dispensarios6.Text + "</table></td></tr></table>"
							Dispensarios6.Text = Dispensarios6.Text + "</td>"
							Dispensarios6.Text = Dispensarios6.Text + "</tr>"
							Dispensarios6.Text = Dispensarios6.Text + "</table>"
							Dispensarios6.Text = Dispensarios6.Text + "</td>"
							Dispensarios6.Text = Dispensarios6.Text + "</tr>"
							Dispensarios6.Text = Dispensarios6.Text + "<tr>"
							Dispensarios6.Text = Dispensarios6.Text + "<td align='center'>"
							Dispensarios6.Text = Dispensarios6.Text + "<font size='1'>" + Data.Item("Descripcion") + "</font><br />"
							Dispensarios6.Text = Dispensarios6.Text + "<font size='1'><b>" + Data.Item("EstadoPC") + "</b></font>"
							Dispensarios6.Text = Dispensarios6.Text + "</td>"
							Dispensarios6.Text = Dispensarios6.Text + "</tr>"
							Dispensarios6.Text = Dispensarios6.Text + "</table><hr>"
							z=7
						Case 7
							Dispensarios7.Text = Dispensarios7.Text + "<table border='1' cellspacing='0' width='75' "+Bgcolor+"><tr><td><table><tr><td><img width='35' alt='" & Tempo & "' src='/covesR/design/imagenes/"+Manguera(Data.Item("Producto"),Data.Item("EstadoActual"))+"'></td><td><table border='1'><tr><td><table bgcolor='#C0C0C0'><tr><td align='middle'>"
							For n = 0 To UBound (NumPosCarga)
								If NumPosCarga(n) = "E" Then
									Dispensarios7.Text = Dispensarios7.Text + "<img width='10' src='/covesR/design/imagenes/numeros/Blanco.jpg'>"
								Else
									Dispensarios7.Text = Dispensarios7.Text + "<img width='10' src='/covesR/design/imagenes/numeros/"&NumPosCarga(n)&"G.jpg'>"
								End If
							Next
							Dispensarios7.Text = Dispensarios7.Text + "</td></tr><tr><td align='center'><font size='1'>Monto<font><br />"
							For n = 0 To UBound (Monto)
								If Monto(n) = "." Then
									Dispensarios7.Text = Dispensarios7.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Punto.jpg'>"
								ElseIf Monto(n) = "E" Then
										Dispensarios7.Text = Dispensarios7.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Blanco.jpg'>"
								Else
									Dispensarios7.Text = Dispensarios7.Text + "<img width='5' src='/covesR/design/imagenes/numeros/"&Monto(n)&".jpg'>"
								End If
							Next
							Dispensarios7.Text = Dispensarios7.Text + "</td></tr><tr><td align='center'><font size='1'>Volumen<font><br />"
							For n = 0 To UBound (Volumen)
								If Volumen(n) = "." Then
									Dispensarios7.Text = Dispensarios7.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Punto.jpg'>"
								ElseIf Volumen(n) = "E" Then
										Dispensarios7.Text = Dispensarios7.Text + "<img width='5' src='/covesR/design/imagenes/numeros/Blanco.jpg'>"
								Else
									Dispensarios7.Text = Dispensarios7.Text + "<img width='5' src='/covesR/design/imagenes/numeros/"&Volumen(n)&".jpg'>"
								End If
							Next
							Dispensarios7.Text = Dispensarios7.Text + "</td></tr>"
							Dispensarios7.Text = Dispensarios7.Text + "</table></td></tr></table>"
							Dispensarios7.Text = Dispensarios7.Text + "</td>"
							Dispensarios7.Text = Dispensarios7.Text + "</tr>"
							Dispensarios7.Text = Dispensarios7.Text + "</table>"
							Dispensarios7.Text = Dispensarios7.Text + "</td>"
							Dispensarios7.Text = Dispensarios7.Text + "</tr>"
							Dispensarios7.Text = Dispensarios7.Text + "<tr>"
							Dispensarios7.Text = Dispensarios7.Text + "<td align='center'>"
							Dispensarios7.Text = Dispensarios7.Text + "<font size='1'>" + Data.Item("Descripcion") + "</font><br />"
							Dispensarios7.Text = Dispensarios7.Text + "<font size='1'><b>" + Data.Item("EstadoPC") + "</b></font>"
							Dispensarios7.Text = Dispensarios7.Text + "</td>"
							Dispensarios7.Text = Dispensarios7.Text + "</tr>"
							Dispensarios7.Text = Dispensarios7.Text + "</table><hr>"
							' The last column wraps z back to 1, closing the seven-column cycle.
							z=1
					End Select

				Loop

				' Leaving here still runs the Finally block, so the connection is closed on the
				' normal path as well.
				Exit Sub

		Catch
			' A failure while querying or rendering sends the user to the error page with back=-2,
			' appending the error description to the address.
			Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&Error=" & Err.Description)
		Finally
			' Runs on both the normal and the failing path, closing the connection opened above.
			Cnx.Close()
		End Try
	End Sub


    ''' <summary>
    ''' Builds the hose image file name from the product name, a state group suffix and ".gif"; for
    ''' example product 2 in state 4 gives "Premium2.gif" and product 3 in state 0 gives
    ''' "Diesel0.gif".
    ''' </summary>
    Protected Function Manguera(ByVal Producto As Integer, ByVal EstadoPC As Integer) As String
		Dim Desc As String = ""

		' A product other than 1, 2 or 3 leaves the name empty, so only the suffix and extension
		' remain, as in "7.gif" for state 7.
		Select Case Producto
			Case 1
				Desc="Magna"
			Case 2
				Desc="Premium"
			Case 3
				Desc="Diesel"
		End Select

		' Several states share one image: 1, 8, 9, 12 and 14 all take suffix 1, states 2 to 5 take
		' suffix 2, 11 and 13 take suffix 11, while 0, 6, 7 and 10 keep their own number. A state
		' outside these cases adds no suffix, giving names such as "Magna.gif".
		Select Case EstadoPC
			Case 0	' Dispensario sin instrucciones
				Desc+="0"
			'Dispensando
			Case 1,8,9,12,14	' 9-Pre-pagado autorizando, 12-Autorizando incompleto de prepago
				Desc+="1"
			Case 2,3,4,5	' 2-Carga detenido manual, 3-Detenido por volumen, 4-Detenido por monto, 5-Detenido por precio
				Desc+="2"
			Case 6	' Lista para cargar
				Desc+="6"
			Case 7	' Despachando
				Desc+="7"
			Case 10	' Esperando retirar pistola
				Desc+="10"
			Case 11,13	' 11-Fin de autorizacion, 13-Poll nivel
				Desc+="11"
		End Select

		' The extension is appended in every case, so the returned name is never empty.
		Desc+=".gif"

		Return Desc
    End Function

    ''' <summary>
    ''' Left-pads Cadena with the letter E up to Tamaño characters; the rendering loops draw each E
    ''' as a blank digit image. Each pass adds one E until the remaining slots equal the length of
    ''' Cadena, then appends Cadena once and forces the loop to finish.
    ''' </summary>
    Protected Function LlenarCeros(ByVal Cadena As String, ByVal Tamaño As Integer) As String
		Dim Temp As String = ""
		Dim n As Integer = 1

		For n = 1 To Tamaño
			' With Cadena "45.50" and Tamaño 7, passes 1 and 2 fail the test because 5+1 and 5+2
			' are not greater than 7, adding two E characters; on pass 3, 5+3 exceeds 7, so the
			' text is appended, giving "EE45.50".
			If Len(Cadena) + n > Tamaño Then
				Temp += Cadena
				' Setting n to Tamaño makes Next step past the upper bound, so Cadena is appended
				' only once. When Cadena is already at least Tamaño long, the first pass appends
				' it whole and nothing is trimmed.
				n = Tamaño
			Else
				Temp += "E"
			End If
		Next
		Return Temp
    End Function

    ''' <summary>
    ''' Turns a number into the plain text that the digit-image loops draw, containing digits and
    ''' the decimal separator but no grouping commas.
    ''' </summary>
    Protected Function FormatoNumero(ByVal Numero As Double, ByVal Decimales As Integer) As String
		Dim Temp As String = ""

		' FormatNumber is always given two decimals here and follows the current culture, so with
		' comma grouping 1234.5 becomes "1,234.50", and after the replace below "1234.50".
		Temp = FormatNumber(Numero, 2)
		Temp = Replace(Temp, ",", "")

		Return Temp
    End Function

    ''' <summary>
    ''' The refresh button rebuilds the columns from current database data; Page_Load has already
    ''' done the same during this postback, and the reset at the start of DoDataBindCoves keeps the
    ''' output from doubling.
    ''' </summary>
    Protected Sub BtnActualizar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles BtnActualizar.Click
		DoDataBindCoves()
	End Sub


End Class
