<%
		Dim Conector As SqlConnection
		Dim Comando As New SqlCommand
		Dim Registro As SqlDataReader
		Dim Sql as string
		dim Conex as string
		Dim PumpNumberEnabler As Integer
		Dim bitRGerenciales, bitRGenerales, bitCapRec, bitModRec, bitCapPrec, bitConciliaciones, bitInventarios As Boolean
		Dim bitEsclavos, bitListadoroles, bitAutorizarRecepcion, bitAutorizarCambPrecio, bitCierreDias, bitGeneraInv As Boolean
		Dim bitInterfaz, bitRfc, bitVeeder, bitTVes, bitRepAcumulados, bitUsuarios, bitInsVees, bitRepCAdutomatico As Boolean
		Dim bitEditVees, bitCambPrec, bitDelVees, bitConDescargas, bitConsola, bitDeshDia, bitSobreAdm, bitVerActivacion As Boolean
		Dim bitTipCamb, bitExistEsp, bitAutoservicio, bitRepGenerales, bitRepPersonalizados, bitPerifericos, bitEscalas As Boolean
		Dim bitTanques, bitExistencia, bitRecepciones, bitDispensarios, bitCapturarRecepciones, bitRecepManual As Boolean

		Conex = Application("Conexion")
		Sql = ""
		bitRGerenciales = False
		bitRGenerales = False
		bitCapRec = False
		bitModRec = False
		bitCapPrec = False
		bitConciliaciones = False
		bitInventarios = False
		bitEsclavos = False
		bitListadoroles = False
		bitAutorizarRecepcion = False
		bitAutorizarCambPrecio = False
		bitCierreDias = False
		bitGeneraInv = False
		bitInterfaz = False
		bitRfc = False
		bitVeeder = False
		bitTVes = False
		bitRepAcumulados = False
		bitUsuarios = False
		bitInsVees = False
		bitRepCAdutomatico = False
		bitEditVees = False
		bitCambPrec = False
		bitDelVees = False
		bitConDescargas = False
		bitConsola = False
		bitDeshDia = False
		bitSobreAdm = False
		bitVerActivacion = False
		bitTipCamb = False
		bitExistEsp = False
		bitAutoservicio = False
		bitRepGenerales = False
		bitRepPersonalizados = False
		bitPerifericos = False
		bitEscalas = False
		bitTanques = False
		bitExistencia = False
		bitRecepciones = False
		bitDispensarios = False
		bitCapturarRecepciones = False
		bitRecepManual = False
		If IsNumeric(Session("Usuario_COVES")) = True Then
			Conector = New SqlConnection(Conex)
			Conector.Open()
			Comando.Connection = Conector
			Sql = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) From TUsuariosCoves " _
			      & "left outer join TOpcionesCovesAut on TUsuariosCoves.NumUsuarioCoves = " _
			      & "TOpcionesCovesAut.NumUsuarioCoves Where TOpcionesCovesAut.NumUsuarioCoves = @Usuario"
			Comando.CommandText = Sql
			Comando.Parameters.AddWithValue("@Usuario", Session("Usuario_COVES"))
			Registro = Comando.ExecuteReader
			Do While Registro.Read
				PumpNumberEnabler = CInt(Registro("PumpNumberEnabler"))
				Select Case Registro("opcion")
					Case "11"
						bitRGerenciales = True
					Case "12"
						bitRGenerales = True
					Case "13"
						bitCapRec = True
					Case "14"
						bitCapPrec = True
					Case "41"
						bitVeeder = True
					Case "42"
						bitTVes = True
					Case "43"
						bitUsuarios = True
					Case "51"
						bitConsola = True
					Case "53"
						bitEditVees = True
					Case "55"
						bitCambPrec = True
					Case "57"
						bitRepGenerales = True
					Case "63"
						bitRepPersonalizados = True
					Case "67"
						bitAutoservicio = True
					Case "69"
						bitInsVees = True
					Case "71"
						bitDelVees = True
					Case "73"
						bitConDescargas = True
					Case "91"
						bitSobreAdm = True
					Case "101"
						bitTipCamb = True
					Case "103"
						bitExistencia = True
					Case "105"
						bitRecepciones = True
					Case "107"
						bitDispensarios = True
					Case "109"
						bitRecepManual = True
					Case "110"
						bitCapturarRecepciones = True
					Case "120"
						bitVerActivacion = True
				End Select
			Loop
			Registro.Close()
			Conector.Close()
		End If
%><script language="JavaScript">
with(milonic=new menuname("Operaciones")){
style=vertStyle;
top="offset=2";
margin=3;
aI("showmenu=Administrar_Dispensarios;text=Dispensarios;");
<%If PumpNumberEnabler = 0 And bitAutoservicio Then%>
aI("showmenu=Autoservicio;text=Autoservicio;");
<%End If%>
}

with(milonic=new menuname("Existencia")){
style=vertStyle;
top="offset=2";
margin=3;
<%If bitExistencia Then%>
aI("text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;");
aI("text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;");
<%End If
If bitRecepciones Then%>
aI("text=Recepciones;url=/covesR/tanques/recepciones/recepcion.aspx;");
<%End If%>
aI("text=---------;url=;");
aI("text=Cerrar Session;url=/covesR/coves.aspx?abandon=1;");
aI("text=Salir;url=/covesR/comunes/salir.asp;");
}

with(milonic=new menuname("Reportes")){
margin=3;
style=vertStyle;
top="offset=2";
<%If bitRepGenerales Then%>
aI("text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;");
<%End If
If bitRepPersonalizados Then%>
aI("text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;");
<%End If%>
}

with(milonic=new menuname("Ajustes")){
style=vertStyle;
top="offset=2";
margin=3;
<%If bitCapturarRecepciones Then%>
aI("text=Capturar Recepciones;url=/covesR/tanques/adminrecepciones/admin_recep.aspx;");
<%End If
If bitCambPrec Then%>
aI("text=Cambio de Precios;url=/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx;");
<%End If
If bitUsuarios Then%>
aI("text=Usuarios;url=/covesR/usuarios/listar_usuarios.aspx;");
<%End If
If bitSobreAdm Then%>
aI("text=Registro Bitacora;url=/covesR/gasolinera/registrobitacora/reg_bitacora.aspx;");
<%End If%>

<%If bitRecepManual Then%>
aI("text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;");
<%End If
If bitRepPersonalizados Then%>
aI("text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;");
<%End If
If bitSobreAdm Then%>
}

with(milonic=new menuname("Administracion")){
style=vertStyle;
top="offset=2";
margin=3;
<%If bitVerActivacion Then%>
aI("text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;");
<%End If%>
aI("showmenu=estacion;text=Estacion de Servicio;");
<%End If%>
}

with(milonic=new menuname("Administrar_Dispensarios")){
style=vertStyle;
top="offset=2";
margin=3;
<%If bitDispensarios Then%>
aI("text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;");
	<%End If%>
}
drawMenus();
</script>
