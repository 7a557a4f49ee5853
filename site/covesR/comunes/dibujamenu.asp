<script language="JavaScript">drawMenus();</script>
