<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="IncidentType.ascx.vb" Inherits="ZalleVio.IncidentType" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<script type="text/javascript" src="<%= ResolveUrl("~/Javascript/RadWindow.js") %>"></script>
  <asp:Label ID="tbIncidentType" runat="server" />
  <asp:Label ID="fk_IncidentType" runat="server" />
  <asp:Button ID="btnIncidentType" runat="server" />
  <rad:RadAjaxPanel ID="RadAjaxPanel2" runat="server" />
  <rad:RadWindowManager ID="RadWindowManager2" runat="server" />
