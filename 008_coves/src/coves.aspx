<%@ Page CodeBehind="coves.aspx.vb" AutoEventWireup="false" Inherits="coves.coves" AspCompat="True" Language="vb"%>
<%@ Import Namespace="System.Data" %>
<html>
	<head>
		<LINK href="/covesR/css/Estilo1.css" rel="stylesheet"></LINK>
		<title>.:Control Volumetrico:.</title>
		<!--#include virtual="/covesR/comunes/title.asp"-->
		<!--#include virtual="/covesR/comunes/menu_arriba.aspx"-->
		<!--#include virtual="/covesR/comunes/cuadro_mensaje.asp"-->
		<!--#include virtual="/covesR/comunes/cuadro_acerca.asp"-->
		<!--#include virtual="/covesR/comunes/session_coves.asp"-->
		<%
			Dim sAutoservicio,sGeneral,sClientes,sBitacora,sVentas,sCambiosprecio,sTanques As Boolean
			Dim sFacturacion,sReportes,sConfiguracion,sCatalogos,sRecepciones,sEstacion,sCopiaDatos As Boolean
			Dim sCapturarRecepciones,sOpciones As Boolean

			Dim sAutoservicioProgramacion,sAutoservicioImpresiones,sAutoservicioConsultas,sAutoservicioSAT As Boolean
			Dim sClientesListados As Boolean
			Dim sBitacoraRegistros As Boolean
			Dim sVentasResumida,sVentasDetallada,sVentasClientes,sReportesVentas As Boolean
			Dim sTanquesExistencias,sTanquesRecepciones As Boolean
			Dim sRecepcionesCapturar,sRecepcionesRegistradas As Boolean
			Dim sTanquesInventarios,sEstadoDispensarios As Boolean
			Dim sCambiosprecioL,sCambiosprecioN,sCambiosprecioB As Boolean
			Dim sCentralizar,sPeriodos,sTipoDeCambio As Boolean
			Dim sReportesPersonalizados,sReportesInvTanques As Boolean
			Dim sAgregarMerma,sRegistrarMerma As Boolean
            ' ******************* Prepara la conexion a SQL ****************************
            ' **************************************************************************
            Dim Conexion As String = Application("Conexion")
            Dim MiComando As New SqlClient.SqlCommand
            Dim EntroA As Integer
            Dim MiConexion As SqlClient.SqlConnection = Nothing
            Dim MiLector As SqlClient.SqlDataReader = Nothing
            Dim SQL As String = ""
            ' **************************************************************************
            '************************** Verifica Asignaciones
            sAutoservicioProgramacion=false
            sGeneral=false
            sClientes=false
            sVentas=false
            sBitacora=false
            sFacturacion=false
            sCatalogos=false
            sRecepciones=false
            sEstacion=false
            sCopiaDatos=false
            sAutoservicioImpresiones=false
            sClientesListados=false
            sVentasResumida=false
            sVentasDetallada=false
            sVentasClientes=false
            sCambiosprecioL=false
            sTanques=false
            sTanquesExistencias=false
            sOpciones=false
            sCambiosprecioN=false
            sTanquesInventarios=false
            sConfiguracion=false
            sCambiosprecio=false
            sAgregarMerma=false
            sRegistrarMerma=false
            sReportes=false
            sCambiosprecioB=false
            sBitacoraRegistros=false
            sAutoservicioSAT=false
            sTanquesRecepciones=false
            sCentralizar=false
            sAutoservicio=false
            sReportesVentas=false
            sReportesPersonalizados=false
            sPeriodos=false
            sTipoDeCambio=false
            sReportesInvTanques=false
            sAutoservicioConsultas=false
            sRecepcionesRegistradas=false
            sEstadoDispensarios=false
            sCapturarRecepciones=false
            sRecepcionesCapturar=false
            If IsNumeric(session("Usuario_COVES")) then
                MiConexion = New SqlClient.SqlConnection(Conexion)
                MiConexion.Open()
                MiComando.Connection = MiConexion
                SQL="Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) " & _
                        "From TUsuariosCoves left outer join TOpcionesCovesAut " & _
                            "on TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves " & _
                        "Where TOpcionesCovesAut.NumUsuarioCoves = @NumUsuarioCoves"
                MiComando.CommandText=SQL
                MiComando.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES"))
                MiLector = MiComando.ExecuteReader()
                Do While MiLector.Read()
                    EntroA = CInt(MiLector("PumpNumberEnabler"))
                    Select Case (MiLector("opcion"))
                        Case "11"
                            sAutoservicioProgramacion=true
                        Case "12"
                            sGeneral=true
                        Case "13"
                            sClientes=true
                        Case "14"
                            sBitacora=true
                        Case "41"
                            sCambiosprecioL=true
                        Case "42"
                            sTanques=true
                        Case "43"
                            sOpciones=true
                        Case "51"
                            sReportes=true
                        Case "53"
                            sConfiguracion=true
                        Case "55"
                            sCambiosprecio=true
                        Case "57"
                            sReportesVentas=true
                        Case "63"
                            sReportesPersonalizados=true
                        Case "67"
                            sAutoservicio=true
                        Case "69"
                            sCambiosprecioN=true
                        Case "71"
                            sAgregarMerma=true
                        Case "73"
                            sRegistrarMerma=true
                        Case "91"
                            sBitacoraRegistros=true
                        Case "101"
                            sTanquesRecepciones=true
                        Case "103"
                            sAutoservicioConsultas=true
                        Case "105"
                            sRecepcionesRegistradas=true
                        Case "107"
                            sEstadoDispensarios=true
                        Case "109"
                            sRecepcionesCapturar=true
                        Case "110"
                            sCapturarRecepciones=true
                        Case "120"
                            sAutoservicioSAT=true
                    End Select
                Loop
                MiLector.Close()
                MiConexion.Close()
            End If
        %>

