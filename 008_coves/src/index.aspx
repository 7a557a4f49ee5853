<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="index.aspx.vb" Inherits="coves.index" %>
<html>
	<head>
		<TITLE>Sistema Coves 2009</TITLE>
		<script>
		function abrir(pagina, nombre)
		{		
			window.open(pagina,nombre,'scrollbars=yes,resizable=no,width=1024,height=700,left=0,top=0');			
		}
		
		function abrirGrande(pagina, nombre)
		{
			window.open(pagina,nombre,'scrollbars=yes,fullscreen=yes');
		}
		</script>
	</head>
	<BODY background="/covesR/design/textura_coves.jpg" leftMargin="0" topMargin="0">
		<form id="forma" method="post" runat="server">
			<table width="100%" height="100%" cellpadding="0" cellspacing="0">
				<tr>
					<td>
						<table id="Table1" width="100%" bgcolor="#ffffff" cellpadding="0" cellspacing="0">
							<tr>
								<td align="middle" valign="top"><IMG style="Z-INDEX: 0" src="/covesR/design/pistola.gif"></td>
								<td vAlign="top">
									<table width="100%" background="/covesR/design/fondo.jpg">
										<tr>
											<td width="5%"></td>
											<td width="90%"><br />
												<img src="/covesR/design/LetreroGasolinera.gif">
											</td>
											<td width="5%"></td>
										</tr>
										<tr>
											<td width="5%"></td>
											<td width="90%"><br />
												<B><FONT size="2" face="Verdana">ES.:</FONT>
													<asp:Label id="LNumEs" runat="server" Font-Bold="True" Font-Names="Verdana" Font-Size="10pt"
														ForeColor="Gray"></asp:Label><br />
													<asp:Label id="LRazonSocial" runat="server" Font-Bold="True" Font-Names="Verdana" Font-Size="12pt"
														ForeColor="Gray"></asp:Label>&nbsp;(
													<asp:Label id="LSiglas" runat="server" Font-Bold="True" Font-Names="Verdana" Font-Size="10pt"
														ForeColor="Gray"></asp:Label>)<br />
													<asp:Label id="LDireccion" runat="server" Font-Bold="True" Font-Names="Verdana" ForeColor="Gray"
														Font-Size="10pt"></asp:Label><br />
													<asp:Label id="LCiudad" runat="server" Font-Bold="True" Font-Names="Verdana" Font-Size="10pt"
														ForeColor="Gray"></asp:Label><br />
													<FONT size="2" face="Verdana">RFC</FONT>
													<asp:Label id="LRFC" runat="server" Font-Bold="True" Font-Names="Verdana" Font-Size="10pt"
														ForeColor="Gray"></asp:Label>&nbsp;&nbsp;&nbsp;
													<FONT size="2" face="Verdana">Tel.:</FONT>
													<asp:Label id="LTelefono" runat="server" Font-Bold="True" Font-Names="Verdana" Font-Size="10pt"
														ForeColor="Gray"></asp:Label>&nbsp;&nbsp;&nbsp;
													<FONT size="2" face="Verdana">Fax.:</FONT>
													<asp:Label id="LFax" runat="server" Font-Bold="True" Font-Names="Verdana" Font-Size="10pt"
														ForeColor="Gray"></asp:Label></B>
											</td>
											<td width="5%"></td>
										</tr>
									</table>
								</td>
								<td align="middle"><IMG src="/covesR/design/gasolinera.gif"></td>
							</tr>
						</table>
						<table width="100%">
							<tr>
								<td colspan="4" align="middle">
									<table width="100%">
										<tr>
											<td align="middle"><IMG style="Z-INDEX: 0" onclick="abrir('/covesR/movil.aspx','coves')" src="/covesR/design/coves.gif" width="200"></td>
											<td align="middle"></td>
											<td align="middle"></td>
										</tr>
									</table>
								</td>
							</tr>
							<tr>
								<td align="middle"></td>
								<td align="middle"><IMG style="Z-INDEX: 0" onclick="abrir('/dispensarios/estado_dispensarios.aspx','dispensarios')" src="/covesR/design/Btn_Estado_Dispensarios.gif" width="150"></td>
								<td align="middle"></td>
								<td align="middle"><IMG style="Z-INDEX: 0" onclick="abrir('/covesR/bitacora/','bitacora')" src="/radecred/design/Btn_Bitacora.gif" width="150"></td>
							</tr>
						</table>
					</td>
				</tr>
			</table>
		</form>
	</BODY>
</html>
