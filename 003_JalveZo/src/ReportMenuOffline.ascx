<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="ReportMenuOffline.ascx.vb" Inherits="JalveZo.ReportMenuOffline" %>
<div id="PlaceHolder" runat="server"></div>

