<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="admin_recep.aspx.vb" Inherits="coves.admin_recep" AspCompat="true" %>
<%@ Reference Page="../recepciones/listar_recepciones.aspx" %>
<%@ Register TagPrefix="Bunny" Namespace="BunnyBear" Assembly="msgBox" %>
<%@ Import Namespace="System.Data.SqlClient" %>
<html>
	<head>
		<LINK href="/covesR/css/Estilo1.css" rel="stylesheet"></LINK>
		<!--#include file="../../comunes/title.asp"-->
		<!--#include file="../../comunes/session_coves.asp"-->
		<!--#include file="../../comunes/arriba.asp"-->
	<%
		Dim conn As SqlConnection = Nothing
		Dim cmd As New SqlCommand
		Dim drConsulta As SqlDataReader = Nothing
		Dim NumeroMangueras As Integer

		Dim coneccion As String = Application("Conexion")
		Dim strSQLOpciones As String
		strSQLOpciones = ""

		Dim MOpcionRelaciones As Boolean = False
		Dim MOpcionActivacion As Boolean = False
		Dim MOpcionGenerarCA As Boolean = False
		Dim MOpcionRecepItem As Boolean = False
		Dim MOpcionConfiguraTanques As Boolean = False
		Dim MOpcionServicios As Boolean = False
		Dim MOpcionDocumentos As Boolean = False
		Dim MOpcionInventarios As Boolean = False
		Dim MOpcionAjustes As Boolean = False
		Dim MOpcionExisten As Boolean = False
		Dim MOpcionCliPemex As Boolean = False
		Dim MOpcionCliAGS As Boolean = False
		Dim MOpcionCliServicios As Boolean = False
		Dim MOpcionClientes As Boolean = False
		Dim MOpcionVariables As Boolean = False
		Dim MOpcionDispOpera As Boolean = False
		Dim MOpcionTurnos As Boolean = False
		Dim MOpcionDespachadores As Boolean = False
		Dim MOpcionConfiguraCatalogos As Boolean = False
		Dim MOpcionAdmonUsuarios As Boolean = False
		Dim MOpcionMangueras As Boolean = False
		Dim MOpcionRegBitacora As Boolean = False
		Dim MOpcionCambioPrecios As Boolean = False
		Dim MOpcionExistencias As Boolean = False
		Dim MOpcionAdmonTan As Boolean = False
		Dim MOpcionReportes As Boolean = False
		Dim MOpcionReporPerzonalizados As Boolean = False
		Dim MOpcionSistemaActivacion As Boolean = False
		Dim MOpcionAdmonControl As Boolean = False
		Dim MOpcionEstadoDisp As Boolean = False
		Dim MOpcionAdmonAlarmas As Boolean = False
		Dim MOpcionAutoServ As Boolean = False
		Dim MOpcionReportesAGS As Boolean = False
		Dim MOpcionReportesPEMEX As Boolean = False
		Dim MOpcionAdmonTanques As Boolean = False
		Dim MOpcionAdmonTanquesProd As Boolean = False
		Dim Moneda As Boolean = False
		Dim MOpcionAdmonTanR As Boolean = False
		Dim MOpcionRecep As Boolean = False
		Dim MOpcionDisp As Boolean = False
		Dim MOpcionCapturaPipas As Boolean = False
		Dim MOpcionRecepManual As Boolean = False

		If IsNumeric(Session("Usuario_COVES")) Then

			conn = New SqlConnection(coneccion)
			conn.Open()
			cmd.Connection = conn

			strSQLOpciones = "Select Opcion" & _
				" , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) " & _
				"From TUsuariosCoves " & _
				"left outer join TOpcionesCovesAut " & _
				"on TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves " & _
				"Where TOpcionesCovesAut.NumUsuarioCoves = @Usuario"
			cmd.CommandText = strSQLOpciones
			cmd.Parameters.AddWithValue("@Usuario", Session("Usuario_COVES"))
			drConsulta = cmd.ExecuteReader

			While drConsulta.Read
				Select Case drConsulta.Item("opcion")
					Case "11" 'Relaciones
						MOpcionRelaciones = True
					Case "12" 'Activacion
						MOpcionActivacion = True
					Case "13" 'Generar Cuentas Analiticas
						MOpcionGenerarCA = True
					Case "14" 'Configurar Tanques
						MOpcionConfiguraTanques = True
					Case "41" 'Variables de Operacion
						MOpcionDispOpera = True
					Case "42" 'Turnos
						MOpcionTurnos = True
					Case "43" 'Configurar Catalogos Base
						MOpcionConfiguraCatalogos = True
					Case "51" 'Reportes
						MOpcionReportes = True
					Case "53" 'Registro de Bitacora
						MOpcionRegBitacora = True
					Case "55" 'cambio de precios
						MOpcionCambioPrecios = True
					Case "57" 'reportes generales
						MOpcionReportesAGS = True
					Case "63" 'reportes personalizados
						MOpcionReportesPEMEX = True
					Case "67" 'AutoServicio
						MOpcionAutoServ = True
					Case "69" 'AdmonUsuarios
						MOpcionAdmonUsuarios = True
					Case "71" 'Existencias
						MOpcionExistencias = True
					Case "73" 'Almacenes
						MOpcionAdmonTan = True
					Case "91" 'Modulo de Activacion
						MOpcionSistemaActivacion = True
					Case "101"
						MOpcionEstadoDisp = True
					Case "103" 'Existencias
						MOpcionAdmonTanR = True
					Case "105" 'Recepciones
						MOpcionRecep = True
					Case "107" 'Estado de Dispensarios
						MOpcionDisp = True
					Case "109" 'Recepcion Manual
						MOpcionRecepManual = True
					Case "110" 'Capturar Recepciones
						MOpcionCapturaPipas = True
					Case "120" 'Activacion SQL
						MOpcionAdmonControl = True
				End Select
			End While
			drConsulta.Close()

			conn.Close()
		End If

	%>
		<!--#include file="../../comunes/menu_arriba.aspx"-->
		<SCRIPT language="JavaScript" src="/covesR/js/MenuArriba/mmenu.js"></SCRIPT>
	</head>
	<body>
		<br>
