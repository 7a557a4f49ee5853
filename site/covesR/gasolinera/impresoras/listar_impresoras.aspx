<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="listar_impresoras.aspx.vb" Inherits="coves.listar_impresoras" %><%@ Import Namespace="System.Data.SqlClient" %>
<%@ Register TagPrefix="bb" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
	<head>
		<LINK href="/covesR/css/Estilo1.css" rel="stylesheet"></LINK>
		<!--#include file="../../comunes/title.asp" --><!--#include file="../../comunes/menu_arriba.aspx" -->
		<SCRIPT language="JavaScript" src="/covesR/js/MenuArriba/mmenu.js"></SCRIPT>
	</head>
	<body>
		<!--#include file="../../comunes/arriba.asp" --><form id="forma" name="forma" method="post" runat="server">
			<!--#include file="../../comunes/session_coves.asp" -->
			<bb:msgBox id="Mensaje" runat="server" />
			<table class="TablaPrincipal" align="center">
				<tr><td align="middle"><asp:label id="Titulo" runat="server">Impresoras</asp:label></td></tr>
				<tr><td>
					<asp:TextBox id="CNumImpresora" runat="server" Visible="False" />
					<asp:TextBox id="CDescripcion" runat="server" Visible="False" />
					<asp:TextBox id="CNumUsuario" runat="server" Visible="False" />
					<asp:TextBox id="CNumEs" runat="server" Visible="False" />
				</td></tr>
				<tr><td>
					<table class="TablaSecAzul" cellSpacing="0" align="center">
						<tr bgColor="#000099">
							<td>Impresoras</td>
							<td width="20%">Usuario: <asp:label id="LUsuario" runat="server" CssClass="Labels" /></td>
						</tr>
						<tr><td colSpan="2">
							<asp:DataGrid id="DatosImpresora" runat="server" AutoGenerateColumns="False" Width="100%">
								<HeaderStyle Font-Bold="True" ForeColor="White" BackColor="#000099" />
								<Columns>
									<asp:BoundColumn DataField="NumImpresora" HeaderText="Num." />
									<asp:BoundColumn DataField="NumEs" HeaderText="Num. ES" />
									<asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion" />
									<asp:BoundColumn DataField="NombreODireccion" HeaderText="Nombre o Direccion" />
									<asp:BoundColumn DataField="Mac" HeaderText="MAC" />
									<asp:EditCommandColumn EditText="Modificar" />
									<asp:ButtonColumn CommandName="Delete" Text="Eliminar" />
								</Columns>
							</asp:DataGrid></td></tr>
						<tr><td colSpan="2" align="middle"><asp:Button id="BtnAlta" runat="server" Text="Alta" /></td></tr>
					</table>
				</td></tr>
			</table>
		</form>
	</body>
</html>
