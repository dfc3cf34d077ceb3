<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="GroupMenu.ascx.vb" Inherits="ZalleVio.GroupMenu" %>
<div class="GroupMenu"><asp:Label ID="Label1" runat="server" /></div>
