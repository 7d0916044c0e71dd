<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin" EnableSessionState="True" %>