<br>
<br>
<div id="Div1" style="LEFT: 5px; POSITION: absolute; TOP: 60px"><img src="/covesR/design/coves.gif" width="130"></div>
		<form id="forma" method="post" name="forma" runat="server">
            <Bunny:msgBox ID="Mensaje" runat="server"></Bunny:msgBox>
			<input type="hidden" name="CSobreNombre" value="<%=Server.HtmlEncode(Request("CSobreNombre"))%>" /> 
<input type="hidden" name="CClave" value="<%=Server.HtmlEncode(Request("CClave"))%>" />
<input type="hidden" name="NumEs" value="<%=Server.HtmlEncode(Request("NumEs"))%>" />
<%
	If Session("Usuario_COVES") <= 0 Then
%>
			<SCRIPT language="javascript">
						location = "/covesR/comunes/GiveMeAccess.aspx?Values=<%=Session("Action")%>&Bandera=1"	
		document.forma.submit();		
	}
	else
	{
		location='/covesR/comunes/salir.aspx';
	}*/
	</script>
<%End If%>
			<table class="TablaPrincipal" align="center">
				<tr>
					<td align="middle"><asp:label id="Titulo" runat="server">Recepciones Pendientes</asp:label></td>
				</tr>
				<tr>
					<td>
						<asp:textbox id="CNumRecepciones" Visible="False" Runat="server" Columns="1"></asp:textbox>
                        <asp:textbox id="CNumRecepcion" Visible="False" Runat="server" Columns="1"></asp:textbox>
                        <asp:TextBox ID="CNumRelacion" runat="server" Columns="1" Visible="false"></asp:TextBox>
						<asp:textbox id="CRecepciones" Visible="False" Runat="server" Columns="1"></asp:textbox>
						<asp:TextBox ID="CMensaje" style="Z-INDEX: 0" runat="server" Visible="false" 
                            Columns="1"></asp:TextBox></td>
				</tr>
				<tr>
					<td>
						<table class="TablaSecAzul" cellSpacing="0" align="center">
							<tr bgColor="#000099">
								<td>Datos Estacion de Servicio</td>
								<td width="20%">Usuario:
									<asp:Label ID="LUsuario" runat="server" CssClass="Labels"></asp:Label></td>
							</tr>
							<tr>
								<td colSpan="2">
									<table class="TablaAncha" id="T1" align="center">
										<tr>
											<td>Razon Social</td>
											<td><asp:Label id="LRazonSocial" runat="server" Font-Bold="True"></asp:Label></td>
											<TD>Siglas</TD>
											<TD><asp:Label id="LSiglas" runat="server" Font-Bold="True"></asp:Label></TD>
										</tr>
										<TR>
											<td>RFC</td>
											<td><asp:Label id="LRFC" runat="server" Font-Bold="True"></asp:Label></td>
											<TD>Cliente Pemex</TD>
											<TD><asp:Label id="LClavePemex" runat="server" Font-Bold="True"></asp:Label></TD>
										</TR>
									</table>
								</td>
							</tr>
						</table>
					</td>
				</tr>
				<tr>
					<td>
						<hr>
					</td>
				</tr>
				<tr>
					<td><asp:Panel ID="PanelRecepciones" runat="server" Visible="False">
							<TABLE width="100%">
								<TR>
									<TD>Recepciones pendientes por Agrupar</TD>
								</TR>
								<TR>
									<TD align="middle">
										<ASP:DATAGRID id="DatosRecepciones" Runat="server" Font-Size="XSmall" 
                                            ShowFooter="True" Width="95%" AutoGenerateColumns="False" 
                                            HorizontalAlign="Center" Font-Names="Verdana">
											<ITEMSTYLE Wrap="False"></ITEMSTYLE>
											<HEADERSTYLE HorizontalAlign="Center" BackColor="#000099" Font-Bold="True" ForeColor="White"
												Font-Names="Verdana" Wrap="False"></HEADERSTYLE>
											<COLUMNS>
												<ASP:BOUNDCOLUMN DataField="NumRecepcion" HeaderText="No. Rec">
													<ITEMSTYLE HorizontalAlign="Center"></ITEMSTYLE>
												</ASP:BOUNDCOLUMN>
												<ASP:BOUNDCOLUMN DataField="NumEs" HeaderText="No. ES">
													<ITEMSTYLE HorizontalAlign="Center"></ITEMSTYLE>
												</ASP:BOUNDCOLUMN>
												<ASP:BOUNDCOLUMN DataField="Tanque" HeaderText="Tanque">
													<ITEMSTYLE HorizontalAlign="Center" Font-Bold="True"></ITEMSTYLE>
												</ASP:BOUNDCOLUMN>
												<ASP:BOUNDCOLUMN DataField="Producto" HeaderText="Producto">
													<ITEMSTYLE HorizontalAlign="Center"></ITEMSTYLE>
												</ASP:BOUNDCOLUMN>
												<ASP:BOUNDCOLUMN DataField="VolumenRecepcion" HeaderText="Volumen Recepcion" DataFormatString="{0:n}">
													<ITEMSTYLE HorizontalAlign="Center"></ITEMSTYLE>
												</ASP:BOUNDCOLUMN>
												<ASP:BOUNDCOLUMN DataField="FechaRecepcion" HeaderText="Fecha Recepcion">
													<ITEMSTYLE HorizontalAlign="Center"></ITEMSTYLE>
												</ASP:BOUNDCOLUMN>
												<ASP:TEMPLATECOLUMN HeaderText="Agrupar">
													<ItemTemplate>
														<asp:CheckBox id="Chk" runat="server"></asp:CheckBox>
													</ItemTemplate>
													<ITEMSTYLE HorizontalAlign="Center"></ITEMSTYLE>
												</ASP:TEMPLATECOLUMN>
												<ASP:BOUNDCOLUMN Visible="False" DataField="VolumenRecepcion"></ASP:BOUNDCOLUMN>
												<ASP:BUTTONCOLUMN Text="X" CommandName="Delete"></ASP:BUTTONCOLUMN>
											</COLUMNS>
											<PAGERSTYLE Mode="NumericPages"></PAGERSTYLE>
										</ASP:DATAGRID></TD>
								</TR>
								<TR>
									<TD align="right">
										<asp:Button id="BtnAgrupar" runat="server" Text="Agrupar Seleccion"></asp:Button></TD>
								</TR>
							</TABLE>
						</asp:Panel></td>
				</tr>
				<tr>
					<td>Recepciones
					</td>
				</tr>
				<tr>
					<td align="middle"><ASP:DATAGRID id="DatosRecepcionesCompletas" Runat="server" Font-Names="Verdana" 
                            Font-Size="XSmall" AutoGenerateColumns="False" Width="95%" ShowFooter="True" 
                            AllowPaging="True" HorizontalAlign="Center">
							<ITEMSTYLE Wrap="False"></ITEMSTYLE>
							<HEADERSTYLE Font-Bold="True" ForeColor="White" BackColor="#000099" Wrap="False" Font-Names="Verdana"
								HorizontalAlign="Center"></HEADERSTYLE>
							<COLUMNS>
								<ASP:BOUNDCOLUMN DataField="NumRecepcion" HeaderText="No. Rec">
									<HEADERSTYLE Width="10%"></HEADERSTYLE>
									<ITEMSTYLE HorizontalAlign="Center"></ITEMSTYLE>
								</ASP:BOUNDCOLUMN>
								<ASP:BOUNDCOLUMN DataField="NumEs" HeaderText="No. ES">
									<HEADERSTYLE Width="15%"></HEADERSTYLE>
									<ITEMSTYLE HorizontalAlign="Center"></ITEMSTYLE>
								</ASP:BOUNDCOLUMN>
								<ASP:BOUNDCOLUMN DataField="Producto" HeaderText="Producto">
									<HEADERSTYLE Width="30%"></HEADERSTYLE>
									<ITEMSTYLE Font-Bold="True" HorizontalAlign="Center"></ITEMSTYLE>
								</ASP:BOUNDCOLUMN>
								<ASP:BOUNDCOLUMN DataField="FechaRegistro" HeaderText="Fecha">
									<HEADERSTYLE Width="30%"></HEADERSTYLE>
									<ITEMSTYLE HorizontalAlign="Center"></ITEMSTYLE>
								</ASP:BOUNDCOLUMN>
								<ASP:BUTTONCOLUMN Text="Capturar" HeaderText="Capturar" ButtonType="PushButton" CommandName="Delete">
									<HEADERSTYLE Width="15%"></HEADERSTYLE>
									<ITEMSTYLE HorizontalAlign="Center"></ITEMSTYLE>
								</ASP:BUTTONCOLUMN>
								<ASP:BOUNDCOLUMN Visible="False" DataField="Documentos" HeaderText="Documentos"></ASP:BOUNDCOLUMN>
								<ASP:BUTTONCOLUMN Text="X" CommandName="Update"></ASP:BUTTONCOLUMN>
							</COLUMNS>
							<PAGERSTYLE Mode="NumericPages"></PAGERSTYLE>
						</ASP:DATAGRID></td>
				</tr>
				<tr>
					<td><table>
							<tr>
								<td bgcolor="#009900">&nbsp;&nbsp;</td>
								<td><font size="1">Recepciones Listas para Enviarse</font></td>
							</tr>
						</table>
					</td>
				</tr>
			</table>
		</form>
	</body>
</html>
