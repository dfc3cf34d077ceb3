<%@ Page Language="vb" MasterPageFile="~/ZENMEREL.Master" AutoEventWireup="false" CodeBehind="VersionPopUp.aspx.vb" Inherits="JalveZo.VersionPopUp" %>
<asp:Content ContentPlaceHolderID="ContentMain" runat="server">
  <asp:Panel ID="pnlEdit" runat="server">
    <table>
      <tr><td><asp:Label ID="lblVersionMsg" runat="server" /></td></tr>
      <tr id="trTo" runat="server"><td><asp:HyperLink ID="HyperLink1" runat="server" /></td></tr>
    </table>
  </asp:Panel>
</asp:Content>
