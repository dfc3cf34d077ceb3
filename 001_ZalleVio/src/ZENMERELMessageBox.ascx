<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="ZENMERELMessageBox.ascx.vb" Inherits="ZalleVio.ZENMERELMessageBox" %>
  <div id="DivX1" runat="server"></div>
  
  <div id="Iframe1" runat="server"></div>
  <asp:Button ID="Button4" runat="server" />
  <asp:Button ID="Button3" runat="server" />
  <asp:Label ID="lblMsg" runat="server" />
  <asp:Label ID="lblTitle" runat="server" />
  <asp:Panel ID="Panel1" runat="server" />
  <div id="Div1" runat="server"></div>
