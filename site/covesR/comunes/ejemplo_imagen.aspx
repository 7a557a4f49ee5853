<%@ Page Language="vb" AutoEventWireup="false" %>
<%@ Register TagPrefix="coves" Namespace="coves" Assembly="coves" %>
<!-- Example of the coves.Imagen bar-chart control: its image is drawn by DibujaImagen.aspx in this folder. -->
<html>
	<head><title>Grafica de barras</title></head>
	<body>
		<coves:Imagen id="Grafica" runat="server" Encabezado="Existencias" Pie="Tanques" MostrarValores="True" />
	</body>
</html>
