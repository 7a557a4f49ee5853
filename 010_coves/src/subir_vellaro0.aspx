<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="subir_vellaro0.aspx.vb" Inherits="coves.subir_vellaro0" AspCompat="true"%>
<html>
	<head>
		<LINK href="/covesR/css/Estilo1.css" rel="stylesheet"></LINK>
		<!--#include file="title.asp"--><!--#include file="menu_arriba.aspx"-->
		<SCRIPT language="JavaScript" src="/covesR/js/MenuArriba/mmenu.js"></SCRIPT>
		<script>
		function refresh()
		{
			window.location.reload( false );
		}
		
		</script>
	</head>
	<body>
		<!--#include file="arriba.asp"--><form id="forma" name="forma" method="post" runat="server">
			<!--#include file ="session_coves.asp"--><%if Session("Usuario_COVES") <= 0 then %>
		    	<script language="JavaScript">
			<!--
				/*var ventana = showModalDialog('subir_vellaro.aspx?CSobreNombre='+document.forma.CSobreNombre.value+'&CClave='+document.forma.CClave.value+'&NumEs='+document.forma.NumEs.value, 'ventanita3', 'dialogWidth:30; dialogHeight:10')
				if (ventana == "")
				{
					location='<%=Session("Action")%>&Bandera=1"	
		document.forma.submit();		
	}
	else
	{
		location='/covesR/comunes/salir.aspx';
	}*/
	// -->
	</script>
<%end if%>
			<table class="TablaPrincipal" align="center">
				<tr>
					<td align="middle"><iframe width="100%" height="700" id="FrameR" src="/radecred/subirarchivo2.aspx" frameBorder="0"></iframe></td>
				</tr>
			</table>
		</form>
	</body>
</html>
