<%@ Page Language="vb" AutoEventWireup="false" Codebehind="ver_recepcion.aspx.vb" Inherits="coves.ver_recepcion"%>
<!DOCTYPE HTML PUBLIC "-//W3C//DTD HTML 4.0 Transitional//EN">
<html>
	<head>
		<title>Detalle de Recepcion</title>
		<LINK href="/covesR/css/Estilo1.css" rel="stylesheet"></LINK>
	</head>
	<body>
		<form id="forma" method="post" runat="server">
			<table class="TablaPrincipal" align="center">
				<tr>
					<td align="middle">
						<asp:label id="Titulo" runat="server">Detalles de Recepcion</asp:label></td>
				</tr>
				<tr>
					<td><asp:TextBox id="CNumRecepcion" runat="server" Visible="False" Columns="1"></asp:TextBox><asp:TextBox id="CRecepcionManual" runat="server" Visible="False" Columns="1"></asp:TextBox><asp:TextBox id="CNumRecepcionBorrar" runat="server" Visible="False" Columns="1"></asp:TextBox></td>
				<tr>
					<td>
						<hr>
					</td>
				</tr>
				<tr>
					<td align="middle">
						<TABLE class="TablaSecVerde">
							<TR>
								<TD bgColor="#006600">Datos de Recepcion</TD>
							</TR>
							<TR>
								<TD>
									<TABLE class="TablaAncha">
										<TR>
											<TD>No. Recepcion</TD>
											<TD><asp:Label id="LNumRecepcion" runat="server" Font-Bold="True"></asp:Label></TD>
											<TD>Volumen Recepcion</TD>
											<TD><asp:Label id="LVolumenRecepcion" runat="server" Font-Bold="True"></asp:Label></TD>
										</TR>
										<TR>
											<TD>Producto</TD>
											<TD><asp:Label id="LProducto" runat="server" Font-Bold="True"></asp:Label></TD>
											<TD>Volumen Documentado</TD>
											<TD><asp:Label id="LVolumenDocumentado" runat="server" Font-Bold="True"></asp:Label></TD>
										</TR>
										<TR>
											<TD></TD>
											<TD></TD>
											<TD>Fecha</TD>
											<TD><asp:Label id="LFechaRegistro" runat="server" Font-Bold="True"></asp:Label></TD>
										</TR>
									</TABLE>
								</TD>
							</TR>
						</TABLE>
					</td>
				</tr>
				<tr>
					<td>
						<hr>
					</td>
				</tr>
				<tr>
					<td align="middle"><STRONG>Detalle de Recepciones </STRONG>
						<asp:DataGrid id="DatosRecepciones" runat="server" Width="95%" ShowFooter="True" AutoGenerateColumns="False"
							Font-Size="XSmall" Font-Names="Verdana" HorizontalAlign="Center">
							<ItemStyle Wrap="False"></ItemStyle>
							<HeaderStyle Font-Bold="True" Font-Names="Verdana" Wrap="False" HorizontalAlign="Center" ForeColor="White"
								BackColor="#000099"></HeaderStyle>
							<Columns>
								<asp:BoundColumn DataField="NumRelacion" HeaderText="No. Rec">
									<ItemStyle HorizontalAlign="Center"></ItemStyle>
								</asp:BoundColumn>
								<asp:BoundColumn DataField="Tanque" HeaderText="Tanque">
									<ItemStyle Font-Bold="True" HorizontalAlign="Center"></ItemStyle>
								</asp:BoundColumn>
								<asp:BoundColumn DataField="Producto" HeaderText="Producto">
									<ItemStyle HorizontalAlign="Center"></ItemStyle>
								</asp:BoundColumn>
								<asp:BoundColumn DataField="VolumenRecepcion" HeaderText="Volumen Recepcion" DataFormatString="{0:n}">
									<ItemStyle HorizontalAlign="Center"></ItemStyle>
								</asp:BoundColumn>
								<asp:BoundColumn DataField="FechaRecepcion" HeaderText="Fecha Recepcion">
									<ItemStyle HorizontalAlign="Center"></ItemStyle>
								</asp:BoundColumn>
							</Columns>
							<PagerStyle Mode="NumericPages"></PagerStyle>
						</asp:DataGrid></td>
				</tr>
				<tr>
					<td>
						<hr>
					</td>
				</tr>
				<tr>
					<td align="middle"><STRONG>Detalle de Documentos </STRONG>
						<asp:DataGrid id="DatosDocumentos" runat="server" Width="95%" ShowFooter="True" AutoGenerateColumns="False"
							Font-Size="XSmall" Font-Names="Verdana" HorizontalAlign="Center">
							<ItemStyle Wrap="False"></ItemStyle>
							<HeaderStyle Font-Bold="True" Font-Names="Verdana" Wrap="False" HorizontalAlign="Center" ForeColor="White"
								BackColor="#000099"></HeaderStyle>
							<Columns>
								<asp:BoundColumn DataField="NumRelacion" HeaderText="No. Rec">
									<ItemStyle HorizontalAlign="Center"></ItemStyle>
								</asp:BoundColumn>
								<asp:BoundColumn DataField="TerminalAlmacenamiento" HeaderText="TA">
									<ItemStyle HorizontalAlign="Center"></ItemStyle>
								</asp:BoundColumn>
								<asp:BoundColumn DataField="FechaDocumento" HeaderText="Fecha Doc.">
									<ItemStyle HorizontalAlign="Center"></ItemStyle>
								</asp:BoundColumn>
								<asp:BoundColumn DataField="FolioDocumento" HeaderText="Folio Doc.">
									<ItemStyle HorizontalAlign="Center"></ItemStyle>
								</asp:BoundColumn>
								<asp:BoundColumn DataField="VolumenDocumentado" HeaderText="Volumen Doc." DataFormatString="{0:n}">
									<ItemStyle HorizontalAlign="Center"></ItemStyle>
								</asp:BoundColumn>
								<asp:BoundColumn DataField="ClaveVehiculo" HeaderText="Clave Vehiculo">
									<ItemStyle HorizontalAlign="Center"></ItemStyle>
								</asp:BoundColumn>
								<asp:ButtonColumn Visible="False" Text="X" CommandName="Delete"></asp:ButtonColumn>
								<asp:BoundColumn Visible="False" DataField="Enviado"></asp:BoundColumn>
								<asp:BoundColumn Visible="False" DataField="NumRecepcion"></asp:BoundColumn>
							</Columns>
							<PagerStyle Mode="NumericPages"></PagerStyle>
						</asp:DataGrid></td>
				</tr>
			</table>
		</form>
	</body>
</html>
