<%@ Page aspcompat=true language="vb" Debug="true" CodeBehind="configuracion.aspx.vb" Inherits="coves.gasolinera_estaciondeservicio_configuracion" AutoEventWireup="false" enableEventValidation="true" %>
<html>
    <head>
        <LINK href="/covesR/css/Estilo1.css" rel="stylesheet"></LINK>
		<!--#include virtual="~/comunes/title.asp"-->
        <script language="VB" runat=server>
        
        </script>
		<!--#include virtual="~/comunes/menu_arriba.aspx"-->
		<SCRIPT language="JavaScript" src="/covesR/js/MenuArriba/mmenu.js"></SCRIPT>
		<SCRIPT language="JavaScript" src="/covesR/js/ocultar.js"></SCRIPT>
		<script>
		function subm()
		{

		}
		</script>
	</head>
	<body>
		<!--#include virtual="~/comunes/arriba.asp"--><form name="forma" id=forma runat=server onsubmit="subm();">
			<!--#include virtual="~/comunes/session_coves.asp"-->
            <table class="TablaPrincipal" align="center">
				<tr>
					<td align="middle"><asp:Label id="Titulo" runat="server">Configuracion</asp:Label></td>
				</tr>
				<tr>
					<td>
						<hr />
						<asp:textbox id="CNumEs" visible="False" Columns="1" Runat="server" />
						<asp:TextBox id="COpciones" Visible="False" columns="1" runat="server" />
						</td>
                </tr>
				<tr>
					<td>
						<table class="TablaSecAzul" cellSpacing="0" align="center">
							<tr bgColor="#000099">
								<td>Datos Estacion de Servicio</td>
								<td width="20%">Usuario:
									<asp:label id="LUsuario" CssClass="Labels" runat="server">Undefined</asp:label></td>
							</tr>
							<tr>
								<td colSpan="2">
									<table class="TablaAncha" align="center">
										<tr>
											<td>Razón Social</td>
											<td><asp:Label id="LRazonSocialEs" Font-Bold="True" Runat="server" /></td>
											<td>Nombre Corto</td>
											<td><asp:Label id="LSiglasEs" Font-Bold="True" Runat="server" /></td>
										</tr>
										<tr>
											<td>RFC</td>
											<td><asp:Label id="LRFCEs" Font-Bold="True" Runat="server" />
                                                <br />&nbsp;</td>
										</tr>
                                        <tr>
                                            <td align="center" valign="top" style="width:33%">
                                            <asp:Panel ID="pnlConfiguracion" runat="server" Visible="false">
                                                <table>
                                                    <tr>
                                                        <td align="center" valign="top">
                                                            <p>CONFIGURACION</p>
                                                            <asp:DataGrid id="DatosConfiguracion" runat="server" ShowFooter="True" Width="100%" AutoGenerateColumns="False" Font-Size="X-Small" Font-Names="Verdana" Font-Bold="False" Font-Italic="False" Font-Overline="False" Font-Strikeout="False" Font-Underline="False" ForeColor="Black" HorizontalAlign="Center">
								                                <ItemStyle Wrap="False"></ItemStyle>
								                                <HeaderStyle Font-Names="Verdana" Font-Bold="True" Wrap="False" HorizontalAlign="Center" ForeColor="White" BackColor="#000099"></HeaderStyle>
								                                <Columns>
									                                <asp:BoundColumn DataField="id" HeaderText="id" Visible="False" ReadOnly="True">
										                                <HeaderStyle Width="10%"></HeaderStyle>
										                                <ItemStyle HorizontalAlign="Center"></ItemStyle>
									                                </asp:BoundColumn>
									                                <asp:BoundColumn DataField="Variable" HeaderText="Variable" ReadOnly="True">
										                                <HeaderStyle Width="5%"></HeaderStyle>
										                                <ItemStyle HorizontalAlign="Center"></ItemStyle>
									                                </asp:BoundColumn>
									                                <asp:TemplateColumn HeaderText="Valor">
										                                <EditItemTemplate>
                                                    <asp:TextBox ID="txtValor" runat="server" Text='<%# Convert.ToString(DataBinder.Eval(Container, "DataItem.Valor")) %>' columns="60"></asp:TextBox>
                                                </EditItemTemplate>
										                                <ItemTemplate>
                                                    <asp:Label runat="server" Text='<%# Convert.ToString(DataBinder.Eval(Container, "DataItem.Valor")) %>'></asp:Label>
                                                </ItemTemplate>
									                                </asp:TemplateColumn>
									                                <asp:EditCommandColumn UpdateText="Actualizar" CancelText="Cancelar" EditText="Modificar">
										                                <ItemStyle Width="100px" HorizontalAlign="Center"></ItemStyle>
									                                </asp:EditCommandColumn>
								                                </Columns>
								                                <PagerStyle Mode="NumericPages"></PagerStyle>
							                                </asp:DataGrid>
								            </td>
					                    </tr>
					                </table>
					                </asp:Panel>
					            </td>
					        </tr>
					        <tr>
					            <td align="center" valign="top" style="width:33%">
					            <asp:Panel id="pnlConfiguracionFE" runat="server" Visible="false">
								                <table>
                                                    <tr>
                                                        <td align="center" valign="top">
                                                            <p>CONFIGURACION DE FACTURACION ELECTRONICA</p>
                                                            <asp:DataGrid id="DatosConfiguracionFE" runat="server" ShowFooter="True" Width="100%" AutoGenerateColumns="False" Font-Size="X-Small" Font-Names="Verdana" Font-Bold="False" Font-Italic="False" Font-Overline="False" Font-Strikeout="False" Font-Underline="False" ForeColor="Black" HorizontalAlign="Center">
								                                <ItemStyle Wrap="False"></ItemStyle>
								                                <HeaderStyle Font-Names="Verdana" Font-Bold="True" Wrap="False" HorizontalAlign="Center" ForeColor="White" BackColor="#000099"></HeaderStyle>
								                                <Columns>
									                                <asp:BoundColumn DataField="id" HeaderText="id" Visible="False" ReadOnly="True">
										                                <HeaderStyle Width="10%"></HeaderStyle>
										                                <ItemStyle HorizontalAlign="Center"></ItemStyle>
									                                </asp:BoundColumn>
									                                <asp:BoundColumn DataField="Variable" HeaderText="Variable" ReadOnly="True">
										                                <HeaderStyle Width="5%"></HeaderStyle>
										                                <ItemStyle HorizontalAlign="Center"></ItemStyle>
										                            </asp:BoundColumn>
									                                <asp:TemplateColumn HeaderText="Valor">
										                                <EditItemTemplate>
                                                    <asp:TextBox ID="txtValor" runat="server" Text='<%# Convert.ToString(DataBinder.Eval(Container, "DataItem.Valor")) %>' columns="60"></asp:TextBox>
                                                </EditItemTemplate>
										                                <ItemTemplate>
                                                    <asp:Label  id="Label1" runat="server" Text='<%# Convert.ToString(DataBinder.Eval(Container, "DataItem.Valor")) %>'></asp:Label>
                                                </ItemTemplate>
									                                </asp:TemplateColumn>
									                                <asp:EditCommandColumn UpdateText="Actualizar" CancelText="Cancelar" EditText="Modificar">
										                                <ItemStyle Width="100px" HorizontalAlign="Center"></ItemStyle>
									                                </asp:EditCommandColumn>
								                                </Columns>
								                                <PagerStyle Mode="NumericPages"></PagerStyle>
							                                </asp:DataGrid></td>
					                    </tr>
					                </table>
					                </asp:Panel>
					            </td>
					        </tr>
					        <tr>
					            <td align="center" valign="top">
					                <asp:Panel ID="pnlOpciones" runat="server">
								                <table>
                                                    <tr>
                                                        <td align="center" valign="top">
                                                            <p>OPCIONES</p>
                                                            <asp:DataGrid id="DatosOpciones" runat="server" ShowFooter="True" Width="100%" AutoGenerateColumns="False" Font-Size="X-Small" Font-Names="Verdana" Font-Bold="False" Font-Italic="False" Font-Overline="False" Font-Strikeout="False" Font-Underline="False" ForeColor="Black" HorizontalAlign="Center">
								                                <ItemStyle Wrap="False"></ItemStyle>
								                                <HeaderStyle Font-Names="Verdana" Font-Bold="True" Wrap="False" HorizontalAlign="Center" ForeColor="White" BackColor="#000099"></HeaderStyle>
								                                <Columns>
									                                <asp:BoundColumn DataField="id" HeaderText="id" Visible="False" ReadOnly="True">
										                                <ItemStyle HorizontalAlign="Center"></ItemStyle>
									                                </asp:BoundColumn>
									                                <asp:BoundColumn DataField="Variable" HeaderText="Variable" ReadOnly="True">
									                                </asp:BoundColumn>
									                                <asp:TemplateColumn HeaderText="Valor">
										                                <EditItemTemplate>
                                                    <asp:TextBox ID="txtValor" runat="server" Text='<%# Convert.ToString(DataBinder.Eval(Container, "DataItem.Valor")) %>' columns="4"></asp:TextBox>
                                                </EditItemTemplate>
										                                <ItemTemplate>
                                                    <asp:Label  id="Label2" runat="server" Text='<%# Convert.ToString(DataBinder.Eval(Container, "DataItem.Valor")) %>'></asp:Label>
                                                </ItemTemplate>
									                                </asp:TemplateColumn>
									                                <asp:EditCommandColumn UpdateText="Actualizar" CancelText="Cancelar" EditText="Modificar">
										                                <ItemStyle Width="100px" HorizontalAlign="Center"></ItemStyle>
									                                </asp:EditCommandColumn>
								                                </Columns>
								                                <PagerStyle Mode="NumericPages"></PagerStyle>
							                                </asp:DataGrid></td>
					                    </tr>
					                </table>
					                </asp:Panel>
					            </td>
					        </tr>
					    </table>
                    </td>
				</tr>
			</table>
        </form>
</body>
</html>
