<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="listar_cambios_precio.aspx.vb" Inherits="coves.listar_cambios_precio" %>
<html>
	<head>
		<LINK href="/covesR/css/Estilo1.css" rel="stylesheet"></LINK>
		<!--#include file="../../comunes/title.asp" --><!--#include file="../../comunes/menu_arriba.aspx" -->
	</head>
	<body>
		<!--#include file="../../comunes/arriba.asp" --><form id="forma" name="forma" method="post" runat="server">
			<!--#include file="../../comunes/session_coves.asp" -->
			<asp:Label ID="Titulo" runat="server">Cambios de Precio</asp:Label>
			<asp:TextBox ID="CNumCambioDePrecio" runat="server" Visible="False" />
			<p>Usuario: <asp:Label ID="LUsuario" runat="server" /> &nbsp; <asp:Label ID="CRazonSocialES" runat="server" /></p>
			<asp:DataGrid ID="DatosCambiosDePrecios" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="20">
				<Columns>
					<asp:BoundColumn DataField="NumCambioDePrecio" HeaderText="Folio" />
					<asp:BoundColumn DataField="NumEs" HeaderText="Num. E.S." />
					<asp:BoundColumn DataField="Estado" HeaderText="Estado" />
					<asp:BoundColumn DataField="FechaDeEjecucion" HeaderText="Fecha de Ej." />
					<asp:BoundColumn DataField="TiempoLimiteEjecucion" HeaderText="Tiempo Limite de Ej." />
					<asp:EditCommandColumn EditText="Abrir" />
				</Columns>
			</asp:DataGrid>
			<asp:Button ID="BtnAlta" runat="server" Text="Nuevo Cambio de Precio" />
			<asp:Button ID="BtnCerrar" runat="server" Text="Salir" />
		</form>
	</body>
</html>
