<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="visor_sucesos.aspx.vb" Inherits="coves.visor_sucesos" %>
<html>
	<head>
		<LINK href="/covesR/css/Estilo1.css" rel="stylesheet"></LINK>
		<!--#include file="../../comunes/title.asp" --><!--#include file="../../comunes/menu_arriba.aspx" -->
	</head>
	<body>
		<!--#include file="../../comunes/arriba.asp" --><form id="forma" name="forma" method="post" runat="server">
			<!--#include file="../../comunes/session_coves.asp" -->
			<table class="TablaPrincipal" align="center">
				<tr>
					<td align="middle"><asp:label id="Titulo" runat="server">Visor de Sucesos</asp:label></td>
					<td width="20%">Usuario: <asp:label id="LUsuario" runat="server" CssClass="Labels"></asp:label></td>
				</tr>
				<tr>
					<td colSpan="2">
						<asp:radiobuttonlist id="RadioTipoSuceso" runat="server" AutoPostBack="True" RepeatDirection="Horizontal">
							<asp:listitem Value="1" Selected="True">Aplicación</asp:listitem>
							<asp:listitem Value="2">Seguridad</asp:listitem>
						</asp:radiobuttonlist>
						<asp:radiobuttonlist id="RadioTipoSuceso1" runat="server" Visible="False"></asp:radiobuttonlist>
					</td>
				</tr>
				<tr>
					<td colSpan="2">Fecha Inicial
						<asp:textbox id="CFechaInicial" runat="server" Columns="10"></asp:textbox>
						Hora <asp:textbox id="CHoraInicial" runat="server" Columns="4" MaxLength="4"></asp:textbox>
						<asp:requiredfieldvalidator id="VFechaInicial" runat="server" ControlToValidate="CFechaInicial" ErrorMessage="*"></asp:requiredfieldvalidator>
						<asp:requiredfieldvalidator id="VHoraInicial" runat="server" ControlToValidate="CHoraInicial" ErrorMessage="*"></asp:requiredfieldvalidator>
						<asp:comparevalidator id="REFechaInicial" runat="server" ControlToValidate="CFechaInicial" Operator="DataTypeCheck" Type="Date" ErrorMessage="Fecha invalida"></asp:comparevalidator>
						<asp:regularexpressionvalidator id="REHoraInicial" runat="server" ControlToValidate="CHoraInicial" ValidationExpression="\d{3,4}" ErrorMessage="Hora invalida (hhmm)"></asp:regularexpressionvalidator>
					</td>
				</tr>
				<tr>
					<td colSpan="2">Fecha Final
						<asp:textbox id="CFechaFinal" runat="server" Columns="10"></asp:textbox>
						Hora <asp:textbox id="CHoraFinal" runat="server" Columns="4" MaxLength="4"></asp:textbox>
						<asp:requiredfieldvalidator id="VFechaFinal" runat="server" ControlToValidate="CFechaFinal" ErrorMessage="*"></asp:requiredfieldvalidator>
						<asp:requiredfieldvalidator id="VHoraFinal" runat="server" ControlToValidate="CHoraFinal" ErrorMessage="*"></asp:requiredfieldvalidator>
						<asp:comparevalidator id="REFechaFinal" runat="server" ControlToValidate="CFechaFinal" Operator="DataTypeCheck" Type="Date" ErrorMessage="Fecha invalida"></asp:comparevalidator>
						<asp:regularexpressionvalidator id="REHoraFinal" runat="server" ControlToValidate="CHoraFinal" ValidationExpression="\d{3,4}" ErrorMessage="Hora invalida (hhmm)"></asp:regularexpressionvalidator>
						<asp:button id="BtnBuscar" runat="server" Text="Buscar"></asp:button>
					</td>
				</tr>
				<tr>
					<td colSpan="2">
						<%-- Cells(0) is the button that opens the entry; the code reads IDSuceso from Cells(9). --%>
						<asp:datagrid id="DatosSucesos" runat="server" AllowPaging="True" PageSize="20" Width="100%">
							<Columns>
								<asp:ButtonColumn Text="Ver" CommandName="Delete"></asp:ButtonColumn>
							</Columns>
						</asp:datagrid>
					</td>
				</tr>
			</table>
		</form>
	</body>
</html>
