<%@ Page Language="vb" AutoEventWireup="false" CodeFile="estacionservicio.aspx.vb" Inherits="coves.estacionservicio" AspCompat="true" %>
<html>
	<head>
		<LINK href="/covesR/css/Estilo1.css" rel="stylesheet"></LINK>
		<!-- #include File ="~/comunes/title.asp" -->
	</head>
	<body>
		<!-- #include File ="~/comunes/menu_arriba.aspx" -->
		<!-- #include File ="~/comunes/arriba.asp" --><form id="forma" name="forma" action="estacionservicio.aspx" method="post" runat="server">
			<!-- #include File = "~/comunes/session_coves.asp" -->
			<table class="TablaPrincipal" align="center" id="Table1">
				<tr>
					<td align="middle"><asp:label id="Titulo" runat="server"> Configuracion de Estacion de Servicio</asp:label></td>
				</tr>
				<tr>
					<td>
						<asp:TextBox ID="CNumEs" Runat="server" Columns="1" Visible="False"></asp:TextBox>
						<asp:TextBox ID="CNumUsuario" Runat="server" Columns="1" Visible="False"></asp:TextBox></td>
				<tr>
					<td>
						<table class="TablaSecAzul" cellSpacing="0" align="center" id="Table2">
							<tr bgColor="#000099">
								<td>Datos Generales</td>
								<td width="20%">Usuario:
									<asp:label id="LUsuario" runat="server" CssClass="Labels"></asp:label></td>
							</tr>
							<tr>
								<td colSpan="2">
									<asp:panel id="PanelConsulta" runat="server">
										<TABLE class="TablaAncha" id="Table3" align="center">
											<TR>
												<TD>Razon Social</TD>
												<TD>
													<asp:label id="LRazonSocial" runat="server" Font-Bold="True"></asp:label></TD>
												<TD>Nombre Corto</TD>
												<TD>
													<asp:label id="LSiglas" runat="server" Font-Bold="True"></asp:label></TD>
											</TR>
											<TR>
												<TD height="26">Direccion</TD>
												<TD height="26">
													<asp:label id="LDireccion" runat="server" Font-Bold="True"></asp:label></TD>
												<TD height="26">Ciudad</TD>
												<TD height="26">
													<asp:label id="LCiudad" runat="server" Font-Bold="True"></asp:label></TD>
											</TR>
											<TR>
												<TD height="26">Colonia</TD>
												<TD height="26">
													<asp:label id="LColonia" runat="server" Font-Bold="True"></asp:label></TD>
												<TD height="26">Estado</TD>
												<TD height="26">
													<asp:label id="LEstado" runat="server" Font-Bold="True"></asp:label></TD>
											</TR>
											<TR>
												<TD height="26">Codigo Postal</TD>
												<TD height="26">
													<asp:label id="LCodigoPostal" runat="server" Font-Bold="True"></asp:label></TD>
												<TD height="26">RFC</TD>
												<TD height="26">
													<asp:label id="LRFC" runat="server" Font-Bold="True"></asp:label></TD>
											</TR>
											<TR>
												<TD height="26">Telefono</TD>
												<TD height="26">
													<asp:label id="LTelefono" runat="server" Font-Bold="True"></asp:label></TD>
												<TD height="26">Fax</TD>
												<TD height="26">
													<asp:label id="LFax" runat="server" Font-Bold="True"></asp:label></TD>
											</TR>
											<TR>
												<TD height="26">IVA</TD>
												<TD height="26">
													<asp:label id="LIVA" runat="server" Font-Bold="True"></asp:label></TD>
												<TD height="26">Clave Cliente PEMEX</TD>
												<TD height="26">
													<asp:label id="LClavePemex" runat="server" Font-Bold="True"></asp:label></TD>
													<tr>
														<td height="26">Hora actualizacion de presupuestos en camioneros
														</td>
														<td height="26">
															<asp:label ID="LHoraActPresupuestos" Runat="server" Font-Bold="True"></asp:label></TD>
														</TR>
														<TR>
															<TD height="26">Tiempo maximo para una impresión&nbsp;
															</TD>
															<TD height="26">
																<asp:label ID="LTimeOutImpresion" Runat="server" Font-Bold="True"></asp:label></TD>
														</TR>
														<TR>
															<TD height="26">Periodo de reintentos de impresión
															</TD>
															<TD height="26">
																<asp:label ID="LPeriodoDeReintentos" Runat="server" Font-Bold="True"></asp:label></td>
													</tr>
												
											</TR>
											<TR>
												<TD colspan=4 align="middle">
													<!--<A href="modificar_estacion.aspx?opcion=1">
													<INPUT type="button" value="Modificar">&nbsp;-->
													<asp:Button ID="BtnModificar" Runat="server" Text="Modificar"></asp:Button>&nbsp;
													<INPUT id="Button1" onclick="location='/covesR/coves.aspx'" type="button" value="Salir" name="BtnSalir"></TD>
											</TR>
										</TABLE>
									</asp:panel>
									<asp:panel id="PanelModifica" runat="server" Visible="False">
										<TABLE class="TablaAncha" id="T1" align="center">
											<TR>
												<TD>Razon Social</TD>
												<TD>
													<asp:TextBox ID="CRazonSocial" Runat="server" MaxLength="60" Columns="40"></asp:TextBox>
													<asp:RequiredFieldValidator ID="VRazonSocial" Runat="server" ControlToValidate="CRazonSocial"
														ErrorMessage="*"></asp:RequiredFieldValidator>
													<asp:RegularExpressionValidator ID="RERazonSocial" Runat="server" ControlToValidate="CRazonSocial" ErrorMessage="Error"
														ValidationExpression="[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9\d\s]*"></asp:RegularExpressionValidator></TD>
												<TD>Nombre Corto</TD>
												<TD>
													<asp:TextBox ID="CSiglas" Runat="server" MaxLength="15"></asp:TextBox>
													<asp:RequiredFieldValidator ID="VSiglas" Runat="server" ControlToValidate="CSiglas" ErrorMessage="*"></asp:RequiredFieldValidator>
													<asp:RegularExpressionValidator ID="RESiglas" Runat="server" ControlToValidate="CSiglas" ErrorMessage="Error"
														ValidationExpression="[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9\d\s]*"></asp:RegularExpressionValidator></TD>
											</TR>
											<TR>
												<TD height="26">Direccion</TD>
												<TD height="26">
													<asp:TextBox ID="CDireccion" Runat="server" MaxLength="50" Columns="40"></asp:TextBox>
													<asp:RequiredFieldValidator ID="VDireccion" Runat="server" ControlToValidate="CDireccion" ErrorMessage="*"></asp:RequiredFieldValidator>
													<asp:RegularExpressionValidator ID="REDireccion" Runat="server" ControlToValidate="CDireccion" ErrorMessage="Error"
														ValidationExpression="[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9\d\s]*"></asp:RegularExpressionValidator></TD>
												<TD height="26">Ciudad</TD>
												<TD height="26">
													<asp:TextBox ID="CCiudad" Runat="server" MaxLength="20"></asp:TextBox>
													<asp:RequiredFieldValidator ID="VCiudad" Runat="server" ControlToValidate="CCiudad" ErrorMessage="*"></asp:RequiredFieldValidator>
													<asp:RegularExpressionValidator ID="RECiudad" Runat="server" ControlToValidate="CCiudad" ErrorMessage="Error"
														ValidationExpression="[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9\d\s]*"></asp:RegularExpressionValidator></TD>
											</TR>
											<TR>
												<TD height="26">Colonia</TD>
												<TD height="26">
													<asp:TextBox ID="CColonia" Runat="server" MaxLength="40" Columns="40"></asp:TextBox>
													<asp:RequiredFieldValidator ID="VColonia" Runat="server" ControlToValidate="CColonia" ErrorMessage="*"></asp:RequiredFieldValidator>
													<asp:RegularExpressionValidator ID="REColonia" Runat="server" ControlToValidate="CColonia" ErrorMessage="Error"
														ValidationExpression="[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9\d\s]*"></asp:RegularExpressionValidator></TD>
												<TD height="26">Estado</TD>
												<TD height="26">
													<asp:DropDownList ID="CEstado" Runat="server"></asp:DropDownList>
													<asp:RequiredFieldValidator ID="VEstado" Runat="server" ControlToValidate="CEstado" ErrorMessage="*"></asp:RequiredFieldValidator></TD>
											</TR>
											<TR>
												<TD height="26">Codigo Postal</TD>
												<TD height="26">
													<asp:TextBox ID="CCodigoPostal" Runat="server" MaxLength="35" Columns="30"></asp:TextBox>
													<asp:RequiredFieldValidator ID="VCodigoPostal" Runat="server" ControlToValidate="CCodigoPostal"
														ErrorMessage="*"></asp:RequiredFieldValidator>
													<asp:RegularExpressionValidator ID="RECodigoPostal" Runat="server" ControlToValidate="CCodigoPostal" ErrorMessage="5 Numeros"
														ValidationExpression="\d{5}"></asp:RegularExpressionValidator></TD>
												<TD height="26">RFC</TD>
												<TD height="26">
													<asp:TextBox ID="CRFC" Runat="server" MaxLength="18"></asp:TextBox>
													<asp:RequiredFieldValidator ID="VRFC" Runat="server" ControlToValidate="CRFC" ErrorMessage="*"></asp:RequiredFieldValidator>
													<asp:RegularExpressionValidator ID="RERFC" Runat="server" ControlToValidate="CRFC" ErrorMessage="Error"
														ValidationExpression="\w*"></asp:RegularExpressionValidator></TD>
											</TR>
											<TR>
												<TD height="26">Telefono</TD>
												<TD height="26">
													<asp:TextBox ID="CTelefono" Runat="server" MaxLength="15" Columns="30"></asp:TextBox>
													<asp:RequiredFieldValidator ID="VTelefono" Runat="server" ControlToValidate="CTelefono" ErrorMessage="*"></asp:RequiredFieldValidator>
													<asp:RegularExpressionValidator ID="RETelefono" Runat="server" ControlToValidate="CTelefono" ErrorMessage="Error"
														ValidationExpression="[-\d]*"></asp:RegularExpressionValidator></TD>
												<TD height="26">Fax</TD>
												<TD height="26">
													<asp:TextBox ID="CFax" Runat="server" MaxLength="15"></asp:TextBox>
													<asp:RequiredFieldValidator ID="VFax" Runat="server" ControlToValidate="CFax" ErrorMessage="*"></asp:RequiredFieldValidator>
													<asp:RegularExpressionValidator ID="REFax" Runat="server" ControlToValidate="CFax" ErrorMessage="Error" ValidationExpression="[-\d]*"></asp:RegularExpressionValidator></TD>
											</TR>
											<TR>
												<TD height="26">IVA</TD>
												<TD height="26">
													<asp:TextBox ID="CIVA" Runat="server" MaxLength="35" Columns="30"></asp:TextBox>
													<asp:RequiredFieldValidator ID="VIVA" Runat="server" ControlToValidate="CIVA" ErrorMessage="*"></asp:RequiredFieldValidator>
													<asp:RangeValidator ID="REIVA" Runat="server" ControlToValidate="CIVA" MinimumValue="0" MaximumValue="100" ErrorMessage="0-100%"
														Type="Integer"></asp:RangeValidator></TD>
												<TD height="26">Clave Cliente PEMEX</TD>
												<TD height="26">
													<asp:TextBox ID="CClavePemex" Runat="server" MaxLength="10"></asp:TextBox>
													<asp:RequiredFieldValidator ID="Requiredfieldvalidator1" Runat="server" ControlToValidate="CClavePemex"
														ErrorMessage="*"></asp:RequiredFieldValidator>
													<asp:RegularExpressionValidator ID="Regularexpressionvalidator1" Runat="server" ControlToValidate="CClavePemex" ErrorMessage="Error"
														ValidationExpression="\d*"></asp:RegularExpressionValidator></TD>
													</TD>
													<tr>
														<td height="26">Hora actualizacion de presupuestos en camioneros
														</td>
														<td height="26">
																<asp:TextBox ID="CHoraActPresupuestos" Runat="server" MaxLength="4" Columns="1"></asp:TextBox>
																<asp:RequiredFieldValidator ID="VHoraDeEjecucion" Runat="server" ErrorMessage="*" ControlToValidate="CHoraActPresupuestos"></asp:RequiredFieldValidator>
																<asp:RegularExpressionValidator ID="REHoraDeEjecucion" Runat="server" ErrorMessage="hhmm" ControlToValidate="CHoraActPresupuestos"
																ValidationExpression="(0[0-9]|1[0-9]|2[0-3])(0[0-9]|1[0-9]|2[0-9]|3[0-9]|4[0-9]|5[0-9])"></asp:RegularExpressionValidator></TD>
														</TR>
														<TR>
															<TD height="26">Tiempo maximo para una impresion</TD>
															<TD height="26">
																<asp:TEXTBOX ID="CTimeOutImpresion" Runat="server" MaxLength="4" Columns="1" style="TEXT-ALIGN: right"></asp:TEXTBOX>&nbsp;
																<asp:TextBox ID="Textbox1" Runat="server" MaxLength="4" Columns="5" ReadOnly="true" style="TEXT-ALIGN: right">Segundos</asp:TextBox>
																<asp:RequiredFieldValidator ID="VTimeOutImpresion" Runat="server" ErrorMessage="*" ControlToValidate="CTimeOutImpresion"></asp:RequiredFieldValidator>
																<asp:RegularExpressionValidator ID="RETimeOutImpresion" Runat="server" ErrorMessage="Solo Digitos" ControlToValidate="CTimeOutImpresion"
																ValidationExpression="\d*"></asp:RegularExpressionValidator></TD>
														</TR>
														<TR>
															<TD height="26">Periodo de reintentos de impresion&nbsp;
															</TD>
															<TD height="26">
																<asp:textbox id="CPeriodoDeReintentos" runat="server" MaxLength="4" Columns="1" style="TEXT-ALIGN: right"></asp:textbox>&nbsp;
																<asp:textbox id="Textbox2" Runat="server" MaxLength="4" Columns="5" ReadOnly="true" style="TEXT-ALIGN: right">Minutos</asp:textbox>
																<asp:RequiredFieldValidator ID="VPeriodoDeReintentos" Runat="server" ControlToValidate="CPeriodoDeReintentos"
																ErrorMessage="*"></asp:RequiredFieldValidator>
																<asp:RegularExpressionValidator ID="REPeriodoDeReintentos" Runat="server" ErrorMessage="Solo Digitos" ControlToValidate="CPeriodoDeReintentos"
																ValidationExpression="\d*"></asp:RegularExpressionValidator></td>
													</tr>
												</TD>
											</TR>
											<TR>
												<TD colspan=4 align="middle">
													<asp:Button ID="BtnGuardar" Runat="server" Text="Guardar"></asp:Button>&nbsp; <INPUT id="BtnAtras" onclick="location='/covesR/coves.aspx'" type="button" value="Salir" name="BtnSalir"></TD>
											</TR>
										</TABLE>
									</asp:panel>
								</td>
							</tr>
						</table>
					</td>
				</tr>
			</table>
		</form>
	</body>
</html>
