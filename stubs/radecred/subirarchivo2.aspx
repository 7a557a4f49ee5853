<%@ Page Language="vb" AutoEventWireup="true" %>
<%-- Stand-in for the upload page of the sibling application /radecred, which is not in this repo; the upload
     frames of comunes/subir_vellaro0.aspx and subir_vellaro1.aspx show it. It saves the posted file into the
     application's temporales folder and says which file it saved and its size. --%>
<script runat="server">
    Sub BtnSubir_Click(ByVal sender As Object, ByVal e As EventArgs)
        If Archivo.PostedFile Is Nothing OrElse Archivo.PostedFile.FileName = "" Then Exit Sub
        Dim Nombre As String = IO.Path.GetFileName(Archivo.PostedFile.FileName)
        Archivo.PostedFile.SaveAs(Server.MapPath("~/temporales/" & Nombre))
        LMensaje.Text = "Archivo guardado: " & Server.HtmlEncode(Nombre) & " (" & Archivo.PostedFile.ContentLength & " bytes)"
    End Sub
</script>
<html>
	<body>
		<form id="forma" method="post" enctype="multipart/form-data" runat="server">
			<input type="file" id="Archivo" runat="server">
			<asp:Button id="BtnSubir" runat="server" Text="Subir" OnClick="BtnSubir_Click"></asp:Button>
			<br><asp:Label id="LMensaje" runat="server"></asp:Label>
		</form>
	</body>
</html>