<script language="JavaScript">with(milonic=new menuname("Tanques")){
<%if EntroA=0 And sAutoservicio Then%>
aI("showmenu=Autoservicio;text=Autoservicio;");
<%End If%>


<%if sAutoservicioConsultas Then%>
aI("text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;");
aI("text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;");
<%end if%><%if sRecepcionesRegistradas Then%>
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
<%if sReportesVentas Then%>
aI("text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;");
<%End If%><%if sReportesPersonalizados Then%>
aI("text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;");
<%End If%>
				aI("text=Mensajes;url=/covesR/comunes/vermensajes.asp;");
<%if sCapturarRecepciones Then%>
aI("text=Capturar Recepciones;url=/covesR/tanques/adminrecepciones/admin_recep.aspx;");
<%end if%><%if sCambiosPrecio Then%>
aI("text=Cambio de Precios;url=/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx;");
<%end if%><%if sOpciones Then%>
aI("text=Usuarios;url=/covesR/usuarios/listar_usuarios.aspx;");
<%end if%><%if sBitacoraRegistros Then%>
aI("text=Registro Bitacora;url=/covesR/gasolinera/registrobitacora/reg_bitacora.aspx;");
<%end if%>
				}
				
				with(milonic=new menuname("Configuracion")){
				margin=3;
				style=vertStyle;
				top="offset=2";
<%if sRecepcionesCapturar Then%>
aI("text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;");
<%end if%><%if sReportesPersonalizados Then%>
aI("text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;");
<%end if%><%if sBitacoraRegistros Then%>
					aI("text=Registrar Precio Dispensario;url=/covesR/precios/registrar_precio_venta.asp;");
<%If sAutoservicioSAT then%>
aI("text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;");
<%end if%>
aI("showmenu=estacion;text=Estacion de Servicio;");
<%end if%>
				}		
			with(milonic=new menuname("emergente")){
				top=offset=0
				style=vertStyle;
				aI("text=Cambios de Precio;showmenu=Cambiosprecio;bordercolor=#000000;");
				}
				with(milonic=new menuname("selecciona_serie")){
				style=vertStyle;
				margin=3;
				bordercolor=["#000000"];	
				top="offset=0";
				for (i=0;i<document.forma.BD.options.length;i++)
					aI("text="+document.forma.BD.options[i].text+";url=/covesR/facturacion/seleccionar_serie.aspx?ID="+document.forma.BD.options[i].value+";");						
				}
				with(milonic=new menuname("programacion")){
					margin=3;
					style=vertStyle;
					top="offset=2";
					aI("text=Tipo de Montos;url=/covesR/dispensarios/valores.aspx;");
					aI("text=Tipos de Pago;url=/covesR/dispensarios/catalogos/catalogos_recepcion.aspx?catalogo=2;");
					aI("text=Tipo Nueva Recepcion;url=/covesR/dispensarios/catalogos/catalogos_recepcion.aspx?catalogo=3;");
					aI("text=Volumen Nueva Recepcion;url=/covesR/dispensarios/catalogos/ajustevolumen_recepcion.aspx;");
				}
				with(milonic=new menuname("recepcion")){
					margin=3;
					style=vertStyle;
					top="offset=2";
					aI("showmenu=estacion;text=Estacion de Servicio;");
				}
				
				with(milonic=new menuname("estacion")){
					margin=3;
					style=vertStyle;
					top="offset=2";
					aI("text=Datos Fiscales;url=/covesR/administracion/datos_fiscales.aspx;");	
					if (NumEs.value=="904")
					aI("text=Cifras de Control;url=/covesR/dispensarios/catalogos/modifica_cifras_control.aspx;");	
<%if sEstadoDispensarios Then%>
aI("text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;");
	<%end if%>
				}
				</script>
		<%%>
	</head>
	<body>
		<%if request("session")="1" then%>
		<script type="text/javascript">alert('Su Session a Expirado')</script>
		<%end if%><%if request("mensaje")="1" then%><script language="javascript"> 
	var direccion,pag;
 	var xMax = screen.width, yMax = screen.height;
 	var xOffset = (xMax - 400)/2, yOffset = (yMax - 300)/2; 	
      direccion="mensaje1=<%=SESSION("mensaje1")%>&mensaje2=<%=SESSION("mensaje2")%>&mensaje3=<%=SESSION("mensaje3")%>&mensaje4=<%=SESSION("mensaje4")%>";
      pag=window.showModalDialog('/covesR/comunes/mensajes.asp?'+direccion,'message','dialogHeight: 290px; dialogWidth: 350px; dialogTop: 150px; dialogLeft: 150px; edge: Sunken; center: Yes; help: No; resizable: No; status: No;'); 
