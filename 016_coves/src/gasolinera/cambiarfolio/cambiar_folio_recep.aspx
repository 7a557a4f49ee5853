<%@ Page AspCompat="true" Language="vb" EnableSessionState="True" AutoEventWireup="false" CodeBehind="cambiar_folio_recep.aspx.vb" Inherits="coves.cambiar_folio_recep"%>
<%@ Register TagPrefix="bb" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
	<head>
		<LINK href="/covesR/css/Estilo1.css" rel="stylesheet"></LINK>
		<!--#INCLUDE VIRTUAL="~/comunes/title.asp"-->
		<!--#INCLUDE VIRTUAL="~/comunes/menu_arriba.aspx"-->
	<% dim moneda_local as integer, cantidad_cima, cantidad_satelite, Flag_transmision, Flag_transmision_lectura, Flag_dispensarios, Flag_inventarios, Flag_recepriones , Flag_opciones_cima as boolean
	dim Flag_bitacora, flag_ventas, Flag_comandos, Flag_usuarios, Flag_cambios_precio, flag_statistics as boolean
	
	dim strCadena as string, swCamiones, swGasolina, swBitacora, swParrilla, swInventarios, swIStatistics, swReportes as boolean
	dim publico as boolean
	dim swRecepciones,swConciliacionAdmin,swExistencias,swActivity,swSQLADMIN,SWUsuarios,swTU2,swEXTRAS,swReportes2 as boolean
	dim flag_recep, swCapturarDeItria,swFacturas, swMant,swIEPSReportesADS,swMantenimientoNoPagado,swConciliacionADS as boolean
	dim swAutollenado, swAutoservicio, swEstadoDiapensarios, swRecepcionVoBo as boolean
	dim cn as new Data.SqlClient.SqlCommand
	dim cnx as Data.SqlClient.SqlConnection
	dim dr as Data.SqlClient.SqlDataReader	
	Dim cadena as string
	cadena = Application("Conexion")
	strCadena = ""
	swTU2 = false
	swGasolina = false
	swEXTRAS = false
	cantidad_cima = false
	swCapturarDeItria = false
	cantidad_satelite = false
	Flag_transmision = false
	Flag_transmision_lectura = false
	Flag_dispensarios = false
	Flag_inventarios = false
	Flag_recepriones = false
	Flag_opciones_cima = false
	Flag_bitacora = false
	flag_ventas = false
	Flag_comandos = false
	swEstadoDiapensarios = false
	swIStatistics = false
	Flag_usuarios = false
	swParrilla = false
	swActivity = false
	Flag_cambios_precio = false
	SWUsuarios = false
	swExistencias = false
	swConciliacionAdmin = false
	swMant = false
	swBitacora = false
	flag_statistics = false
	swInventarios = false
	swAutoservicio = false
	swRecepciones = false
	swCamiones = false
	swSQLADMIN = false
	swReportes = false
	swReportes2 = false
	publico = false
	flag_recep = false
	swRecepcionVoBo = false
	swConciliacionADS = false
	swIEPSReportesADS = false
	swMantenimientoNoPagado = false
	swAutollenado = false
	swFacturas = false
	if isnumeric(Session("Usuario_COVES")) then
		cnx = new Data.SqlClient.SqlConnection(cadena)
		cnx.Open
		cn.Connection = cnx
		strCadena = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) From TUsuariosCoves left outer join TOpcionesCovesAut on TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves Where TOpcionesCovesAut.NumUsuarioCoves = @NumUsuarioCoves"
		cn.CommandText = strCadena
		cn.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES"))
		dr = cn.ExecuteReader
		while dr.Read
			moneda_local = CInt(dr("PumpNumberEnabler"))

			select case dr.item("opcion")
				case "11"
					swTU2 = true
				case "12"
					swGasolina = true
				case "13"
					swEXTRAS = true
				case "14"
					swCapturarDeItria = true
				case "41"
					swEstadoDiapensarios = true
				case "42"
					swIStatistics = true
				case "43"
					swParrilla = true
				case "51"
					swBitacora = true
				case "53"
					swUsuarios = true
				case "55"
					swExistencias = true
				case "57"
					swReportes = true
				case "63"
					swReportes2 = true
				case "67"
					swSQLADMIN = true
				case "69"
					swActivity = true
				case "71"
					swConciliacionAdmin = true
				case "73"
					swMant = true
				case "91"
					swInventarios = true
				case "101"
					swRecepciones = true
				case "103"
					swConciliacionADS = true
				case "105"
					swIEPSReportesADS = true
				case "107"
					swMantenimientoNoPagado = true
				case "109"
					swFacturas = true
				case "110"
					swAutollenado = true
				case "120"
					swAutoservicio = true
			end select
		end while
		Dr.close
		cnx.close
	end if 
	%>
	
	<!--#INCLUDE VIRTUAL="~/comunes/arriba.asp"-->
	<%	
	if moneda_local = 0 and swSQLADMIN then %>
