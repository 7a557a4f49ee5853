<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="alta_dispensario.aspx.vb" Inherits="coves.alta_dispensario" %>
<html>
	<head>
		<LINK href="/covesR/css/Estilo1.css" rel="stylesheet"></LINK>
		<!--#include file="../../comunes/title.asp"--><!--#include file="../../comunes/menu_arriba.aspx"-->
		<SCRIPT language="JavaScript" src="/covesR/js/MenuArriba/mmenu.js"></SCRIPT>
		<script>
		function subm()
		{
		}
		</script>
	</head>
	<body>
		<!--#include file="../../comunes/arriba.asp"--><form id="forma" name="forma" onsubmit="subm();" method="post" runat="server">
			<!--#include file="../../comunes/session_coves.asp"-->
			<table class="TablaPrincipal" align="center">
				<tr>
					<td align="middle"><asp:Label id="Titulo" runat="server">Alta de Dispensario</asp:Label></td>
				</tr>
				<tr>
					<td>
						<hr>
						<asp:TextBox id="CNumUsuario" runat="server" Columns="1" Visible="False"></asp:TextBox></td>
				</tr>
				<tr>
					<td>
						<table class="TablaSecAzul" cellSpacing="0" align="center">
							<tr bgColor="#000099">
								<td>Datos Generales</td>
								<td width="20%">Usuario:
									<asp:Label id="LUsuario" CssClass="Labels" Runat="server"></asp:Label></td>
							</tr>
							<tr>
								<td colSpan="2">
									<table class="TablaAncha" align="center">
										<tr>
											<td>No. Dispensario</td>
											<td><asp:TextBox id="CNumDispensario" runat="server" Columns="40" MaxLength="60"></asp:TextBox><asp:RequiredFieldValidator id="VNumDispensario" runat="server" ControlToValidate="CNumDispensario" ErrorMessage="*"></asp:RequiredFieldValidator><asp:RangeValidator id="RENumDispensario" runat="server" ControlToValidate="CNumDispensario" ErrorMessage="Error" MaximumValue="100" MinimumValue="1" Type="Integer"></asp:RangeValidator></td>
										</tr>
										<tr>
											<td>Estacion</td>
											<td><asp:DropDownList id="CNumEs" runat="server" DataValueField="NumEs" DataTextField="Siglas"></asp:DropDownList><asp:RequiredFieldValidator id="VNumEs" runat="server" ControlToValidate="CNumEs" ErrorMessage="*"></asp:RequiredFieldValidator></td>
										</tr>
										<tr>
											<td>Descripcion</td>
											<td><asp:TextBox id="CDescripcion" runat="server" Columns="40" MaxLength="20"></asp:TextBox><asp:RequiredFieldValidator id="VDescripcion" runat="server" ControlToValidate="CDescripcion" ErrorMessage="*"></asp:RequiredFieldValidator><asp:RegularExpressionValidator id="REDescripcion" runat="server" ControlToValidate="CDescripcion" ErrorMessage="Error" ValidationExpression="[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"></asp:RegularExpressionValidator></td>
										</tr>
										<tr>
											<td>Direccion IP</td>
											<td><asp:TextBox id="CDireccionIP" runat="server" MaxLength="20"></asp:TextBox><asp:RegularExpressionValidator id="REDireccionIP" runat="server" ControlToValidate="CDireccionIP" ErrorMessage="Error" ValidationExpression="[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"></asp:RegularExpressionValidator></td>
										</tr>
										<tr>
											<td>MAC</td>
											<td><asp:TextBox id="CMAC" runat="server" Columns="40" MaxLength="12"></asp:TextBox><asp:RequiredFieldValidator id="VMAC" runat="server" ControlToValidate="CMAC" ErrorMessage="*"></asp:RequiredFieldValidator><asp:RegularExpressionValidator id="REMAC" runat="server" ControlToValidate="CMAC" ErrorMessage="Error" ValidationExpression="[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"></asp:RegularExpressionValidator></td>
										</tr>
										<tr>
											<td>Tipo de Dispensario</td>
											<td><asp:DropDownList id="CTipoDisp" runat="server" DataValueField="TipoDisp" DataTextField="Descripcion"></asp:DropDownList></td>
										</tr>
										<tr>
											<td align="middle" colSpan="2"><asp:Button id="BtnAceptar" runat="server" Width="70px" Text="Aceptar"></asp:Button>&nbsp;<asp:Button id="BtnCancelar" runat="server" Width="70px" Text="Cancelar" CausesValidation="False"></asp:Button></td>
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
