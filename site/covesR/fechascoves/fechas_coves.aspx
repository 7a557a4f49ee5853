<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="fechas_coves.aspx.vb" Inherits="coves.fechas_coves" %><%@ Import Namespace="System.Data.SqlClient" %>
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
				<tr><td align="middle"><asp:label id="Titulo" runat="server">Fechas COVES</asp:label></td></tr>
				<tr><td>
					<table class="TablaSecAzul" cellSpacing="0" align="center">
						<tr bgColor="#000099">
							<td>Datos Estacion de Servicio</td>
							<td width="20%">Usuario: <asp:label id="LUsuario" runat="server" CssClass="Labels" /></td>
						</tr>
						<tr><td colSpan="2">
							<table class="TablaAncha" align="center">
								<tr><td>Razon Social</td><td><asp:label id="LRazonSocial" runat="server" Font-Bold="True" /></td>
									<td>Siglas</td><td><asp:label id="LSiglas" runat="server" Font-Bold="True" /></td></tr>
								<tr><td>RFC</td><td><asp:label id="LRFC" runat="server" Font-Bold="True" /></td>
									<td>Cliente Pemex</td><td><asp:label id="LClavePemex" runat="server" Font-Bold="True" /></td></tr>
							</table></td></tr>
						<tr><td colSpan="2">
							<asp:DataGrid id="DatosFechas" runat="server" AllowPaging="True" Width="100%">
								<HeaderStyle Font-Bold="True" ForeColor="White" BackColor="#000099" />
								<PagerStyle Mode="NumericPages" />
							</asp:DataGrid></td></tr>
					</table>
				</td></tr>
			</table>
		</form>
	</body>
</html>
