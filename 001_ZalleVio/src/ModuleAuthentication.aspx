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
  <h3><asp:Label ID="lblHeader1" runat="server" Text="Module log on" /></h3>
  <asp:Label ID="lblHeader2" runat="server" Text="The public module pages that ask for a log on:" /><br />
  <asp:Label ID="lblOLR" runat="server" Text="Online reporting" />
  <asp:CheckBox ID="chkOLR" runat="server" /><br />
  <asp:Label ID="lblVT" runat="server" Text="Visitor tracking" />
  <asp:CheckBox ID="chkVT" runat="server" /><br />
  <asp:Label ID="lblOPR" runat="server" Text="Online permits" />
  <asp:CheckBox ID="chkOPR" runat="server" /><br />
  <asp:Button ID="btnSave" runat="server" Text="Save" />
  <zv:WebFormTemplate ID="WebFormTemplate1" runat="server" />
</form>
</body>
</html>
