<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="ReportToolBarOffline.ascx.vb" Inherits="JalveZo.ReportToolBarOffline" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<div id="Link1" runat="server"></div>
<div id="Link2" runat="server"></div>
<div id="Link3" runat="server"></div>
<div><rad:RadTabStrip ID="RadTabStrip1" runat="server"><Tabs><rad:Tab ID="Tab1" Text="Save" /><rad:Tab ID="Tab2" Text="Delete" /><rad:Tab ID="Tab3" Text="Print" /><rad:Tab ID="Tab4" Text="Finish" /><rad:Tab Text="New" /><rad:Tab Text="Send back" /><rad:Tab Text="Send forward" /><rad:Tab Text="Send to creator" /><rad:Tab Text="Mark complete" /><rad:Tab Text="Reverse submit" /></Tabs></rad:RadTabStrip></div>

