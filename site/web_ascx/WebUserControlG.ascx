<%@ Control Language="vb" %>
<%-- Ad slot G under the article list or body (no part provides it; no caller shows content). --%>
