<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="activacion.aspx.vb" Inherits="coves.activacion" %><%@ Import Namespace="System.Data.SqlClient" %>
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
				<tr><td align="middle"><asp:label id="Titulo" runat="server">SQL VELLARO</asp:label></td></tr>
				<tr><td align="right">Usuario: <asp:label id="LUsuario" runat="server" CssClass="Labels" /></td></tr>
				<tr><td>Procedimiento: Exec <asp:TextBox id="CProceso" runat="server" Columns="80" /></td></tr>
				<tr><td align="middle">
					<asp:Button id="BtnEjecutar" runat="server" Text="Ejecutar" />
					<asp:Button id="BtnEspere" runat="server" Text="Espere..." Enabled="False" style="display:none" />
					<asp:Button id="BtnCancel" runat="server" Text="Salir" /></td></tr>
				<tr><td><asp:TextBox id="CResultados" runat="server" TextMode="MultiLine" ReadOnly="True" Rows="6" Columns="100" /></td></tr>
			</table>
		</form>
	</body>
</html>
