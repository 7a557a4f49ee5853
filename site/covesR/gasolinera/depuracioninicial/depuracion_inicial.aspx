<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="depuracion_inicial.aspx.vb" Inherits="coves.depuracion_inicial" %><%@ Import Namespace="System.Data.SqlClient" %>
<html>
	<head>
		<LINK href="/covesR/css/Estilo1.css" rel="stylesheet"></LINK>
		<!--#include file="../../comunes/title.asp" --><!--#include file="../../comunes/menu_arriba.aspx" -->
		<SCRIPT language="JavaScript" src="/covesR/js/MenuArriba/mmenu.js"></SCRIPT>
	</head>
	<body>
		<!--#include file="../../comunes/arriba.asp" --><form id="forma" name="forma" method="post" runat="server">
			<!--#include file="../../comunes/session_coves.asp" -->
			<table class="TablaPrincipal" align="center">
				<tr><td align="middle"><asp:label id="Titulo" runat="server">Depuracion Inicial</asp:label></td></tr>
				<tr><td>
					<table class="TablaSecAzul" cellSpacing="0" align="center">
						<tr bgColor="#000099">
							<td>Periodo a depurar</td>
							<td width="20%">Usuario: <asp:label id="LUsuario" runat="server" CssClass="Labels" /></td>
						</tr>
						<tr><td colSpan="2">
							<table class="TablaAncha" align="center">
								<tr><td>Fecha Inicial</td><td><asp:label id="LFechaInicial" runat="server" Font-Bold="True" /></td></tr>
								<tr><td>Fecha Final (dd/mm/aaaa)</td>
									<td><input id="CFechaFinal" runat="server" type="text" maxlength="10" size="10" />
										<asp:RequiredFieldValidator id="VFechaFinal" runat="server" ControlToValidate="CFechaFinal" ErrorMessage="*" />
										<asp:CompareValidator id="REFechaFinal1" runat="server" ControlToValidate="CFechaFinal" Operator="GreaterThanEqual" Type="Date" ErrorMessage="Fecha anterior a la ultima depuracion" />
										<asp:CompareValidator id="REFechaFinal2" runat="server" ControlToValidate="CFechaFinal" Operator="LessThanEqual" Type="Date" ErrorMessage="Fecha posterior a hoy" /></td></tr>
								<tr><td>Hora Final (hhmm)</td>
									<td><asp:TextBox id="CHoraFinal" runat="server" MaxLength="4" Columns="4" />
										<asp:RequiredFieldValidator id="VHoraFinal" runat="server" ControlToValidate="CHoraFinal" ErrorMessage="*" />
										<asp:RegularExpressionValidator id="REHoraFinal" runat="server" ControlToValidate="CHoraFinal" ErrorMessage="hhmm" ValidationExpression="(0[0-9]|1[0-9]|2[0-3])([0-5][0-9])" /></td></tr>
								<tr><td colspan="2" align="middle">
									<asp:Button id="BtnAceptar" runat="server" Text="Aceptar" />&nbsp;
									<asp:Button id="BtnCancelar" runat="server" Text="Cancelar" CausesValidation="False" OnClientClick="location='/covesR/coves.aspx'; return false;" /></td></tr>
							</table></td></tr>
					</table>
				</td></tr>
			</table>
		</form>
	</body>
</html>
