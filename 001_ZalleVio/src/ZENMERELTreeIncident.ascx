<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="ZENMERELTreeIncident.ascx.vb" Inherits="ZalleVio.ZENMERELTreeIncident" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
  <rad:RadTreeView ID="RadTreeView1" runat="server"><NodeTemplate><asp:Label ID="Label2" runat="server" /> <asp:Label ID="Label3" runat="server" /></NodeTemplate></rad:RadTreeView>
  <asp:Label ID="lblLocation" runat="server" />
  <asp:TextBox ID="tbLocation" runat="server" />
  <asp:RequiredFieldValidator ID="RFV1" runat="server" ControlToValidate="tbLocation" ErrorMessage="A value is required." Text="*" />
  <rad:RadAjaxPanel ID="RadAjaxPanel1" runat="server" />
  <div id="Div1" runat="server"></div>
  <asp:TextBox ID="TextBox1" runat="server" />
  <rad:RadAjaxPanel ID="Radajaxpanel3" runat="server" />
  <asp:ImageButton ID="ImageButton1" runat="server" />
  <asp:Image ID="Image1" runat="server" />
  <rad:AjaxLoadingPanel ID="LoadingPanel1" runat="server" />
  <asp:Label ID="lblHeader" runat="server" />
