<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="reporte_dispensarios.aspx.vb" Inherits="coves.reporte_dispensarios" %>
<!DOCTYPE HTML PUBLIC "-//W3C//DTD HTML 4.0 Transitional//EN">
<html>
	<head>
		<title>Reporte de Dispensarios</title>
		<LINK href="/covesR/css/Estilo1.css" rel="stylesheet">
		<script type="text/javascript">
			// Report 18 links each reception number here.
			function verRecepcion(n) {
				window.open('ver_recepcion.aspx?NumRecepcion=' + n, 'VerRecepcion', 'scrollbars=yes,width=800,height=600,left=0,top=0');
			}
		</script>
	</head>
	<body>
		<form id="forma" method="post" runat="server">
			<table class="TablaPrincipal" align="center">
				<tr>
					<td align="middle">
						<asp:panel id="PanelTitulo" runat="server">
							<!--#include file="../comunes/arriba_reporte_excel.asp"-->
							<table class="TablaAncha">
								<tr>
									<td align="middle" colSpan="2"><asp:label id="Titulo" runat="server" ForeColor="Black"></asp:label></td>
								</tr>
								<tr>
									<td>Periodo: <asp:label id="LPeriodo" runat="server"></asp:label></td>
									<td align="right">Fecha Emision: <asp:label id="LFechaEmision" runat="server"></asp:label>
										<asp:label id="LIVA" runat="server" Visible="False"></asp:label></td>
								</tr>
							</table>
						</asp:panel>
					</td>
				</tr>
				<tr>
					<td align="right"><asp:linkbutton id="LinkButton1" runat="server">Exportar a Excel</asp:linkbutton>
						<asp:checkbox id="ChkTitulo" runat="server" Text="Con titulo" Checked="True"></asp:checkbox>
						Base de Datos: <asp:label id="LBD" runat="server"></asp:label></td>
				</tr>
				<tr>
					<td align="middle"><asp:label id="Titulo1" runat="server"></asp:label></td>
				</tr>
				<tr>
					<td align="middle"><asp:datagrid id="Datos" runat="server" Width="95%" HorizontalAlign="Center" Font-Names="Verdana" Font-Size="XSmall"
							GridLines="Vertical" cellpadding="3" BorderWidth="1px" BorderStyle="Solid" BorderColor="#999999">
							<AlternatingItemStyle HorizontalAlign="Center" BackColor="#CCCCCC"></AlternatingItemStyle>
							<ItemStyle HorizontalAlign="Center"></ItemStyle>
							<HeaderStyle Font-Bold="True" HorizontalAlign="Center" ForeColor="White" BackColor="#000099"></HeaderStyle>
						</asp:datagrid>
						<asp:label id="LArriba" runat="server" Font-Bold="True" Visible="False"></asp:label></td>
				</tr>
				<tr>
					<td height="20" align="middle"><asp:label id="Titulo2" runat="server"></asp:label></td>
				</tr>
				<tr>
					<td align="middle">
						<asp:datagrid id="Totales" runat="server" BorderColor="#999999" BorderStyle="Solid" BorderWidth="1px" cellpadding="3"
							GridLines="Vertical" Font-Size="XSmall" Font-Names="Verdana" HorizontalAlign="Center"
							Width="50%" ShowFooter="True" AutoGenerateColumns="False">
							<ItemStyle HorizontalAlign="Center"></ItemStyle>
							<HeaderStyle Font-Bold="True" HorizontalAlign="Center" ForeColor="White" BackColor="#000099"></HeaderStyle>
							<FooterStyle Font-Bold="True" HorizontalAlign="Right" BackColor="#CCCCCC"></FooterStyle>
							<Columns>
								<asp:BoundColumn DataField="Producto" HeaderText="Producto"></asp:BoundColumn>
								<asp:BoundColumn DataField="NumRecepciones" HeaderText="No. Recepciones"></asp:BoundColumn>
								<asp:BoundColumn DataField="Volumen" HeaderText="Volumen" DataFormatString="{0:n}"></asp:BoundColumn>
								<asp:BoundColumn DataField="Monto" HeaderText="Monto" DataFormatString="{0:c}"></asp:BoundColumn>
								<asp:BoundColumn Visible="False" DataField="VolDocumentado" HeaderText="Vol. Documentado" DataFormatString="{0:n}"></asp:BoundColumn>
								<asp:BoundColumn Visible="False" DataField="Dif" HeaderText="Diferencia" DataFormatString="{0:n}"></asp:BoundColumn>
							</Columns>
						</asp:datagrid>
						<asp:label id="LAbajo" runat="server" Font-Bold="True" Visible="False"></asp:label>
					</td>
				</tr>
				<tr>
					<td><asp:datagrid id="DatosArchivos" runat="server" Visible="False"></asp:datagrid></td>
				</tr>
			</table>
		</form>
	</body>
</html>
