<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="ZENMERELMessageBox.ascx.vb" Inherits="ZalleVio.ZENMERELMessageBox" %>
<div id="DivX1" runat="server" style="position:absolute;border:1px solid gray;background-color:white;padding:6px">
  <div id="Div1" runat="server"><asp:Label ID="lblTitle" runat="server" Font-Bold="true" /></div>
  <asp:Panel ID="Panel1" runat="server"><asp:Label ID="lblMsg" runat="server" /></asp:Panel>
  <div id="Iframe1" runat="server"></div>
  <asp:Button ID="Button3" runat="server" Text="Yes" CausesValidation="false" />
  <asp:Button ID="Button4" runat="server" Text="No" CausesValidation="false" />
</div>