</script><%
			SESSION("mensaje1")=""
			SESSION("mensaje2")=""
			SESSION("mensaje3")=""
			SESSION("mensaje4")=""
		end if
		if request("abandon")="1" then
			session("Usuario_COVES")=-1
			session("Action")="coves.aspx?algo=0"
		end if
		if request("acercade") = "1" then%>
		<%end if%>
		%>
		<form id="forma" name="forma" method="post" runat="server">
			<input type="hidden" name="CSobreNombre" value="<%=Server.HtmlEncode(Request("CSobreNombre"))%>" /> 
<input type="hidden" name="CClave" value="<%=Server.HtmlEncode(Request("CClave"))%>" />
<input type="hidden" name="NumEs" value="<%=Server.HtmlEncode(Request("NumEs"))%>" />
<%if session("Usuario_COVES")<= 0 then%>
	<script language="vbscript">
	window.document.all.milonic_about.onclick = new Function("window.status='MILONIC - JavaScript Menus Done Right';Milonic=new Object();Milonic.DHTML=new Object();Milonic.DOM=new Object();Milonic.DHTML.about=1;Milonic.DHTML.milonicText='Milonic - JavaScript Menus Done Right';Milonic.DHTML.milonicLink='http://www.milonic.com/';Milonic.DHTML.version='2.1';Milonic.DHTML.versionDate='March 17';Milonic.DHTML.copyright='&copy; 2001-2007 Milonic Solutions Limited. All rights reserved.';Milonic.DHTML.tradeMark='Milonic';Milonic.DHTML.show();return true;")
	function inicia(){
		window.open("/covesR/coves.aspx?session=1","_top");	
		document.forma.action='/covesR/facturacion/selecciona_serie.aspx?algo=0';
		document.forma.target='_self';
		/*if (BD.options[BD.selectedIndex].value >> 0)
		{
			forma.action="<%=Session("Action")%>&Bandera=1"	
		document.forma.submit();		
	}
	else
	{
		location='/covesR/comunes/salir.aspx';
	}*/
	</script>
<%end if%>
		</form>
	</body>
</html>
