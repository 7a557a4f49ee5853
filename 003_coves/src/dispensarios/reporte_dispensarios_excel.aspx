<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="reporte_dispensarios_excel.aspx.vb" Inherits="coves.reporte_dispensarios_excel"%>
<!DOCTYPE HTML PUBLIC "-//W3C//DTD HTML 4.0 Transitional//EN">
<html>
	<head>
		<!--#include file="../comunes/title.asp"-->
	</head>
	<body>
		<form id="forma" name="forma" method="post" runat="server">
			<table class="TablaPrincipal" align="center">
				<tr>
					<td>
						<%if request("ConTitulo")=1 then%><!--#include file="../comunes/arriba_reporte_excel.asp"--></td>
					<%end if%>
				</tr>
				<tr>
					<td align="middle">
						<%if request("ConTitulo")=1 then%>
						<table class="TablaAncha">
							<tr>
								<td align="middle" colSpan="3"><asp:label id="Titulo" runat="server" ForeColor="Black"></asp:label></td>
							</tr>
							<tr>
								<td colSpan="2">&nbsp;</td>
							</tr>
							<tr>
								<td>Periodo:
									<asp:label id="LPeriodo" runat="server"></asp:label></td>
								<td align="right">Fecha Emision:
									<asp:label id="LFechaEmision" runat="server"></asp:label></td>
							</tr>
						</table>
						<%end if%>
					</td>
				</tr>
				<tr>
					<td>&nbsp;</td>
				</tr>
				<tr>
					<td align="middle"><asp:label id="Titulo1" runat="server"></asp:label></td>
				</tr>
				<tr>
					<td>&nbsp;</td>
				</tr>
				<tr>
					<td align="middle"><asp:datagrid id="Datos" runat="server" Width="95%" HorizontalAlign="Center" Font-Names="Verdana" Font-Size="XSmall"
							GridLines="Vertical" cellpadding="3" BorderWidth="1px" BorderStyle="Solid" BorderColor="#999999">
							<SelectedItemStyle Font-Size="Smaller" Font-Bold="True" ForeColor="White" BackColor="#000099"></SelectedItemStyle>
							<EditItemStyle Font-Size="Smaller"></EditItemStyle>
							<AlternatingItemStyle Font-Size="XSmall" HorizontalAlign="Center" BackColor="#CCCCCC"></AlternatingItemStyle>
							<ItemStyle Font-Size="XSmall" HorizontalAlign="Center"></ItemStyle>
							<HeaderStyle Font-Names="Verdana" Font-Bold="True" HorizontalAlign="Center"
								ForeColor="White" BackColor="#000099"></HeaderStyle>
							<PagerStyle HorizontalAlign="Center" ForeColor="Black" BackColor="#999999"></PagerStyle>
						</asp:datagrid>
						<asp:label id="LArriba" runat="server" Font-Bold="True" Visible="False"></asp:label></td>
				</tr>
				<tr>
					<td height="20">&nbsp;</td>
				</tr>
				<tr>
					<td height="20">&nbsp;</td>
				</tr>
				<tr>
					<td height="20">&nbsp;</td>
				</tr>
				<tr>
					<td height="20" align="middle"><asp:label id="Titulo2" runat="server"></asp:label></td>
				</tr>
				<tr>
					<td height="20">&nbsp;</td>
				</tr>
				<tr>
					<td align="middle">
						<asp:datagrid id="Totales" runat="server" BorderColor="#999999" BorderStyle="Solid" BorderWidth="1px" cellpadding="3"
							GridLines="Vertical" Font-Size="XSmall" Font-Names="Verdana" HorizontalAlign="Center"
							Width="50%" ShowFooter="True" AutoGenerateColumns="False">
							<SelectedItemStyle Font-Size="Smaller" Font-Bold="True" ForeColor="White" BackColor="#000099"></SelectedItemStyle>
							<EditItemStyle Font-Size="Smaller"></EditItemStyle>
							<AlternatingItemStyle Font-Size="XSmall" HorizontalAlign="Center"></AlternatingItemStyle>
							<ItemStyle Font-Size="XSmall" HorizontalAlign="Center"></ItemStyle>
							<HeaderStyle Font-Names="Verdana" Font-Bold="True" HorizontalAlign="Center"
								ForeColor="White" BackColor="#000099"></HeaderStyle>
							<FooterStyle Font-Size="Small" Font-Names="Verdana" Font-Bold="True" HorizontalAlign="Right" BackColor="#CCCCCC"></FooterStyle>
							<Columns>
								<asp:BoundColumn DataField="Producto" HeaderText="Producto"></asp:BoundColumn>
								<asp:BoundColumn DataField="NumRecepciones" HeaderText="No. Recepciones"></asp:BoundColumn>
								<asp:BoundColumn DataField="Volumen" HeaderText="Volumen" DataFormatString="{0:n}"></asp:BoundColumn>
								<asp:BoundColumn DataField="Monto" HeaderText="Monto" DataFormatString="{0:c}"></asp:BoundColumn>
								<asp:BoundColumn Visible="False" DataField="VolDocumentado" HeaderText="Vol. Documentado" DataFormatString="{0:n}"></asp:BoundColumn>
								<asp:BoundColumn Visible="False" DataField="Dif" HeaderText="Diferencia" DataFormatString="{0:n}"></asp:BoundColumn>
							</Columns>
							<PagerStyle HorizontalAlign="Center" ForeColor="Black" BackColor="#999999"></PagerStyle>
						</asp:datagrid>
						<asp:label id="LAbajo" runat="server" Font-Bold="True" Visible="False"></asp:label>
					</td>
				</tr>
				<tr>
					<td>
						<asp:datagrid id="DatosArchivos" runat="server" Visible="False"></asp:datagrid></td>
				</tr>
			</table>
		</form>
	</body>
</html>
