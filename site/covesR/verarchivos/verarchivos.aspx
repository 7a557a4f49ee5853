<%@ Page Language="C#" AutoEventWireup="false" Inherits="coves.verarchivos" %>
<html>
	<head>
		<LINK href="/covesR/css/Estilo1.css" rel="stylesheet"></LINK>
	</head>
	<body>
		<form id="forma" method="post" runat="server">
		</form>
	</body>
</html>
