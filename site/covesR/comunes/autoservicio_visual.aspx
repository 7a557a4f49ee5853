<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="autoservicio_visual.aspx.vb" Inherits="coves.autoservicio_visual" %>
<%@ Register TagPrefix="Bunny" Namespace="BunnyBear" Assembly="msgBox" %>
<%@ Register TagPrefix="Auto" Namespace="ASP" Assembly="coves" %>
<html>
	<head>
		<LINK href="/covesR/css/Estilo1.css" rel="stylesheet"></LINK>
		<!--#include file="title.asp"-->
		<script>
		// Gives the focus to a field (the pump number or the prepaid amount).
		function cambiaFocus(campo)
		{
			document.getElementById(campo).focus();
		}
		// Enter in the pump number moves on to the amount instead of posting the form.
		function changeFocus(campo)
		{
			var e = window.event;
			if (e && e.keyCode == 13)
			{
				e.returnValue = false;
				if (e.preventDefault) e.preventDefault();
				cambiaFocus(campo);
			}
		}
		// Posts the form through one of its server buttons.
		function submitboton(boton)
		{
			document.getElementById(boton).click();
		}
		// The pump already holds a prepayment: adds the new amount once the user agrees.
		function BtnMasPrepago(monto)
		{
			if (confirm('La Posicion de Carga ya tiene un Prepago de ' + monto + '\n\nDesea agregar el nuevo Monto?'))
				submitboton('BtnMasPrepago');
		}
		</script>
	</head>
	<body>
		<form id="forma" name="forma" method="post" runat="server">
			<asp:ScriptManager id="ScriptManager1" runat="server" EnablePartialRendering="False"></asp:ScriptManager>
			<Bunny:msgBox id="Mensaje" runat="server"></Bunny:msgBox>
			<input id="Bandera" type="hidden" value="152" runat="server"><input id="CEstado" type="hidden" runat="server"><input id="CEstaciones" type="hidden" runat="server">
			<asp:TextBox id="CNumEs" runat="server" Visible="False"></asp:TextBox><asp:TextBox id="CNumDespachador" runat="server" Visible="False"></asp:TextBox><asp:TextBox id="CNumUsuario" runat="server" Visible="False"></asp:TextBox><asp:TextBox id="CTipoMensaje" runat="server" Visible="False"></asp:TextBox><asp:TextBox id="CIDPrepago" runat="server" Visible="False"></asp:TextBox>
			<asp:Button id="BtnActualizar" runat="server" Text="Actualizar" style="DISPLAY: none"></asp:Button><asp:Button id="BtnMasPrepago" runat="server" Text="Mas Prepago" style="DISPLAY: none"></asp:Button>
			<table width="100%">
				<tr>
					<td align="middle"><Auto:comunes_control_autoservicio_ascx id="P1" runat="server" Visible="False"></Auto:comunes_control_autoservicio_ascx></td>
					<td align="middle"><Auto:comunes_control_autoservicio_ascx id="P2" runat="server" Visible="False"></Auto:comunes_control_autoservicio_ascx></td>
					<td align="middle"><Auto:comunes_control_autoservicio_ascx id="P3" runat="server" Visible="False"></Auto:comunes_control_autoservicio_ascx></td>
					<td align="middle"><Auto:comunes_control_autoservicio_ascx id="P4" runat="server" Visible="False"></Auto:comunes_control_autoservicio_ascx></td>
					<td align="middle"><Auto:comunes_control_autoservicio_ascx id="P5" runat="server" Visible="False"></Auto:comunes_control_autoservicio_ascx></td>
					<td align="middle"><Auto:comunes_control_autoservicio_ascx id="P6" runat="server" Visible="False"></Auto:comunes_control_autoservicio_ascx></td>
					<td align="middle"><Auto:comunes_control_autoservicio_ascx id="P7" runat="server" Visible="False"></Auto:comunes_control_autoservicio_ascx></td>
					<td align="middle"><Auto:comunes_control_autoservicio_ascx id="P8" runat="server" Visible="False"></Auto:comunes_control_autoservicio_ascx></td>
					<td align="middle"><Auto:comunes_control_autoservicio_ascx id="P9" runat="server" Visible="False"></Auto:comunes_control_autoservicio_ascx></td>
					<td align="middle"><Auto:comunes_control_autoservicio_ascx id="P10" runat="server" Visible="False"></Auto:comunes_control_autoservicio_ascx></td>
				</tr>
				<tr>
					<td align="middle"><Auto:comunes_control_autoservicio_ascx id="P11" runat="server" Visible="False"></Auto:comunes_control_autoservicio_ascx></td>
					<td align="middle"><Auto:comunes_control_autoservicio_ascx id="P12" runat="server" Visible="False"></Auto:comunes_control_autoservicio_ascx></td>
					<td align="middle"><Auto:comunes_control_autoservicio_ascx id="P13" runat="server" Visible="False"></Auto:comunes_control_autoservicio_ascx></td>
					<td align="middle"><Auto:comunes_control_autoservicio_ascx id="P14" runat="server" Visible="False"></Auto:comunes_control_autoservicio_ascx></td>
					<td align="middle"><Auto:comunes_control_autoservicio_ascx id="P15" runat="server" Visible="False"></Auto:comunes_control_autoservicio_ascx></td>
					<td align="middle"><Auto:comunes_control_autoservicio_ascx id="P16" runat="server" Visible="False"></Auto:comunes_control_autoservicio_ascx></td>
					<td align="middle"><Auto:comunes_control_autoservicio_ascx id="P17" runat="server" Visible="False"></Auto:comunes_control_autoservicio_ascx></td>
					<td align="middle"><Auto:comunes_control_autoservicio_ascx id="P18" runat="server" Visible="False"></Auto:comunes_control_autoservicio_ascx></td>
					<td align="middle"><Auto:comunes_control_autoservicio_ascx id="P19" runat="server" Visible="False"></Auto:comunes_control_autoservicio_ascx></td>
					<td align="middle"><Auto:comunes_control_autoservicio_ascx id="P20" runat="server" Visible="False"></Auto:comunes_control_autoservicio_ascx></td>
				</tr>
			</table>
			<table align="center">
				<tr>
					<td>Despachador: <asp:Label id="LNombreDesp" runat="server" Font-Bold="True"></asp:Label> (<asp:Label id="LSobreNombreDesp" runat="server"></asp:Label>)</td>
				</tr>
				<tr>
					<td>Posicion de Carga <asp:TextBox id="CNumPosCarga" runat="server" Columns="3" MaxLength="3"></asp:TextBox>
						Monto <asp:TextBox id="CMontoPrepago" runat="server" Columns="10" MaxLength="10"></asp:TextBox></td>
				</tr>
				<tr>
					<td><asp:ImageButton id="BtnPrepago" runat="server" ImageUrl="/covesR/design/imgautoservicio/BtnPrepago.jpg" AlternateText="Prepago"></asp:ImageButton>
						<asp:ImageButton id="BtnCambio" runat="server" ImageUrl="/covesR/design/imgautoservicio/BtnCambio.jpg" AlternateText="Regresar Cambio"></asp:ImageButton>
						<asp:ImageButton id="BtnReautorizar" runat="server" ImageUrl="/covesR/design/imgautoservicio/BtnReautorizar.jpg" AlternateText="Reautorizar"></asp:ImageButton>
						<asp:ImageButton id="BtnTicket" runat="server" ImageUrl="/covesR/design/imgautoservicio/BtnTicket.jpg" AlternateText="Ticket"></asp:ImageButton>
						<asp:ImageButton id="BtnFactura" runat="server" ImageUrl="/covesR/design/imgautoservicio/BtnFactura.jpg" AlternateText="Factura"></asp:ImageButton></td>
				</tr>
				<tr>
					<td><asp:Label id="LDisplayR1" runat="server"></asp:Label><br>
						<asp:Label id="LDisplayR2" runat="server"></asp:Label></td>
				</tr>
				<tr>
					<td><asp:Label id="LEmpresa" runat="server" Visible="False">Empresa</asp:Label> <asp:Label id="LRazonSocial" runat="server" Visible="False"></asp:Label><br>
						<asp:Label id="LCondVehi" runat="server" Visible="False"></asp:Label> <asp:Label id="LCondVehiDato" runat="server" Visible="False"></asp:Label><br>
						<asp:Label id="LMontoAut" runat="server" Visible="False">Monto Aut.</asp:Label> <asp:Label id="LMontoAutDatoS" runat="server" Visible="False"></asp:Label></td>
				</tr>
			</table>
		</form>
	</body>
</html>
