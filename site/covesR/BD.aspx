<%@ Page Language="vb" AutoEventWireup="false" Inherits="coves.BD" %>
<html>
	<head>
		<LINK href="/covesR/css/Estilo1.css" rel="stylesheet"></LINK>
		<!--#include virtual="/covesR/comunes/title.asp"-->
	</head>
	<body>
		<form id="forma" name="forma" method="post" runat="server">
			<table class="TablaPrincipal" align="center">
				<tr><td align="middle"><asp:Label id="Titulo" runat="server">Bases de Datos</asp:Label></td></tr>
				<tr><td>Usuario: <asp:Label id="LUsuario" runat="server"></asp:Label></td></tr>
				<tr><td>Estacion: <asp:Label id="CRazonSocialES" runat="server"></asp:Label></td></tr>
				<tr>
					<td align="middle">
						<asp:DataGrid id="DatosBD" runat="server" AutoGenerateColumns="False">
							<Columns>
								<asp:BoundColumn DataField="name" HeaderText="Base de Datos"></asp:BoundColumn>
								<asp:EditCommandColumn EditText="Seleccionar"></asp:EditCommandColumn>
							</Columns>
						</asp:DataGrid></td>
				</tr>
				<tr><td align="middle"><asp:Button id="BtnCerrar" runat="server" Text="Cerrar"></asp:Button></td></tr>
			</table>
		</form>
	</body>
</html>
