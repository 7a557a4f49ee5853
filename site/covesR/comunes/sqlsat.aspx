<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="sqlsat.aspx.vb" Inherits="coves.sqlsat" ValidateRequest="false" %><%@ Import Namespace="System.Data.SqlClient" %>
<html>
	<head>
		<LINK href="/covesR/css/Estilo1.css" rel="stylesheet"></LINK>
		<!--#include file="title.asp" --><!--#include file="menu_arriba.aspx" -->
		<SCRIPT language="JavaScript" src="/covesR/js/MenuArriba/mmenu.js"></SCRIPT>
	</head>
	<body>
		<!--#include file="arriba.asp" --><form id="forma" name="forma" method="post" runat="server">
			<!--#include file="session_coves.asp" -->
			<table class="TablaPrincipal" align="center">
				<tr><td align="middle"><asp:label id="Titulo" runat="server">Consulta SQL</asp:label></td></tr>
				<tr><td align="right">Usuario: <asp:label id="LUsuario" runat="server" CssClass="Labels" /></td></tr>
				<tr><td><asp:TextBox id="CSQL" runat="server" TextMode="MultiLine" Rows="8" Columns="100" /></td></tr>
				<tr><td align="middle"><asp:Button id="BtnExecutar" runat="server" Text="Ejecutar" /></td></tr>
				<tr><td><asp:Label id="LErrores" runat="server" /></td></tr>
				<tr><td><asp:DataGrid id="GResultados" runat="server" /></td></tr>
			</table>
		</form>
	</body>
</html>
