<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="OutsideCrimeAdded.aspx.vb" Inherits="JalveZo.OutsideCrimeAdded" MasterPageFile="~/ZENMEREL.Master" Title="Outside Crime Added" %>
<asp:Content ContentPlaceHolderID="ContentMain" runat="server">
  <div><asp:Button ID="btnYes" runat="server" Text="Yes" /></div>
  <div><asp:Button ID="btnNo" runat="server" Text="No" /></div>
</asp:Content>

