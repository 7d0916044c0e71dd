<%@ Page Language="vb" AutoEventWireup="false" Inherits="user_notify_url" %>
