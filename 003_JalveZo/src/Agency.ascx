<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="Agency.ascx.vb" Inherits="JalveZo.Agency" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<script type="text/javascript" src="<%= ResolveUrl("~/Javascript/RadWindow.js") %>"></script>
<rad:RadAjaxPanel ID="RadAjaxPanel2" runat="server">
  <asp:Label ID="tbAgency" runat="server" />
  <asp:Button ID="btnAgency" runat="server" Text="Agency" />
  <asp:TextBox ID="TextBox1" runat="server" style="display:none" />
  <asp:RequiredFieldValidator ID="RFV1" runat="server" ControlToValidate="TextBox1" ErrorMessage="*" Enabled="false" />
  <asp:Label ID="fk_Agency" runat="server" style="display:none" />
</rad:RadAjaxPanel>
<rad:RadWindowManager ID="RadWindowManager2" runat="server" />
