<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="ReportToolBarOffline.ascx.vb" Inherits="JalveZo.ReportToolBarOffline" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<div id="Link1" runat="server"></div>
<div id="Link2" runat="server"></div>
<div id="Link3" runat="server"></div>
<div><rad:RadTabStrip ID="RadTabStrip1" runat="server"><Tabs><rad:Tab ID="Tab1" Text="Tab1" /><rad:Tab ID="Tab2" Text="Tab2" /><rad:Tab ID="Tab3" Text="Tab3" /><rad:Tab ID="Tab4" Text="Tab4" /></Tabs></rad:RadTabStrip></div>

