<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="ModuleAuthentication.aspx.vb" Inherits="ZalleVio.ModuleAuthentication" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<%@ Register Src="WebFormTemplate.ascx" TagName="WebFormTemplate" TagPrefix="zv" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>ModuleAuthentication</title></head>
<body>
<form id="Form1" runat="server">
  
  <rad:RadAjaxPanel ID="AjaxPanel1" runat="server" />
  <rad:AjaxLoadingPanel ID="AjaxLoadingPanel" runat="server" />
  <asp:Image ID="imgPersonInfoLoading" runat="server" />
  <asp:Label ID="lblHeader1" runat="server" />
  <asp:Label ID="lblHeader2" runat="server" />
  <asp:Label ID="lblOLR" runat="server" />
  <asp:CheckBox ID="chkOLR" runat="server" />
  <asp:Label ID="lblVT" runat="server" />
  <asp:CheckBox ID="chkVT" runat="server" />
  <asp:Label ID="lblOPR" runat="server" />
  <asp:CheckBox ID="chkOPR" runat="server" />
  <asp:Button ID="btnSave" runat="server" />
  <zv:WebFormTemplate ID="WebFormTemplate1" runat="server" />
</form>
</body>
</html>
