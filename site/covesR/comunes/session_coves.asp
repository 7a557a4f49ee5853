<input type="hidden" name="CSobreNombre" value="<%=Server.HtmlEncode(Request("CSobreNombre"))%>" /> 
<input type="hidden" name="CClave" value="<%=Server.HtmlEncode(Request("CClave"))%>" />
<input type="hidden" name="NumEs" value="<%=Server.HtmlEncode(Request("NumEs"))%>" />
<%if session("Usuario_COVES")<= 0 then%>
	<script>
	/*if(''=='1')
	{
		this.document.forma.action="<%=Session("Action")%>&Bandera=1"	
		document.forma.submit();		
	}
	else
	{
		location='/covesR/comunes/salir.aspx';
	}*/
	</script>
<%end if%>
