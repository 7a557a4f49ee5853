<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="reporte_tanques.aspx.vb" Inherits="coves.reporte_tanques" %>
<!DOCTYPE HTML PUBLIC "-//W3C//DTD HTML 4.0 Transitional//EN">
<html>
	<head>
		<LINK href="/covesR/css/Estilo1.css" rel="stylesheet"></LINK>
		<title>.:Control Volumetrico:.</title>
	</head>
	<body>
		<form id="forma" name="forma" method="post" runat="server">
			<table class="TablaPrincipal" align="center">
				<tr>
					<td>
						<table>
	<tr>
		<td valign="top"><img src="/covesR/design/coves.gif" width="200" height="100">&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;</td>
		<td><b><asp:label id="LRazonSocial" runat="server" Font-Bold="True"></asp:label>
			(<asp:label id="LSiglas" runat="server" Font-Bold="True"></asp:label>)<br>
			<asp:label id="LDireccion" runat="server" Font-Bold="True"></asp:label><br>
			<asp:label id="LCiudad" runat="server" Font-Bold="True"></asp:label><br>
			RFC
			<asp:label id="LRFC" runat="server" Font-Bold="True"></asp:label>&nbsp;&nbsp;&nbsp; 
			Tel.:<asp:label id="LTelefono" runat="server" Font-Bold="True"></asp:label>&nbsp;&nbsp;&nbsp; 
			Fax.:<asp:label id="LFax" runat="server" Font-Bold="True"></asp:label></b>
		</td>
	</tr>
</table>

					</td>
				</tr>
				<tr>
					<td align="middle">
						<table class="TablaAncha">
							<tr>
								<td colspan="2" align="middle"><asp:label id="Titulo" runat="server" ForeColor="Black"></asp:label></td>
							</tr>
							<tr>
								<td colspan="2">&nbsp;</td>
							</tr>
							<tr>
								<td>Periodo:
									<asp:label id="LPeriodo" runat="server"></asp:label>
								</td>
								<td>Fecha Emision:
									<asp:label id="LFechaEmision" runat="server"></asp:label></td>
							</tr>
						</table>
					</td>
				</tr>
				<tr>
					<td>&nbsp;</td>
				</tr>
				<tr>
					<td align="middle">
						<asp:datagrid id="Datos" runat="server" HorizontalAlign="Center" Width="95%" Font-Names="Verdana"
							Font-Size="XSmall" BorderWidth="1px" BorderStyle="Solid" BorderColor="#999999" GridLines="Vertical"
							CellPadding="3">
							<SelectedItemStyle Font-Size="Smaller" Font-Bold="True" ForeColor="White" BackColor="#000099"></SelectedItemStyle>
							<EditItemStyle Font-Size="Smaller"></EditItemStyle>
							<AlternatingItemStyle Font-Size="XSmall" HorizontalAlign="Center" BackColor="#CCCCCC"></AlternatingItemStyle>
							<ItemStyle Font-Size="XSmall" HorizontalAlign="Center"></ItemStyle>
							<HeaderStyle Font-Names="Verdana" Font-Bold="True" HorizontalAlign="Center" ForeColor="White" BackColor="#000099"></HeaderStyle>
							<PagerStyle HorizontalAlign="Center" ForeColor="Black" BackColor="#999999"></PagerStyle>
						</asp:datagrid>
					</td>
				</tr>
			</table>
			<asp:Label ID="Label1" Runat="server">Label</asp:Label>
		</form>
	</body>
</html>
