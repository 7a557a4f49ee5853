<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="listar_modo_operacion.aspx.vb" Inherits="coves.listar_modo_operacion" %>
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
		// A position's mode list: keeps the chosen mode in the hidden fields and posts btnAplicarPC.
		function CambiarPC(pc, valor, texto)
		{
			if (isNaN(parseInt(valor))) return;
			document.getElementById('hdnNumPosCarga').value = pc;
			document.getElementById('hdnModoOper').value = valor;
			document.getElementById('hdnDescripcion').value = texto;
			document.getElementById('btnAplicarPC').click();
		}
		</script>
	</head>
	<body>
		<!--#include file="../../comunes/arriba.asp"--><form id="forma" name="forma" onsubmit="subm();" method="post" runat="server">
			<!--#include file="../../comunes/session_coves.asp"-->
			<Bunny:msgBox id="Mensaje" runat="server"></Bunny:msgBox>
			<asp:HiddenField id="hdnNumPosCarga" runat="server"></asp:HiddenField><asp:HiddenField id="hdnModoOper" runat="server"></asp:HiddenField><asp:HiddenField id="hdnDescripcion" runat="server"></asp:HiddenField>
			<asp:Button id="btnAplicarPC" runat="server" Text="Aplicar" style="DISPLAY: none"></asp:Button>
			<table class="TablaPrincipal" align="center">
				<tr>
					<td align="middle"><asp:Label id="Titulo" runat="server">Modo de Operacion de Posiciones de Carga</asp:Label></td>
				</tr>
				<tr>
					<td>
						<hr>
						<asp:Label id="LRazonSocialES" runat="server" Font-Bold="True"></asp:Label>&nbsp;&nbsp;Usuario:
						<asp:Label id="LUsuario" CssClass="Labels" Runat="server"></asp:Label></td>
				</tr>
				<tr>
					<td>Todas las Posiciones:
						<asp:DropDownList id="CModoOperPc" runat="server" DataValueField="ModoOperPC" DataTextField="Descripcion"></asp:DropDownList>
						<asp:Button id="btnAplicar" runat="server" Text="Aplicar"></asp:Button>&nbsp;<asp:Button id="BtnActualizar" runat="server" Text="Actualizar"></asp:Button></td>
				</tr>
				<tr>
					<td>
						<asp:DataGrid id="DatosPosCarga" runat="server" AutoGenerateColumns="False" Width="100%" Font-Size="XSmall" Font-Names="Verdana" HorizontalAlign="Center">
							<HeaderStyle Font-Bold="True" HorizontalAlign="Center" ForeColor="White" BackColor="#000099"></HeaderStyle>
							<Columns>
								<asp:BoundColumn DataField="NumPosCarga" HeaderText="Pos. Carga"></asp:BoundColumn>
								<asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion"></asp:BoundColumn>
								<asp:BoundColumn DataField="ModoRealDesc" HeaderText="Modo Actual"></asp:BoundColumn>
								<asp:BoundColumn DataField="ModoOperacion" Visible="False"></asp:BoundColumn>
								<asp:BoundColumn DataField="ModoDeseado" HeaderText="Modo Deseado"></asp:BoundColumn>
								<asp:TemplateColumn HeaderText="Cambiar a">
									<ItemTemplate>
										<asp:DropDownList id="CModoOperPc" runat="server" DataValueField="ModoOperPC" DataTextField="Descripcion"></asp:DropDownList>
									</ItemTemplate>
								</asp:TemplateColumn>
							</Columns>
						</asp:DataGrid>
						<asp:DataGrid id="DatosAUX" runat="server" Visible="False"></asp:DataGrid></td>
				</tr>
			</table>
		</form>
	</body>
</html>
