<img src="/covesR/design/coves.gif" width="130">
<table class="TablaAncha">
	<tr>
		<td><asp:label id="LRazonSocial" runat="server" Font-Bold="True"></asp:label></td>
		<td align="right"><asp:label id="LSiglas" runat="server"></asp:label></td>
	</tr>
	<tr>
		<td><asp:label id="LDireccion" runat="server"></asp:label></td>
		<td align="right">RFC: <asp:label id="LRFC" runat="server"></asp:label></td>
	</tr>
	<tr>
		<td><asp:label id="LCiudad" runat="server"></asp:label></td>
		<td align="right">Tel: <asp:label id="LTelefono" runat="server"></asp:label> Fax: <asp:label id="LFax" runat="server"></asp:label></td>
	</tr>
</table>
