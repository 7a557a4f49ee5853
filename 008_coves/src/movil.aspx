<%@ Page Language="vb" AutoEventWireup="false" Inherits="coves.movil" CodeBehind="movil.aspx.vb" %>
<%@ Register TagPrefix="Compass" TagName="Title" Src="/covesR/comunes/title.asp" %>
<html>
	<head>
		<Compass:Title id="Title" runat="server" title=".:Control Volumetrico:."></Compass:Title>
        <script type="text/javascript" src="/covesR/JavaScript/jquery.js"></script>

		<script language="Javascript">
		    
		    $(document).ready(function () {
		        // Funcion para "mapear"/capturar el evento click sobre la imagen del botón "Aceptar"
		        $('#BtnAceptar').click(function () {
		            $('#BtnAceptar').attr('disabled', true);
		            BtnAceptar.src = "/covesR/design/bloqaceptarlogin.gif";
		        });
		    });

			function validarENTER(){
				var key = window.event.keyCode;
				if (key == 13)
					{forma.BtnAceptar.src = "/covesR/design/bloqaceptarlogin.gif";
				    }
			}
	    </script>
</head>
	<body>
		<form id="forma" name="forma" runat="server" method="post">
		<input id="IDSession" type="hidden" runat="server">
			<table align="center" border="0">
				<tr>
					<td></td>
					<td><B><FONT color="#006600" size="2">Sobrenombre:</FONT></B></td>
					<td></td>
				</tr>
				<tr>
					<td></td>
					<td>
						<asp:textbox id="CSobreNombre" runat="server" Columns="10" MaxLength="15" Width="170px" BorderWidth="2px"
							BorderStyle="Solid"></asp:textbox>
						<asp:RequiredFieldValidator id="RequiredFieldValidator1" runat="server" ErrorMessage="*" ControlToValidate="CSobreNombre"></asp:RequiredFieldValidator></td>
					<td></td>
				</tr>
				<tr>
					<td></td>
					<td><B><FONT color="#006600" size="2">Contraseña:</FONT></B></td>
					<td></td>
				</tr>
				<tr>
					<td></td>
					<td>
						<asp:textbox id="CClave" runat="server" Columns="10" MaxLength="10" TextMode="Password"
							Width="170px" BorderWidth="2px" BorderStyle="Solid">1</asp:textbox>
						<asp:RequiredFieldValidator id="RequiredFieldValidator2" runat="server" ErrorMessage="*" ControlToValidate="CClave"></asp:RequiredFieldValidator>
					</td>
					<td></td>
				</tr>
				<tr>
					<td></td>
					<td><STRONG><FONT color="#006600" size="2" face="Arial"><FONT face="Verdana">Estación:
									<asp:Label id="LEstacion" runat="server" ForeColor="Black"></asp:Label>
								</FONT></FONT></STRONG>
					</td>
					<td></td>
				</tr>
				<tr>
					<td></td>
					<td><STRONG><FONT color="#006600" size="2" face="Arial"> <INPUT id="NumEs" type="hidden" name="NumEs" runat="server"></FONT></STRONG></td>
					<td></td>
				</tr>
				<tr>
					<td colspan="3" align="middle">&nbsp;
						<asp:ImageButton ID="BtnAceptar" Runat="server" ImageUrl="/covesR/design/AceptarLogin.gif"></asp:ImageButton>&nbsp;
						<img src="/covesR/design/CancelarLogin.gif" onclick="window.close();"></td>
				</tr>
				<tr>
					<td colspan="3" align="middle">&nbsp;</td>
				</tr>
			</table>
		</form>
	</body>
</html>
