<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="Force.ascx.vb" Inherits="JalveZo.Force" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<script type="text/javascript" src="<%= ResolveUrl("~/Javascript/RadWindow.js") %>"></script>
<rad:RadAjaxPanel ID="RadAjaxPanel2" runat="server">
  <asp:Label ID="tbForce" runat="server" />
  <asp:Button ID="btnForce" runat="server" Text="Force" />
  <asp:Label ID="fk_Force" runat="server" style="display:none" />
</rad:RadAjaxPanel>
<rad:RadWindowManager ID="RadWindowManager2" runat="server" />
