<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="ZENMERELTreeIncidentOffline.ascx.vb" Inherits="JalveZo.ZENMERELTreeIncidentOffline" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<rad:AjaxLoadingPanel ID="LoadingPanel1" runat="server"><asp:Image ID="Image1" runat="server" AlternateText="Loading" /></rad:AjaxLoadingPanel>
<rad:RadAjaxPanel ID="RadajaxpanelB" runat="server" LoadingPanelID="LoadingPanel1">
  <asp:Label ID="QuickCodeLabel" runat="server" Text="Quick code" /> <asp:TextBox ID="tbLocation" runat="server" />
  <asp:TextBox ID="TextBox1" runat="server" style="display:none" />
  <asp:Label ID="IncidentLabel" runat="server" Text="Incident" /> <asp:Label ID="lblLocation" runat="server" />
  <asp:ImageButton ID="ImageButton1" runat="server" AlternateText="..." />
  <asp:RequiredFieldValidator ID="RFV1" runat="server" ControlToValidate="tbLocation" ErrorMessage="*" Visible="false" />
</rad:RadAjaxPanel>
<div id="Div1" runat="server">
  <rad:RadAjaxPanel ID="RadAjaxPanelA" runat="server" LoadingPanelID="LoadingPanel1">
    <rad:RadTreeView ID="RadTreeView2" runat="server" />
  </rad:RadAjaxPanel>
</div>
