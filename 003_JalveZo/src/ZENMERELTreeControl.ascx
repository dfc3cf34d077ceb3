<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="ZENMERELTreeControl.ascx.vb" Inherits="JalveZo.ZENMERELTreeControl" %>
<asp:Label ID="text" runat="server" />
<input type="button" id="btnOpen" runat="server" value="..." />
<input type="hidden" id="value" runat="server" />
