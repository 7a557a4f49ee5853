<%
	Dim opcion120, opcion67, opcion55, opcion110, opcion109, opcion13 As Boolean
	Dim Connection As System.Data.SqlClient.SqlConnection = Nothing
	Dim myCommand As New System.Data.SqlClient.SqlCommand
	Dim opcion91, opcion14, opcion43, opcion53, opcion51, opcion12, opcion42, opcion11, opcion41, opcion107, opcion103, opcion69, opcion71, opcion73 As Boolean
	Dim PumpNumberEnabler As Integer
	Dim opcion105 As Boolean
	Dim myReader As System.Data.SqlClient.SqlDataReader = Nothing
	Dim opcion101, opcion57, opcion63 As Boolean
	Dim strSQL As String
	Dim connectionString As String = CStr(Application("Conexion"))

	strSQL = ""
	opcion11 = false
	opcion12 = false
	opcion13 = false
	opcion14 = false
	opcion41 = false
	opcion42 = false
	opcion43 = false
	opcion69 = false
	opcion53 = false
	opcion55 = false
	opcion71 = false
	opcion73 = false
	opcion51 = false
	opcion91 = false
	opcion120 = false
	opcion101 = false
	opcion67 = false
	opcion57 = false
	opcion63 = false
	opcion103 = false
	opcion105 = false
	opcion107 = false
	opcion110 = false
	opcion109 = false

	if isnumeric(Session("Usuario_COVES")) then

		Connection = New System.Data.SqlClient.SqlConnection(connectionString)
		Connection.Open()
		myCommand.Connection = Connection

		strSQL = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) From TUsuariosCoves left outer join TOpcionesCovesAut on " _
		& "TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves " _
		& "Where TOpcionesCovesAut.NumUsuarioCoves = @NumUsuarioCoves"

		myCommand.CommandText = strSQL
		myCommand.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES"))
		myReader = myCommand.ExecuteReader()

		while myReader.Read()
			PumpNumberEnabler = CInt(myReader("PumpNumberEnabler"))
			Select Case myReader("opcion")
				Case "11"
					opcion11 = true
				Case "12"
					opcion12 = true
				Case "13"
					opcion13 = true
				Case "14"
					opcion14 = true
				Case "41"
					opcion41 = true
				Case "42"
					opcion42 = true
				Case "43"
					opcion43 = true
				Case "51"
					opcion51 = true
				Case "53"
					opcion53 = true
				Case "55"
					opcion55 = true
				Case "57"
					opcion57 = true
				Case "63"
					opcion63 = true
				Case "67"
					opcion67 = true
				Case "69"
					opcion69 = true
				Case "71"
					opcion71 = true
				Case "73"
					opcion73 = true
				Case "91"
					opcion91 = true
				Case "101"
					opcion101 = true
				Case "103"
					opcion103 = true
				Case "105"
					opcion105 = true
				Case "107"
					opcion107 = true
				Case "109"
					opcion109 = true
				Case "110"
					opcion110 = true
				Case "120"
					opcion120 = true
			End Select
		end while
		myReader.Close()
		Connection.Close()

	end if%>
	<script language="JavaScript" src="/covesR/js/MenuArriba/mmenu.js"></script>
	<script language="JavaScript">
	with(milonic=new menuname("Gas y Mas")){
	alwaysvisible=1;
	orientation="horizontal";
	style=menustyle;
	overflow="scroll";
	top="offset=121"
	<%if PumpNumberEnabler = 0 and opcion67 then %>
aI("showmenu=Autoservicio;text=Autoservicio;");
<% end if %>
	}

	with(milonic=new menuname("Tanques")){
	margin=3;
	style=vertStyle;
	top="offset=2"
	<%if opcion103 then %>
aI("text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;");
aI("text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;");
<%end if

	if opcion105 then %>
aI("text=Recepciones;url=/covesR/tanques/recepciones/recepcion.aspx;");
<%end if%>
aI("text=---------;url=;");
aI("text=Cerrar Session;url=/covesR/coves.aspx?abandon=1;");
aI("text=Salir;url=/covesR/comunes/salir.asp;");
}

with(milonic=new menuname("Reportes")){
margin=3;
style=vertStyle;
top="offset=2";
<%if opcion57 then %>
aI("text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;");
<%end if
	if opcion63 then %>
aI("text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;");
<%end if%>
		}

	with(milonic=new menuname("Gasolinera")){
	margin=3;
	style=vertStyle;
	top="offset=2"
	<%if opcion110 then %>
aI("text=Capturar Recepciones;url=/covesR/tanques/adminrecepciones/admin_recep.aspx;");
<%end if
	if opcion55 then %>
aI("text=Cambio de Precios;url=/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx;");
<% end if
	if opcion43 then %>
aI("text=Usuarios;url=/covesR/usuarios/listar_usuarios.aspx;");
<% end if
	if opcion91 then %>
aI("text=Registro Bitacora;url=/covesR/gasolinera/registrobitacora/reg_bitacora.aspx;");
<% end if %>
    }

	with(milonic=new menuname("SubMenu Tanques")){
	margin=3;
	style=vertStyle;
	top="offset=2"
	<%if opcion109 then %>
aI("text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;");
<%end if
	if opcion63 then %>
aI("text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;");
<% end if

	   if opcion91 then %>
		  }
		  with(milonic=new menuname("Imagen Tanques")){
		  left=150;
		  overflow="scroll";
		  style=vertStyle;
		  top=screen.availHeight-(screen.availHeight-119);
		  <%if opcion120 then %>
aI("text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;");
<% end if %>
aI("showmenu=estacion;text=Estacion de Servicio;");
<% end if %>
	  }
	   
   with(milonic=new menuname("Dispensarios")){
	overflow="scroll";
	style=menustyle;
	margin=void 0;
	padding=void 0;
	extender=void 0;
	alwaysvisible=void 0;
	orientation=void 0;
	overflow=void 0;
	overflowy=void 0;
	left=150;
	overflow="scroll";
	top=screen.availHeight-(screen.availHeight-98);
	<% if opcion107 then  %>
aI("text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;");
	<% end if %>
}
	drawMenus();
		</SCRIPT>
