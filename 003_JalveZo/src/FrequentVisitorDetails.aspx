<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="FrequentVisitorDetails.aspx.vb" Inherits="JalveZo.FrequentVisitorDetails" MasterPageFile="~/MasterPageBlank.Master" Title="Frequent Visitor Details" %>
<asp:Content ContentPlaceHolderID="ContentMain" runat="server">
  <div><asp:Label ID="lblVisitingDetails" runat="server" Text="Visiting Details" /></div>
  <div><asp:Label ID="lblPersonName" runat="server" /></div>
  <div><asp:Label ID="lblAddress" runat="server" /></div>
  <div><asp:Label ID="lblLocation" runat="server" /></div>
  <div><asp:Panel ID="PagePanel" runat="server" /></div>
  <div><asp:DataGrid ID="grdVisitingDetails" runat="server" /></div>
</asp:Content>

