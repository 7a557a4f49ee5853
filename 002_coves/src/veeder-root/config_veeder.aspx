<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="config_veeder.aspx.vb" Inherits="coves.config_veeder" AspCompat="true" %><%@ Import Namespace="System.Data.SqlClient" %>
<html>
	<head>
		<LINK href="/covesR/css/Estilo1.css" rel="stylesheet"></LINK>
		<!--#include file="../comunes/title.asp" --><!--#include file="../comunes/menu_arriba.aspx" -->
		<SCRIPT language="JavaScript" src="/covesR/js/MenuArriba/mmenu.js"></SCRIPT>
	</head>
	<body>
		<!--#include file="../comunes/arriba.asp" --><form id="forma" name="forma" method="post" runat="server">
			<!--#include file="../comunes/session_coves.asp" -->
			<table class="TablaPrincipal" align="center">
				<tr>
					<td align="middle"><asp:label id="Titulo" runat="server">Configuracion Conexion Consola Telemedicion</asp:label></td>
				</tr>
				<tr>
					<td><asp:textbox id="CNumControladorTanques" runat="server" Visible="False" Columns="1"></asp:textbox></td>
				<tr>
					<td>
						<table class="TablaSecAzul" cellSpacing="0" align="center">
							<tr bgColor="#000099">
								<td>Datos Estacion de Servicio</td>
								<td width="20%">Usuario:
									<asp:label id="LUsuario" runat="server" CssClass="Labels"></asp:label></td>
							</tr>
							<tr>
								<td colSpan="2">
									<table class="TablaAncha" id="T1" align="center">
										<tr>
											<td>Razon Social</td>
											<td><asp:label id="LRazonSocial" runat="server" Font-Bold="True"></asp:label></td>
											<TD>Siglas</TD>
											<TD><asp:label id="LSiglas" runat="server" Font-Bold="True"></asp:label></TD>
										</tr>
										<TR>
											<td>RFC</td>
											<td><asp:label id="LRFC" runat="server" Font-Bold="True"></asp:label></td>
											<TD>Cliente Pemex</TD>
											<TD><asp:label id="LClavePemex" runat="server" Font-Bold="True"></asp:label></TD>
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
					<td align="middle"><asp:panel id="PanelModificacion" runat="server" Width="100%">
							<TABLE class="TablaSecAzul" cellSpacing="0" align="center">
								<TR>
									<TD>
										<TABLE class="TablaAncha" align="center">
											<TR>
												<TD width="15%">Tipo Consola</TD>
												<TD width="35%">
													<asp:dropdownlist id="CTipoConsolaTT" runat="server"></asp:dropdownlist></TD>
												<TD width="15%">Bits Datos</TD>
												<TD width="35%">
													<asp:dropdownlist id="CBitsDatos" runat="server">
														<asp:ListItem Value="7">7</asp:ListItem>
														<asp:ListItem Value="8">8</asp:ListItem>
													</asp:dropdownlist></TD>
											</TR>
											<TR>
												<TD>Descripcion</TD>
												<TD>
													<asp:textbox id="CDescripcion" runat="server" MaxLength="20"></asp:textbox>
													<asp:requiredfieldvalidator id="VDescripcion" runat="server" ControlToValidate="CDescripcion" ErrorMessage="*"></asp:requiredfieldvalidator>
													<asp:regularexpressionvalidator id="REDescripcion" runat="server" ControlToValidate="CDescripcion" ErrorMessage="Error" ValidationExpression="[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"></asp:regularexpressionvalidator></TD>
												<TD>Bits Stop</TD>
												<TD>
													<asp:dropdownlist id="CBitsStop" runat="server">
														<asp:ListItem Value="1">1</asp:ListItem>
														<asp:ListItem Value="2">2</asp:ListItem>
													</asp:dropdownlist></TD>
											</TR>
											<TR>
												<TD>Puerto</TD>
												<TD>
													<asp:dropdownlist id="CPuerto" runat="server">
														<asp:ListItem Value="COM1:">COM1:</asp:ListItem>
														<asp:ListItem Value="COM2:">COM2:</asp:ListItem>
														<asp:ListItem Value="COM3:">COM3:</asp:ListItem>
														<asp:ListItem Value="COM4:">COM4:</asp:ListItem>
														<asp:ListItem Value="COM5:">COM5:</asp:ListItem>
														<asp:ListItem Value="COM6:">COM6:</asp:ListItem>
														<asp:ListItem Value="COM7:">COM7:</asp:ListItem>
													</asp:dropdownlist></TD>
												<TD>TimeOutTx</TD>
												<TD>
													<asp:textbox id="CTimeOutTx" runat="server" MaxLength="20">1000</asp:textbox>
													<asp:requiredfieldvalidator id="VTimeOutTx" runat="server" ControlToValidate="CTimeOutTx" ErrorMessage="*"></asp:requiredfieldvalidator>
													<asp:rangevalidator id="RETimeOutTx" runat="server" ControlToValidate="CTimeOutTx" ErrorMessage="Numero Entero" MinimumValue="0" MaximumValue="214748364" Type="Integer"></asp:rangevalidator></TD>
											</TR>
											<TR>
												<TD>Velocidad</TD>
												<TD>
													<asp:dropdownlist id="CVelocidad" runat="server">
														<asp:ListItem Value="300">300</asp:ListItem>
														<asp:ListItem Value="600">600</asp:ListItem>
														<asp:ListItem Value="1200" Selected="True">1200</asp:ListItem>
														<asp:ListItem Value="2400">2400</asp:ListItem>
														<asp:ListItem Value="4800">4800</asp:ListItem>
														<asp:ListItem Value="9600">9600</asp:ListItem>
														<asp:ListItem Value="19200">19200</asp:ListItem>
													</asp:dropdownlist></TD>
												<TD>TimeOutRx</TD>
												<TD>
													<asp:textbox id="CTimeOutRx" runat="server" MaxLength="20">1000</asp:textbox>
													<asp:requiredfieldvalidator id="VTimeOutRx" runat="server" ControlToValidate="CTimeOutRx" ErrorMessage="*"></asp:requiredfieldvalidator>
													<asp:rangevalidator id="RETimeOutRx" runat="server" ControlToValidate="CTimeOutRx" ErrorMessage="Numero Entero" MinimumValue="0" MaximumValue="214748364" Type="Integer"></asp:rangevalidator></TD>
											</TR>
											<TR>
												<TD>Paridad</TD>
												<TD>
													<asp:dropdownlist id="CParidad" runat="server">
														<asp:ListItem Value="n">n</asp:ListItem>
														<asp:ListItem Value="o" Selected="True">o</asp:ListItem>
														<asp:ListItem Value="e">e</asp:ListItem>
														<asp:ListItem Value="1">1</asp:ListItem>
														<asp:ListItem Value="0">0</asp:ListItem>
													</asp:dropdownlist></TD>
												<TD></TD>
												<TD></TD>
											</TR>
											<TR>
												<TD align="middle" colSpan="4">
													<asp:button id="BtnGuardar" runat="server" Width="80px" Text="Guardar"></asp:button>&nbsp;
													<asp:button id="BtnSalir2" runat="server" Width="80px" Text="Salir"></asp:button></TD>
											</TR>
										</TABLE>
									</TD>
								</TR>
							</TABLE>
						</asp:panel></td>
				</tr>
			</table>
		</form>
	</body>
</html>
