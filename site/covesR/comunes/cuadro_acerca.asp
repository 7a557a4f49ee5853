<%-- About box of the main page (coves.aspx?acercade=1): its text is not in the repository. --%>
