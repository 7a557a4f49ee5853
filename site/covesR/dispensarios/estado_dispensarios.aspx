<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="estado_dispensarios.aspx.vb" Inherits="coves.estado_dispensarios" %>
<html>
	<head>
		<LINK href="/covesR/css/Estilo1.css" rel="stylesheet"></LINK>
		<!--#include file="../comunes/title.asp"--><!--#include file="../comunes/menu_arriba.aspx"-->
		<SCRIPT language="JavaScript" src="/covesR/js/MenuArriba/mmenu.js"></SCRIPT>
		<script>
		function subm()
		{
		}
		</script>
	</head>
	<body>
		<!--#include file="../comunes/arriba.asp"--><form id="forma" name="forma" onsubmit="subm();" method="post" runat="server">
			<!--#include file="../comunes/session_coves.asp"-->
			<table class="TablaPrincipal" align="center">
				<tr>
					<td align="middle"><asp:Label id="Titulo" runat="server">Estado de Dispensarios</asp:Label>
						<asp:ImageButton id="BtnActualizar" runat="server" ImageUrl="/covesR/design/actualizar.gif" AlternateText="Actualizar"></asp:ImageButton>
						<asp:Label id="Label3" runat="server"></asp:Label></td>
				</tr>
				<tr>
					<td>
						<table align="center">
							<tr vAlign="top">
								<td><asp:Label id="Dispensarios1" runat="server"></asp:Label></td>
								<td><asp:Label id="Dispensarios2" runat="server"></asp:Label></td>
								<td><asp:Label id="Dispensarios3" runat="server"></asp:Label></td>
								<td><asp:Label id="Dispensarios4" runat="server"></asp:Label></td>
								<td><asp:Label id="Dispensarios5" runat="server"></asp:Label></td>
								<td><asp:Label id="Dispensarios6" runat="server"></asp:Label></td>
								<td><asp:Label id="Dispensarios7" runat="server"></asp:Label></td>
							</tr>
						</table>
					</td>
				</tr>
			</table>
		</form>
	</body>
</html>
