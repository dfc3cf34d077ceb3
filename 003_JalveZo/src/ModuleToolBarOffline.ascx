<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="ModuleToolBarOffline.ascx.vb" Inherits="JalveZo.ModuleToolBarOffline" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<div><rad:RadTabStrip ID="RadTabStrip1" runat="server"><Tabs></Tabs></rad:RadTabStrip></div>

