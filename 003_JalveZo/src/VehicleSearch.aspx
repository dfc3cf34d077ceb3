<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="VehicleSearch.aspx.vb" Inherits="JalveZo.VehicleSearch" MasterPageFile="~/MasterPageBlank.Master" Title="Vehicle Search" %>
<asp:Content ContentPlaceHolderID="ContentMain" runat="server">
  <div><asp:Panel ID="PagePanel" runat="server" /></div>
  <div><asp:DataGrid ID="grdIntMatches" runat="server" /></div>
  <div><asp:Label ID="lblExtTitle" runat="server" Text="Ext Title" /></div>
  <div><asp:Label ID="lblExtError" runat="server" Text="Ext Error" /></div>
  <div><asp:DataGrid ID="grdExternalMatch" runat="server" /></div>
  <div><asp:Button ID="Button1" runat="server" Text="Button1" /></div>
  <div><asp:Label ID="Label1" runat="server" /></div>
</asp:Content>

