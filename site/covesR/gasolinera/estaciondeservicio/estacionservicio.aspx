<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="estacionservicio.aspx.vb" Inherits="coves.estacionservicio1" %><%@ Import Namespace="System.Data.SqlClient" %>
<html>
	<head>
		<LINK href="/covesR/css/Estilo1.css" rel="stylesheet"></LINK>
		<!--#include file="../../comunes/title.asp" --><!--#include file="../../comunes/menu_arriba.aspx" -->
		<SCRIPT language="JavaScript" src="/covesR/js/MenuArriba/mmenu.js"></SCRIPT>
	</head>
	<body>
		<!--#include file="../../comunes/arriba.asp" --><form id="forma" name="forma" method="post" runat="server">
			<!--#include file="../../comunes/session_coves.asp" -->
			<table class="TablaPrincipal" align="center">
				<tr><td align="middle"><asp:label id="Titulo" runat="server">Configuracion de Estacion de Servicio</asp:label></td></tr>
				<tr><td>
					<asp:TextBox id="CNUEVA" runat="server" Visible="False" />
					<asp:TextBox id="CDespachoPorZonas" runat="server" Visible="False" />
					<asp:TextBox id="COpcion3" runat="server" Visible="False" />
					<asp:TextBox id="COpcion5" runat="server" Visible="False" />
					<asp:DataGrid id="DatosCortes" runat="server" Visible="False" />
				</td></tr>
				<tr><td>
					<table class="TablaSecAzul" cellSpacing="0" align="center">
						<tr bgColor="#000099">
							<td>Datos Generales</td>
							<td width="20%">Usuario: <asp:label id="LUsuario" runat="server" CssClass="Labels"></asp:label></td>
						</tr>
						<tr><td colSpan="2">
							<asp:panel id="PanelConsulta" runat="server">
								<table class="TablaAncha" align="center">
									<tr><td>No. ES</td><td><asp:label id="LNumEs" runat="server" Font-Bold="True" /></td>
										<td>Razon Social</td><td><asp:label id="LRazonSocial" runat="server" Font-Bold="True" /></td></tr>
									<tr><td>Nombre Corto</td><td><asp:label id="LSiglas" runat="server" Font-Bold="True" /></td>
										<td>Clave Cliente PEMEX</td><td><asp:label id="LClavePemex" runat="server" Font-Bold="True" /></td></tr>
									<tr><td>Direccion</td><td><asp:label id="LDireccion" runat="server" Font-Bold="True" /></td>
										<td>Ciudad</td><td><asp:label id="LCiudad" runat="server" Font-Bold="True" /></td></tr>
									<tr><td>Colonia</td><td><asp:label id="LColonia" runat="server" Font-Bold="True" /></td>
										<td>Estado</td><td><asp:label id="LEstado" runat="server" Font-Bold="True" /></td></tr>
									<tr><td>Codigo Postal</td><td><asp:label id="LCodigoPostal" runat="server" Font-Bold="True" /></td>
										<td>RFC</td><td><asp:label id="LRFC" runat="server" Font-Bold="True" /></td></tr>
									<tr><td>Telefono</td><td><asp:label id="LTelefono" runat="server" Font-Bold="True" /></td>
										<td>Fax</td><td><asp:label id="LFax" runat="server" Font-Bold="True" /></td></tr>
									<tr><td>IVA</td><td><asp:label id="LIVA" runat="server" Font-Bold="True" /></td>
										<td>Hora actualizacion de presupuestos en camioneros</td><td><asp:label id="LHoraActPresupuestos" runat="server" Font-Bold="True" /></td></tr>
									<tr><td>Hora de corte de la gasolinera</td><td><asp:label id="LHoraCorteGasolinera" runat="server" Font-Bold="True" /></td>
										<td>Tiempo maximo para una impresion</td><td><asp:label id="LTimeOutImpresion" runat="server" Font-Bold="True" /></td></tr>
									<tr><td>Periodo de reintentos de impresion</td><td><asp:label id="LPeriodoDeReintentos" runat="server" Font-Bold="True" /></td>
										<td>Intervalo para Generacion de Archivos COVES</td><td><asp:label id="LIntervaloMinutosCoves" runat="server" Font-Bold="True" /></td></tr>
									<tr><td>Monto para impresion automatica</td><td><asp:label id="LMontoImpAutomatica" runat="server" Font-Bold="True" /></td>
										<td>Impresora de autoservicio</td><td><asp:label id="LNumImpAutoServicio" runat="server" Font-Bold="True" /></td></tr>
									<tr><td>Opciones de la estacion</td><td><asp:label id="LOpcionesEstacion" runat="server" Font-Bold="True" /></td>
										<td>Precio en ventas manuales</td><td><asp:label id="LPrecioEnVentasManuales" runat="server" Font-Bold="True" /></td></tr>
									<tr><td>Despacho por zonas</td><td><asp:label id="LDespachoPorZonas" runat="server" Font-Bold="True" /></td>
										<td>Direccion IP CodiServer</td><td><asp:label id="LDirIPCodiServer" runat="server" Font-Bold="True" /></td></tr>
									<tr><td>Puerto CodiServer</td><td><asp:label id="LPuertoCodiServer" runat="server" Font-Bold="True" /></td>
										<td>Servidor DHCP</td><td><asp:label id="LDHCPServer" runat="server" Font-Bold="True" /></td></tr>
									<tr><td>Mascara de subred</td><td><asp:label id="LMascaraSubred" runat="server" Font-Bold="True" /></td>
										<td>Puerta de enlace</td><td><asp:label id="LPuertaEnlace" runat="server" Font-Bold="True" /></td></tr>
									<tr><td colspan="4" align="middle">
										<asp:Button id="BtnModificar" runat="server" Text="Modificar" />&nbsp;
										<input id="Button1" runat="server" type="button" value="Salir" CausesValidation="false" /></td></tr>
								</table>
							</asp:panel>
							<asp:panel id="PanelModifica" runat="server" Visible="False">
								<table class="TablaAncha" align="center">
									<tr><td><asp:label id="LabelNumEs" runat="server">No. ES</asp:label></td>
										<td><asp:TextBox id="CNumEs" runat="server" Columns="30" />
											<asp:RequiredFieldValidator id="VNumEs" runat="server" ControlToValidate="CNumEs" ErrorMessage="*" />
											<asp:RegularExpressionValidator id="RENumEs" runat="server" ControlToValidate="CNumEs" ErrorMessage="Error" ValidationExpression="\d*" /></td>
										<td>Razon Social</td>
										<td><asp:TextBox id="CRazonSocial" runat="server" MaxLength="60" Columns="40" />
											<asp:RequiredFieldValidator id="VRazonSocial" runat="server" ControlToValidate="CRazonSocial" ErrorMessage="*" />
											<asp:RegularExpressionValidator id="RERazonSocial" runat="server" ControlToValidate="CRazonSocial" ErrorMessage="Error" ValidationExpression="[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9\d\s]*" /></td></tr>
									<tr><td>Nombre Corto</td>
										<td><asp:TextBox id="CSiglas" runat="server" MaxLength="15" />
											<asp:RequiredFieldValidator id="VSiglas" runat="server" ControlToValidate="CSiglas" ErrorMessage="*" />
											<asp:RegularExpressionValidator id="RESiglas" runat="server" ControlToValidate="CSiglas" ErrorMessage="Error" ValidationExpression="[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9\d\s]*" /></td>
										<td>Clave Cliente PEMEX</td>
										<td><asp:TextBox id="CClavePemex" runat="server" MaxLength="10" />
											<asp:RequiredFieldValidator id="Requiredfieldvalidator1" runat="server" ControlToValidate="CClavePemex" ErrorMessage="*" />
											<asp:RegularExpressionValidator id="Regularexpressionvalidator1" runat="server" ControlToValidate="CClavePemex" ErrorMessage="Error" ValidationExpression="\d*" /></td></tr>
									<tr><td>Direccion</td>
										<td><asp:TextBox id="CDireccion" runat="server" MaxLength="50" Columns="40" />
											<asp:RequiredFieldValidator id="VDireccion" runat="server" ControlToValidate="CDireccion" ErrorMessage="*" />
											<asp:RegularExpressionValidator id="REDireccion" runat="server" ControlToValidate="CDireccion" ErrorMessage="Error" ValidationExpression="[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9\d\s]*" /></td>
										<td>Ciudad</td>
										<td><asp:TextBox id="CCiudad" runat="server" MaxLength="20" />
											<asp:RequiredFieldValidator id="VCiudad" runat="server" ControlToValidate="CCiudad" ErrorMessage="*" />
											<asp:RegularExpressionValidator id="RECiudad" runat="server" ControlToValidate="CCiudad" ErrorMessage="Error" ValidationExpression="[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9\d\s]*" /></td></tr>
									<tr><td>Colonia</td>
										<td><asp:TextBox id="CColonia" runat="server" MaxLength="40" Columns="40" />
											<asp:RequiredFieldValidator id="VColonia" runat="server" ControlToValidate="CColonia" ErrorMessage="*" />
											<asp:RegularExpressionValidator id="REColonia" runat="server" ControlToValidate="CColonia" ErrorMessage="Error" ValidationExpression="[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9\d\s]*" /></td>
										<td>Estado</td>
										<td><asp:DropDownList id="CEstado" runat="server" />
											<asp:RequiredFieldValidator id="VEstado" runat="server" ControlToValidate="CEstado" ErrorMessage="*" /></td></tr>
									<tr><td>Codigo Postal</td>
										<td><asp:TextBox id="CCodigoPostal" runat="server" MaxLength="5" Columns="30" />
											<asp:RequiredFieldValidator id="VCodigoPostal" runat="server" ControlToValidate="CCodigoPostal" ErrorMessage="*" />
											<asp:RegularExpressionValidator id="RECodigoPostal" runat="server" ControlToValidate="CCodigoPostal" ErrorMessage="5 Numeros" ValidationExpression="\d{5}" /></td>
										<td>RFC</td>
										<td><asp:TextBox id="CRFC" runat="server" MaxLength="18" />
											<asp:RequiredFieldValidator id="VRFC" runat="server" ControlToValidate="CRFC" ErrorMessage="*" />
											<asp:RegularExpressionValidator id="RERFC" runat="server" ControlToValidate="CRFC" ErrorMessage="Error" ValidationExpression="\w*" /></td></tr>
									<tr><td>Telefono</td>
										<td><asp:TextBox id="CTelefono" runat="server" MaxLength="15" Columns="30" />
											<asp:RequiredFieldValidator id="VTelefono" runat="server" ControlToValidate="CTelefono" ErrorMessage="*" />
											<asp:RegularExpressionValidator id="RETelefono" runat="server" ControlToValidate="CTelefono" ErrorMessage="Error" ValidationExpression="[-\d]*" /></td>
										<td>Fax</td>
										<td><asp:TextBox id="CFax" runat="server" MaxLength="15" />
											<asp:RequiredFieldValidator id="VFax" runat="server" ControlToValidate="CFax" ErrorMessage="*" />
											<asp:RegularExpressionValidator id="REFax" runat="server" ControlToValidate="CFax" ErrorMessage="Error" ValidationExpression="[-\d]*" /></td></tr>
									<tr><td>IVA</td>
										<td><asp:TextBox id="CIVA" runat="server" MaxLength="35" Columns="30" />
											<asp:RequiredFieldValidator id="VIVA" runat="server" ControlToValidate="CIVA" ErrorMessage="*" />
											<asp:RangeValidator id="REIVA" runat="server" ControlToValidate="CIVA" MinimumValue="0" MaximumValue="100" Type="Integer" ErrorMessage="0-100%" /></td>
										<td>Hora actualizacion de presupuestos en camioneros</td>
										<td><asp:TextBox id="CHoraActPresupuestos" runat="server" MaxLength="4" Columns="4" />
											<asp:RequiredFieldValidator id="VHoraDeEjecucion" runat="server" ControlToValidate="CHoraActPresupuestos" ErrorMessage="*" />
											<asp:RegularExpressionValidator id="REHoraDeEjecucion" runat="server" ControlToValidate="CHoraActPresupuestos" ErrorMessage="hhmm" ValidationExpression="(0[0-9]|1[0-9]|2[0-3])([0-5][0-9])" /></td></tr>
									<tr><td>Hora de corte de la gasolinera</td>
										<td><asp:TextBox id="CHoraCorteGasolinera" runat="server" MaxLength="4" Columns="4" />
											<asp:RegularExpressionValidator id="REHoraInicial" runat="server" ControlToValidate="CHoraCorteGasolinera" ErrorMessage="hhmm" ValidationExpression="(0[0-9]|1[0-9]|2[0-3])([0-5][0-9])" /></td>
										<td>Tiempo maximo para una impresion</td>
										<td><asp:TextBox id="CTimeOutImpresion" runat="server" MaxLength="4" Columns="5" style="TEXT-ALIGN: right" />
											<asp:TextBox id="Textbox1" runat="server" Columns="5" ReadOnly="True" style="TEXT-ALIGN: right">Segundos</asp:TextBox>
											<asp:RequiredFieldValidator id="VTimeOutImpresion" runat="server" ControlToValidate="CTimeOutImpresion" ErrorMessage="*" />
											<asp:RegularExpressionValidator id="RETimeOutImpresion" runat="server" ControlToValidate="CTimeOutImpresion" ErrorMessage="Solo Digitos" ValidationExpression="\d*" /></td></tr>
									<tr><td>Periodo de reintentos de impresion</td>
										<td><asp:TextBox id="CPeriodoDeReintentos" runat="server" MaxLength="4" Columns="5" style="TEXT-ALIGN: right" />
											<asp:TextBox id="Textbox2" runat="server" Columns="5" ReadOnly="True" style="TEXT-ALIGN: right">Minutos</asp:TextBox>
											<asp:RequiredFieldValidator id="VPeriodoDeReintentos" runat="server" ControlToValidate="CPeriodoDeReintentos" ErrorMessage="*" />
											<asp:RegularExpressionValidator id="REPeriodoDeReintentos" runat="server" ControlToValidate="CPeriodoDeReintentos" ErrorMessage="Solo Digitos" ValidationExpression="\d*" /></td>
										<td>Intervalo para Generacion de Archivos COVES</td>
										<td><asp:TextBox id="CIntervaloMinutosCoves" runat="server" MaxLength="4" Columns="5" style="TEXT-ALIGN: right" />
											<asp:TextBox id="Textbox4" runat="server" Columns="5" ReadOnly="True" style="TEXT-ALIGN: right">Minutos</asp:TextBox>
											<asp:RequiredFieldValidator id="VIntervaloMinutosCoves" runat="server" ControlToValidate="CIntervaloMinutosCoves" ErrorMessage="*" />
											<asp:RegularExpressionValidator id="REIntervaloMinutosCoves" runat="server" ControlToValidate="CIntervaloMinutosCoves" ErrorMessage="Solo Digitos" ValidationExpression="\d*" /></td></tr>
									<tr><td>Monto para impresion automatica</td>
										<td><asp:TextBox id="CMontoImpAutomatica" runat="server" MaxLength="15" Columns="8" />
											<asp:TextBox id="Textbox3" runat="server" Columns="5" ReadOnly="True" style="TEXT-ALIGN: right">Pesos</asp:TextBox></td>
										<td>Impresora de autoservicio</td>
										<td><asp:DropDownList id="CNumImpAutoServicio" runat="server" DataTextField="Descripcion" DataValueField="NumImpresora" /></td></tr>
									<tr><td>Opciones de la estacion</td>
										<td><asp:TextBox id="COpcionesEstacion" runat="server" MaxLength="20" />
											<input id="BtnOpciones" runat="server" type="button" value="Opciones" onclick="location='/covesR/gasolinera/estaciondeservicio/configuracion.aspx'" />
											<asp:RegularExpressionValidator id="RegularExpressionValidator2" runat="server" ControlToValidate="COpcionesEstacion" ErrorMessage="Solo Digitos" ValidationExpression="\d*" /></td>
										<td>Precio en ventas manuales</td>
										<td><asp:RadioButtonList id="RadioPrecioEnVentasManuales" runat="server" RepeatDirection="Horizontal">
												<asp:ListItem Value="0">Precio Normal</asp:ListItem>
												<asp:ListItem Value="1">Precio Facturacion</asp:ListItem>
											</asp:RadioButtonList></td></tr>
									<tr><td>Despacho por zonas</td><td><asp:CheckBox id="ChkDespachoPorZonas" runat="server" Text="Habilitado" /></td>
										<td>Direccion IP CodiServer</td><td><asp:TextBox id="CDirIPCodiServer" runat="server" MaxLength="20" /></td></tr>
									<tr><td>Puerto CodiServer</td><td><asp:TextBox id="CPuertoCodiServer" runat="server" MaxLength="4" /></td>
										<td>Servidor DHCP</td><td><asp:TextBox id="CDHCPServer" runat="server" MaxLength="20" /></td></tr>
									<tr><td>Mascara de subred</td><td><asp:TextBox id="CMascaraSubred" runat="server" MaxLength="20" /></td>
										<td>Puerta de enlace</td><td><asp:TextBox id="CPuertaEnlace" runat="server" MaxLength="20" /></td></tr>
									<tr><td colspan="4" align="middle">
										<asp:Button id="BtnOpcionesAvanzadas" runat="server" Text="Opciones Avanzadas" CausesValidation="False" />&nbsp;
										<asp:Button id="BtnInicializarEstacion" runat="server" Text="Inicializar Estacion" CausesValidation="False" />&nbsp;
										<asp:Button id="BtnGuardar" runat="server" Text="Guardar" />&nbsp;
										<input id="BtnAtras" runat="server" type="button" value="Salir" CausesValidation="false" /></td></tr>
								</table>
							</asp:panel>
						</td></tr>
					</table>
				</td></tr>
			</table>
		</form>
	</body>
</html>
