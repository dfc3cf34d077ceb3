<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="Location.ascx.vb" Inherits="ZalleVio.Location" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<script type="text/javascript" src="<%= ResolveUrl("~/Javascript/RadWindow.js") %>"></script>
  <asp:TextBox ID="TextBox1" runat="server" />
  <asp:RequiredFieldValidator ID="RFV1" runat="server" ControlToValidate="TextBox1" ErrorMessage="A value is required." Text="*" />
  <asp:RequiredFieldValidator ID="R1" runat="server" ControlToValidate="TextBox1" ErrorMessage="A value is required." Text="*" Enabled="false" />
  <asp:Label ID="fk_Location" runat="server" />
  <rad:RadWindowManager ID="RadWindowManager1" runat="server" />
  <asp:Label ID="tbLocation" runat="server" />
  <rad:RadAjaxPanel ID="RadAjaxPanel1" runat="server" />
