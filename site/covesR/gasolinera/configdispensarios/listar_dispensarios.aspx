<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="listar_dispensarios.aspx.vb" Inherits="coves.listar_dispensarios1" %>
<%@ Register TagPrefix="Bunny" Namespace="BunnyBear" Assembly="msgBox" %>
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
			<Bunny:msgBox id="Mensaje" runat="server"></Bunny:msgBox>
			<table class="TablaPrincipal" align="center">
				<tr>
					<td align="middle"><asp:Label id="Titulo" runat="server">Dispensarios</asp:Label></td>
				</tr>
				<tr>
					<td>
						<hr>
						<asp:TextBox id="CNumDispensario" runat="server" Columns="1" Visible="False"></asp:TextBox><asp:TextBox id="CDescripcion" runat="server" Columns="1" Visible="False"></asp:TextBox><asp:TextBox id="CNumUsuario" runat="server" Columns="1" Visible="False"></asp:TextBox><asp:TextBox id="CNumEs" runat="server" Columns="1" Visible="False"></asp:TextBox>
						Usuario: <asp:Label id="LUsuario" CssClass="Labels" Runat="server"></asp:Label></td>
				</tr>
				<tr>
					<td>
						<asp:DataGrid id="DatosDispensario" runat="server" AutoGenerateColumns="False" Width="100%" Font-Size="XSmall" Font-Names="Verdana" HorizontalAlign="Center">
							<HeaderStyle Font-Bold="True" HorizontalAlign="Center" ForeColor="White" BackColor="#000099"></HeaderStyle>
							<Columns>
								<asp:BoundColumn DataField="NumDispensario" HeaderText="Dispensario"></asp:BoundColumn>
								<asp:BoundColumn DataField="NumEs" HeaderText="No. ES"></asp:BoundColumn>
								<asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion"></asp:BoundColumn>
								<asp:BoundColumn DataField="DireccionIP" HeaderText="Direccion IP"></asp:BoundColumn>
								<asp:BoundColumn DataField="Mac" HeaderText="MAC"></asp:BoundColumn>
								<asp:BoundColumn DataField="VersionDISP" HeaderText="Version Disp."></asp:BoundColumn>
								<asp:BoundColumn DataField="VersionCodi" HeaderText="Version Codi"></asp:BoundColumn>
								<asp:BoundColumn DataField="TipoDisp" HeaderText="Tipo"></asp:BoundColumn>
								<asp:BoundColumn DataField="Impresoras" HeaderText="Impresoras"></asp:BoundColumn>
								<asp:ButtonColumn Text="Modificar" HeaderText="Modificar" CommandName="Edit"></asp:ButtonColumn>
								<asp:ButtonColumn Text="Eliminar" HeaderText="Eliminar" CommandName="Delete"></asp:ButtonColumn>
								<asp:BoundColumn DataField="PosCargas" HeaderText="Pos. Carga"></asp:BoundColumn>
							</Columns>
						</asp:DataGrid></td>
				</tr>
				<tr>
					<td align="middle"><asp:Button id="BtnAlta" runat="server" Text="Agregar Dispensario"></asp:Button></td>
				</tr>
			</table>
		</form>
	</body>
</html>
