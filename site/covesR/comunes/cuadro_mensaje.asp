<%-- Message box of the main page (coves.aspx): its text is not in the repository; the messages show in mensajes.asp. --%>
