<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="ModuleToolBarOffline.ascx.vb" Inherits="JalveZo.ModuleToolBarOffline" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<div><rad:RadTabStrip ID="RadTabStrip1" runat="server"><Tabs><rad:Tab Text="Save" /><rad:Tab Text="Delete" /><rad:Tab Text="Print" /><rad:Tab Text="Close" /></Tabs></rad:RadTabStrip></div>

