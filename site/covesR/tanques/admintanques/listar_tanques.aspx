<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="listar_tanques.aspx.vb" Inherits="coves.listar_tanques" %>
<%@ Register TagPrefix="bb" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
	<head>
		<LINK href="/covesR/css/Estilo1.css" rel="stylesheet"></LINK>
		<!--#include virtual="/covesR/comunes/title.asp"-->
		<!--#include virtual="/covesR/comunes/menu_arriba.aspx"-->
	</head>
	<body>
		<!--#include virtual="/covesR/comunes/arriba.asp"-->
		<form id="forma" name="forma" method="post" runat="server">
			<!--#include virtual="/covesR/comunes/session_coves.asp"-->
			<bb:msgBox id="Mensaje" runat="server"></bb:msgBox>
			<table class="TablaPrincipal" align="center">
				<tr>
					<td align="middle"><asp:label id="Titulo" runat="server">Tanques</asp:label></td>
				</tr>
				<tr>
					<td align="right">Usuario: <asp:label id="LUsuario" runat="server" CssClass="Labels"></asp:label></td>
				</tr>
				<tr>
					<td align="middle">
						<asp:datagrid id="DatosTanques" runat="server" AutoGenerateColumns="False" AllowPaging="True" HorizontalAlign="Center" CellPadding="3">
							<Columns>
								<asp:BoundColumn DataField="NumTanque" HeaderText="No. Tanque"></asp:BoundColumn>
								<asp:BoundColumn DataField="EstadoTanque" HeaderText="Estado"></asp:BoundColumn>
								<asp:BoundColumn DataField="NumEs" HeaderText="No. ES"></asp:BoundColumn>
								<asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion"></asp:BoundColumn>
								<asp:BoundColumn DataField="Capacidad" HeaderText="Capacidad"></asp:BoundColumn>
								<asp:BoundColumn DataField="NumTanqueVeederRoot" HeaderText="ID Veeder Root"></asp:BoundColumn>
								<asp:BoundColumn DataField="Producto" HeaderText="Producto"></asp:BoundColumn>
								<asp:BoundColumn DataField="Consola" HeaderText="Consola"></asp:BoundColumn>
								<asp:EditCommandColumn ButtonType="PushButton" EditText="Ver"></asp:EditCommandColumn>
							</Columns>
							<PagerStyle Mode="NumericPages"></PagerStyle>
						</asp:datagrid>
					</td>
				</tr>
				<tr>
					<td align="middle"><asp:button id="BtnAgregarTanque" runat="server" Text="Agregar Tanque"></asp:button></td>
				</tr>
			</table>
		</form>
	</body>
</html>
