<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="DayTypesLegend.ascx.vb" Inherits="JalveZo.DayTypesLegend" %>
<table id="tblLegend" runat="server"><tr><td></td></tr></table>

