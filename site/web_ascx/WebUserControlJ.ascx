<%@ Control Language="vb" %>
<%-- Home-page shop slot J (no part provides it; no caller shows content). --%>
