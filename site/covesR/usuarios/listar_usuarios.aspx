<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="listar_usuarios.aspx.vb" Inherits="coves.listar_usuarios" %>
<html>
	<head>
		<LINK href="/covesR/css/Estilo1.css" rel="stylesheet"></LINK>
		<!--#include file="../comunes/title.asp" --><!--#include file="../comunes/menu_arriba.aspx" -->
	</head>
	<body>
		<!--#include file="../comunes/arriba.asp" --><form id="forma" name="forma" method="post" runat="server">
			<!--#include file="../comunes/session_coves.asp" -->
			<asp:Label ID="Titulo" runat="server">Usuarios</asp:Label>
			<asp:TextBox ID="CPermisoConsultarUsuario" runat="server" Visible="False" Text="0" />
			<p>Usuario: <asp:Label ID="LUsuario" runat="server" /></p>
			<p><asp:Label ID="LRazonSocial" runat="server" /> <asp:Label ID="LSiglas" runat="server" />
				RFC: <asp:Label ID="LRFC" runat="server" /> Clave Pemex: <asp:Label ID="LClavePemex" runat="server" /></p>
			<asp:DataGrid ID="DatosUsuarios" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="20">
				<Columns>
					<asp:BoundColumn DataField="NumUsuarioCoves" HeaderText="Num." />
					<asp:BoundColumn DataField="SobreNombre" HeaderText="Usuario" />
					<asp:BoundColumn DataField="Nombre" HeaderText="Nombre" />
					<asp:BoundColumn DataField="TipoUsuario" HeaderText="Tipo" />
					<asp:EditCommandColumn EditText="Abrir" />
				</Columns>
			</asp:DataGrid>
			<asp:Button ID="BtnAgregarUsuario" runat="server" Text="Agregar Usuario" />
		</form>
	</body>
</html>
