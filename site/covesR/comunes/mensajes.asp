<html>
	<head>
		<LINK href="/covesR/css/Estilo1.css" rel="stylesheet"></LINK>
		<title>.:Control Volumetrico:.</title>
	</head>
	<body>
		<table class="TablaPrincipal" align="center">
			<tr><td align="middle" id="mensajes"></td></tr>
			<tr><td align="middle"><input type="button" value="Aceptar" onclick="window.close();"></td></tr>
		</table>
		<script language="JavaScript">
		var p = new URLSearchParams(location.search), td = document.getElementById("mensajes");
		["mensaje1", "mensaje2", "mensaje3", "mensaje4"].forEach(function (n) {
			td.appendChild(document.createElement("p")).textContent = p.get(n) || "";
		});
		</script>
	</body>
</html>
