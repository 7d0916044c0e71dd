<%@ Page Language="vb" AutoEventWireup="false" Inherits="web_aspx_web_captcha" %>