aI("showmenu=Autoservicio;text=Autoservicio;");
<%	end if
	%>

	<%
	if swConciliacionADS then %>
aI("text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;");
aI("text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;");
<%	end if
	if swIEPSReportesADS then %>
aI("text=Recepciones;url=/covesR/tanques/recepciones/recepcion.aspx;");
<%	end if
	%>
aI("text=---------;url=;");
aI("text=Cerrar Session;url=/covesR/coves.aspx?abandon=1;");
aI("text=Salir;url=/covesR/comunes/salir.asp;");
}

with(milonic=new menuname("Reportes")){
margin=3;
style=vertStyle;
top="offset=2";
<%	if swReportes then %>
aI("text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;");
<%	end if
	if swReportes2 then %>
aI("text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;");
<%	end if %>
	aI("text=Administrador;showmenu=Administrador;")
}
with(milonic=new menuname("Administrador")){
margin=3;
style=vertStyle;
top="offset=2"
	<% 
	if swAutollenado then %>
aI("text=Capturar Recepciones;url=/covesR/tanques/adminrecepciones/admin_recep.aspx;");
<%	end if
	if swExistencias then %>
aI("text=Cambio de Precios;url=/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx;");
<%	end if
	if swParrilla then %>
aI("text=Usuarios;url=/covesR/usuarios/listar_usuarios.aspx;");
<%	end if
	if swInventarios then %>
aI("text=Registro Bitacora;url=/covesR/gasolinera/registrobitacora/reg_bitacora.aspx;");
<%	end if %>
<%	if swFacturas then %>
aI("text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;");
<%	end if
	if swReportes2 then %>
aI("text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;");
<%	end if
	if swInventarios then
%>
aI("text=Mensajes Banco;showmenu=msjbanco;");
}
with(milonic=new menuname("msjbanco"){
margin=3;
style=notStyle;
top="offset=2"
aI("text=Caja Chica;url=/covesR/gasolinera/morralla/caja_chica_activada.aspx;");
}
with(milonic=new menuname("Administrador")){
margin=3;
style=vertStyle;
top="offset=2"

aI("showmenu=estacion;text=Estacion de Servicio;");
}
with(milonic=new menuname("estacion"){
margin=3;
style=vertStyle;
top="offset=2"
aI("text=Datos Empresa;url=/covesR/admin_rec_vol_ing/data_admin.aspx;");
aI("text=Reportes Venta Por Rango;url=/covesR/reportes/reportes_ventas_por_rango/reporte_ventas_por_rango.aspx;");
aI("text=Reportes Contables;url=/covesR/reportes/reportescontables/ReporteConsultaSQL.asp;");
aI("text=Transferencia;url=/covesR/reportes/transfer/transferencias_Bot.aspx?CSobreNombre="+document.forma.CSobreNombre.value+",CClave=0;");
aI("text=Sobrestock;url=/covesR/gasolinera/sobrestock/sobrestock_RB.asp;");
aI("text=Reportes 2.0;url=/covesR/Reportes_Version2/sessionv2.aspx;");
<%if swAutoservicio then%>
aI("text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;");
<%end if%>
aI("showmenu=estacion;text=Estacion de Servicio;");
<%end if%>
}
with(milonic=new menuname("estacion"){
margin=3;
style=vertStyle;
top="offset=2"
aI("text=Empleado;showmenu=EmpleadosMarina;");
aI("text=Imagenes;url=/covesR/imagenes/imagen.aspx;");
aI("text=Volumetrico;showmenu=VolumetricoMarina;");
aI("text=Alarma;showmenu=AlarmaMarina;");
}
with(milonic=new menuname("AlarmaMarina"){
margin=3;
style=vertStyle;
top="offset=2"
aI("text=Conciliacion Alarma;url=/ConciliacionMarina;");
aI("text=Sensores Tanques;url=/ServicioMarina/services/marina/getdatasensors;");
aI("text=Estatus Servicio;url=/ServicioMarina/services/marina/getstatusservice;");
aI("text=Reiniciar;url=/ServicioMarina/services/marina/installservice;");
aI("text=Log;url=/ServicioMarina/services/marina/getlog;");


}
with(milonic=new menuname("VolumetricoMarina"){
margin=3;
style=vertStyle;
top="offset=2"

aI("text=Datos TAS;url=/ServicioMarina/services/marina/getDatosvolumetrico;");
aI("text=Estatus Servicio;url=/ServicioMarina/services/marina/getStatusServiceVolumetrico;");
aI("text=Reiniciar;url=/ServicioMarina/services/marina/servicevolumetrico;");
aI("text=Log;url=/ServicioMarina/services/marina/Logvolumetrico;");

}

with(milonic=new menuname("EmpleadosMarina"){
margin=3;
style=vertStyle;
top="offset=2"
aI("text=Estatus Servicio;url=/ServicioMarina/services/marina/getStatusServiceEmpleado;");
aI("text=Reiniciar;url=/ServicioMarina/services/marina/ServiceEmpleado;");
aI("text=Log;url=/ServicioMarina/services/marina/logEmpleado;");
<%if swMantenimientoNoPagado then%>
aI("text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;");
	<%end if%>
}

aI("text=Acumuladoras;showmenu=Acumuladoras;");
aI("text=Conexion a Servidor RemoteApp;href='https://remoteapp.example:8000/remoteapp/kiosk/kiosk.html';");
aI("text=Cambiar Folio;url=/covesR/gasolinera/cambiarfolio/cambiar_folio_recep.aspx;");
aI("text=Servicio de Alarmas;url=/covesR/gasolinera/setupalarms/alarms.aspx;");
aI("text=Cambiar Numero de Folio en Tables;url=/covesR/gasolinera/cambiarfolio/totales_folio.aspx;");
}
with(milonic=new menuname("Acumuladoras"){
margin=3;
style=vertStyle;
top="offset=2"
aI("text=Acumuladora General;url=/covesR/gasolinera/acumuladora/acumuladora.aspx;");
aI("text=Acumuladora Parcial;url=/covesR/gasolinera/acumuladora/acum_parcial.aspx;");
aI("text=Acumuladoras Historicos;showmenu=AcumuladoraOriginal;");
}

with(milonic=new menuname("AcumuladoraOriginal"){
margin=3;
style=vertStyle;
top="offset=2"
aI("text=Inventario Histórico;url=/covesR/Reportes_Version2/sessionv2.aspx;");
aI("text=Inventario Volumetrico;url=/covesR/gasolinera/acumuladora/acumuladora.aspx;");
aI("text=Banderas;url=javascript:void(0)onClick=window.open('/covesR/inventarios/inv_historico_banderas.aspx?Fecha1='+document.forma.txtFecha1.value,'','screenx=0,screeny=0,top=0,left=0,width=550,height=440,resizable=yes,status=0,scrollbars=yes');void('');");
aI("text=Dispensarios;url=javascript:void(0)onClick=window.open('/covesR/inventarios/inv_historico_dispensarios.aspx?Fecha1='+document.forma.txtFecha1.value,'','screenx=0,screeny=0,top=0,left=0,width=480,height=440,resizable=yes,status=0,scrollbars=yes');void('');");
aI("text=Posiciones de Carga;url=javascript:void(0)onClick=window.open('/covesR/inventarios/inv_historico_poscargas.aspx?Fecha1='+document.forma.txtFecha1.value,'','screenx=0,screeny=0,top=0,left=0,width=400,height=350,resizable=yes,status=0,scrollbars=yes');void('');");
aI("text=Manguera;url=javascript:void(0)onClick=window.open('/covesR/inventarios/inv_historico_mangueras.aspx?Fecha1='+document.forma.txtFecha1.value,'','screenx=0,screeny=0,top=0,left=0,width=460,height=380,resizable=yes,status=0,scrollbars=yes');void('');");
aI("text=Acumulado Mangueras;url=javascript:void(0)onClick=window.open('/covesR/inventarios/inv_historico_acummang.aspx?Fecha1='+document.forma.txtFecha1.value,'','screenx=0,screeny=0,top=0,left=0,width=1000,height=500,resizable=yes,status=0,scrollbars=yes,menubar=yes');void('');");
aI("text=Recepciones con Diferencias;url=javascript:void(0)onClick=window.open('/covesR/reportes/recepcion/recepcion_con_diferencias.aspx?Fecha1='+document.forma.txtFecha1.value,'','screenx=0,screeny=0,top=0,left=0,width=1000,height=500,resizable=yes,status=0,scrollbars=yes,menubar=yes');void('');");
aI("text=Existencias;url=/covesR/reportes/existencias/existencias.aspx;");
}
initialize_menu();
</script>
		<SCRIPT language="JavaScript" src="/covesR/js/MenuArriba/mmenu.js"></SCRIPT>
		<script>
		function subm()
		{			
			
		}
		</script>
	</head>
	<body>		
		<!--#INCLUDE VIRTUAL="~/comunes/session_coves.asp"-->
	<form id="forma" name="forma" runat="server" onsubmit="subm();">
            <bb:msgBox id="Mensaje" runat="server" />
			<input type="hidden" name="CSobreNombre" value="<%=Server.HtmlEncode(Request("CSobreNombre"))%>" /> 
<input type="hidden" name="CClave" value="<%=Server.HtmlEncode(Request("CClave"))%>" />
<input type="hidden" name="NumEs" value="<%=Server.HtmlEncode(Request("NumEs"))%>" />
<% If Session("Usuario_COVES") <= 0 Then %>
	<script>
	/*if(''=='1')
	{
		this.document.forma.action="<%=Session("Action")%>&Bandera=1"	
		document.forma.submit();		
	}
	else
	{
		location='/covesR/comunes/salir.aspx';
	}*/
	</script>
<%end if%>
			<table class="TablaPrincipal" align="center">
				<tr>
					<td align="middle"><asp:label id="Titulo" runat="server"> Cambiar Numero de Folio en Recepciones</asp:label></td>
				</tr>
				<tr>
					<td>&nbsp;</td>
				<tr>
					<td>
						<table class="TablaSecVerde" cellSpacing="0" align="center">
							<tr bgColor="#006600">
								<td>
									Folio Actual</td>
								<td width="20%">Usuario:
									<asp:Label Runat="server" id="LUsuario" CssClass="Labels"></asp:Label></td>
							</tr>
							<tr>
								<td colSpan="2">
									<table class="TablaAncha">
										<tr>
											<td align="middle" width="15%" height="50"><STRONG>Folio Actual</STRONG></td>
											<td width="30%" height="50"><asp:label id="LFolioActual" Runat="server" Font-Size="Large" Font-Bold="True"></asp:label></td>
											<td width="15%" height="50"></td>
											<td width="40%" height="50" align="right"><asp:linkbutton id="LinkFolioMovimientos" Runat="server">Cambiar Folio Movimientos</asp:linkbutton></td>
											<td width="15%" height="50"><asp:textbox id="CNumMov" Runat="server" MaxLength="16" Font-Size="Large"></asp:textbox></td>
											<td width="15%" height="50"><asp:requiredfieldvalidator id="Requiredfieldvalidator2" Runat="server" ControlToValidate="CNumMov" ErrorMessage="*"></asp:requiredfieldvalidator></td>
											<td width="40%" height="50"><asp:button id="BtnCambiarFolio" Runat="server" Width="125px" Text="Cambiar Folio"></asp:button>&nbsp;&nbsp;<asp:button id="BtnSakir" Runat="server" CausesValidation="False" Width="125px" Text="Cancelar"></asp:button></td>
										</tr>
										<tr>
											<td colspan="4" align="middle">
												<asp:RangeValidator id="RangeValidator1" runat="server" ErrorMessage="253612" ControlToValidate="CNumMov"
													Type="Integer" MaximumValue="2147483647" style="Z-INDEX: 0"></asp:RangeValidator></td>
										</tr>
									</table>
								</td>
							</tr>
						</table>
					</td>
				</tr>
			</table>
		</form>
	</body>
</html>
