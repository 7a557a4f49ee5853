<%@ Page Language="vb" Debug="true" AspCompat="true" AutoEventWireup="false" CodeBehind="poscarga.aspx.vb" Inherits="coves.poscarga"%>
<html>
	<head>
		<LINK href="/covesR/css/Estilo1.css" rel="stylesheet"></LINK>
		<!--#include file="../../comunes/title.asp"--><!--#include file="../../comunes/menu_arriba.aspx"-->
		<SCRIPT language="JavaScript" src="/covesR/js/MenuArriba/mmenu.js"></SCRIPT>
		<script>
		function subm()
		{
			
		}
		</script>
	</head>
	<body>
		<!--#include file="../../comunes/arriba.asp"--><form id="forma" name="forma" onsubmit="subm();" method="post" runat="server">
			<!--#include file="../../comunes/session_coves.asp"-->
			<table class="TablaPrincipal" align="center">
				<tr>
					<td align="middle"><asp:Label id="Titulo" runat="server"> Modificar Posicion de Carga</asp:Label></td>
				</tr>
				<tr>
					<td>
						<hr>
						<asp:TextBox id="CNumUsuario" runat="server" Columns="1" Visible="False"></asp:TextBox><asp:TextBox id="CNumEs" runat="server" Columns="1" Visible="False"></asp:TextBox><asp:TextBox id="CNumDispensario" runat="server" Columns="1" Visible="False"></asp:TextBox>
						<asp:TextBox id="CNumPosCargaAnt" runat="server" Visible="False" Columns="1"></asp:TextBox></td>
				<tr>
					<td>
						<table class="TablaSecAzul" cellSpacing="0" align="center">
							<tr bgColor="#000099">
								<td>Datos Generales</td>
								<td width="20%">Usuario:
									<asp:Label id="LUsuario" CssClass="Labels" Runat="server">Undefined</asp:Label></td>
							</tr>
							<tr>
								<td colSpan="2">
									<table class="TablaAncha" id="T1" align="center">
										<tr>
											<td>No. Pos Carga</td>
											<td><asp:TextBox id="CNumPosCarga" runat="server" Columns="20" MaxLength="20"></asp:TextBox><asp:RequiredFieldValidator id="VNumPosCarga" runat="server" ControlToValidate="CNumPosCarga" ErrorMessage="*"></asp:RequiredFieldValidator><asp:RangeValidator id="RENumPosCarga" runat="server" ControlToValidate="CNumPosCarga" ErrorMessage="Error" MaximumValue="100" MinimumValue="1" Type="Integer"></asp:RangeValidator></td>
											<TD>Num Lado Disp</TD>
											<TD><asp:TextBox id="CNumLadoDisp" runat="server" MaxLength="20"></asp:TextBox><asp:RequiredFieldValidator id="VNumLadoDisp" runat="server" ControlToValidate="CNumLadoDisp" ErrorMessage="*"></asp:RequiredFieldValidator><asp:RangeValidator id="RENumLadoDisp" runat="server" ControlToValidate="CNumLadoDisp" ErrorMessage="Error" MaximumValue="2" MinimumValue="1" Type="Integer"></asp:RangeValidator></TD>
										</tr>
										<TR>
											<td>Descripcion</td>
											<td><asp:TextBox id="CDescripcion" runat="server" Columns="20" MaxLength="20"></asp:TextBox><asp:RequiredFieldValidator id="VDescripcion" runat="server" ControlToValidate="CDescripcion" ErrorMessage="*"></asp:RequiredFieldValidator><asp:RegularExpressionValidator id="REDescripcion" runat="server" ControlToValidate="CDescripcion" ErrorMessage="Error" ValidationExpression="[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9\d\s]*"></asp:RegularExpressionValidator></td>
											<TD>Modo de Operacion al arranque</TD>
											<TD><asp:DropDownList id="CModoOperacion" runat="server" DataValueField="ModoOperPC" DataTextField="Descripcion"></asp:DropDownList></TD>
										</TR>
										<TR>
											<td>Producto 1</td>
											<td><asp:DropDownList id="CProducto1" runat="server" DataValueField="Producto" DataTextField="Descripcion" AutoPostBack="True"></asp:DropDownList></td>
											<TD>
												<asp:Label id="LManguera1" runat="server">No. Manguera 1</asp:Label></TD>
											<TD><asp:TextBox id="CNumManguera1" runat="server" MaxLength="20"></asp:TextBox><asp:RequiredFieldValidator id="VNumManguera1" runat="server" ControlToValidate="CNumManguera1" ErrorMessage="*"></asp:RequiredFieldValidator><asp:RangeValidator id="RENumManguera1" runat="server" ControlToValidate="CNumManguera1" ErrorMessage="Error" MaximumValue="999" MinimumValue="1" Type="Integer"></asp:RangeValidator></TD>
										</TR>
										<TR>
											<td>Producto 2</td>
											<td><asp:DropDownList id="CProducto2" runat="server" DataValueField="Producto" DataTextField="Descripcion" AutoPostBack="True"></asp:DropDownList></td>
											<TD>
												<asp:Label id="LManguera2" runat="server">No. Manguera 2</asp:Label></TD>
											<TD><asp:TextBox id="CNumManguera2" runat="server" MaxLength="20"></asp:TextBox><asp:RequiredFieldValidator id="VNumManguera2" runat="server" ControlToValidate="CNumManguera2" ErrorMessage="*"></asp:RequiredFieldValidator><asp:RangeValidator id="RENumManguera2" runat="server" ControlToValidate="CNumManguera2" ErrorMessage="Error" MaximumValue="999" MinimumValue="1" Type="Integer"></asp:RangeValidator></TD>
										</TR>
										<TR>
											<td>Producto 3</td>
											<td><asp:DropDownList id="CProducto3" runat="server" DataValueField="Producto" DataTextField="Descripcion" AutoPostBack="True"></asp:DropDownList></td>
											<TD>
												<asp:Label id="LManguera3" runat="server">No. Manguera 3</asp:Label></TD>
											<TD><asp:TextBox id="CNumManguera3" runat="server" MaxLength="20"></asp:TextBox><asp:RequiredFieldValidator id="VNumManguera3" runat="server" ControlToValidate="CNumManguera3" ErrorMessage="*"></asp:RequiredFieldValidator><asp:RangeValidator id="RENumManguera3" runat="server" ControlToValidate="CNumManguera3" ErrorMessage="Error" MaximumValue="999" MinimumValue="1" Type="Integer"></asp:RangeValidator></TD>
										</TR>
										<TR>
											<td>Impresora</td>
											<td><asp:DropDownList id="CNumImpresora" runat="server" DataValueField="NumImpresora" DataTextField="Descripcion"></asp:DropDownList>
												<asp:RequiredFieldValidator id="VNumImpresora" runat="server" ErrorMessage="*" ControlToValidate="CNumImpresora"></asp:RequiredFieldValidator></td>
											<TD>Opciones <FONT size="1">(mvptra)</FONT></TD>
											<TD>
												<asp:TextBox id="COpciones" runat="server" Columns="10" MaxLength="20"></asp:TextBox>
												<asp:RangeValidator id="Rangevalidator1" runat="server" ErrorMessage="Error" ControlToValidate="COpciones" Type="Integer" MinimumValue="0" MaximumValue="9999999"></asp:RangeValidator></TD>
										</TR>
										<TR>
											<td></td>
											<td></td>
											<TD>Num Bomba Enabler</TD>
											<TD>
												<asp:TextBox id="CPumpNumberEnabler" runat="server" Columns="1" MaxLength="20">0</asp:TextBox>
												<asp:RequiredFieldValidator id="VPumpNumberEnabler" runat="server" ErrorMessage="*" ControlToValidate="CPumpNumberEnabler"></asp:RequiredFieldValidator>
												<asp:RangeValidator id="REPumpNumberEnabler" runat="server" ErrorMessage="Error" ControlToValidate="CPumpNumberEnabler" Type="Integer" MinimumValue="0" MaximumValue="99"></asp:RangeValidator></TD>
										</TR>
										<TR>
											<TD align="middle" colSpan="4">&nbsp;</TD>
										</TR>
										<TR>
											<td></td>
											<td></td>
											<TD align="middle" colSpan="2"><asp:Button id="BtnAceptar" runat="server" Width="70px" Text="Aceptar"></asp:Button>&nbsp;<asp:Button id="BtnCancelar" runat="server" Width="70px" Text="Cancelar" CausesValidation="False"></asp:Button></TD>
										</TR>
									</table>
								</td>
							</tr>
						</table>
					</td>
				</tr>
			</table>
		</form>
	</body>
</html>
