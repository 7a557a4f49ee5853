<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="alarma.aspx.vb" Inherits="coves.alarma" %>
<html>
	<head>
		<LINK href="/covesR/css/Estilo1.css" rel="stylesheet"></LINK>
		<!--#include virtual="/covesR/comunes/title.asp"-->
		<!--#include virtual="/covesR/comunes/menu_arriba.aspx"-->
	</head>
	<body>
		<!--#include virtual="/covesR/comunes/arriba.asp"-->
		<form id="forma" name="forma" method="post" runat="server">
			<!--#include virtual="/covesR/comunes/session_coves.asp"-->
			<asp:textbox id="CNumRecepcion" runat="server" Visible="False"></asp:textbox>
			<asp:textbox id="CNumRecepcionAnterior" runat="server" Visible="False"></asp:textbox>
			<asp:textbox id="CNumRecepcionSiguiente" runat="server" Visible="False"></asp:textbox>
			<asp:textbox id="CCapacidad" runat="server" Visible="False"></asp:textbox>
			<asp:textbox id="CVolumenFondaje" runat="server" Visible="False"></asp:textbox>
			<table class="TablaPrincipal" align="center">
				<tr>
					<td align="middle" colspan="2"><asp:label id="Titulo" runat="server">Recepciones</asp:label></td>
				</tr>
				<tr>
					<td>Datos Estacion de Servicio</td>
					<td>Usuario: <asp:label id="LUsuario" runat="server" CssClass="Labels"></asp:label></td>
				</tr>
				<tr>
					<td>Razon Social <asp:label id="LRazonSocial" runat="server" Font-Bold="True"></asp:label></td>
					<td>Siglas <asp:label id="LSiglas" runat="server" Font-Bold="True"></asp:label></td>
				</tr>
				<tr>
					<td>RFC <asp:label id="LRFC" runat="server" Font-Bold="True"></asp:label></td>
					<td>Cliente Pemex <asp:label id="LClavePemex" runat="server" Font-Bold="True"></asp:label></td>
				</tr>
				<tr>
					<td>Tanque <asp:label id="LTanque" runat="server" Font-Bold="True"></asp:label></td>
					<td>Producto <asp:label id="LProducto" runat="server" Font-Bold="True"></asp:label></td>
				</tr>
				<tr>
					<td>Fecha Recepcion <asp:label id="LFechaRecepcion" runat="server" Font-Bold="True"></asp:label></td>
					<td>Volumen Recepcion <asp:label id="LVolumenRecepcion" runat="server" Font-Bold="True"></asp:label></td>
				</tr>
				<tr>
					<td>Temperatura Final <asp:label id="LTemperaturaFinal" runat="server" Font-Bold="True"></asp:label></td>
					<td>Terminal Almacenamiento <asp:label id="LTerminalAlmacenamiento" runat="server" Font-Bold="True"></asp:label></td>
				</tr>
				<tr>
					<td>Tipo Documento <asp:label id="LTipoDocumento" runat="server" Font-Bold="True"></asp:label></td>
					<td>Fecha Documento <asp:label id="LFechaDocumento" runat="server" Font-Bold="True"></asp:label></td>
				</tr>
				<tr>
					<td>Folio Documento <asp:label id="LFolioDocumento" runat="server" Font-Bold="True"></asp:label></td>
					<td>Volumen Documentado <asp:label id="LVolumenDocumentado" runat="server" Font-Bold="True"></asp:label></td>
				</tr>
				<tr>
					<td align="middle">Volumen Inicial <asp:label id="LVolumenInicial" runat="server" Font-Bold="True"></asp:label><br>
						<asp:image id="ImgVolumenInicial" runat="server"></asp:image></td>
					<td align="middle">Volumen Final <asp:label id="LVolumenFinal" runat="server" Font-Bold="True"></asp:label><br>
						<asp:image id="ImgVolumenFinal" runat="server"></asp:image></td>
				</tr>
				<tr>
					<td align="middle" colspan="2">
						<asp:imagebutton id="BtnAtras" runat="server" ImageUrl="/covesR/design/anterior.jpg"></asp:imagebutton>
						<asp:imagebutton id="BtnSiguiente" runat="server" ImageUrl="/covesR/design/siguiente.jpg"></asp:imagebutton></td>
				</tr>
			</table>
		</form>
	</body>
</html>
