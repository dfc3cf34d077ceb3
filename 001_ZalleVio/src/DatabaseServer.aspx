<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="DatabaseServer.aspx.vb" Inherits="ZalleVio.DatabaseServerConfig" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<%@ Register Src="WebFormTemplate.ascx" TagName="WebFormTemplate" TagPrefix="zv" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>DatabaseServer</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Label ID="WelcomeLabel" runat="server" />
  <rad:RadAjaxPanel ID="AjaxPanel1" runat="server" />
  <rad:AjaxLoadingPanel ID="AjaxLoadingPanel" runat="server" />
  <asp:Image ID="imgPersonInfoLoading" runat="server" />
  <asp:Label ID="lblError" runat="server" />
  <asp:GridView ID="grdDatabaseSetting" runat="server" />
  <zv:WebFormTemplate ID="WebFormTemplate1" runat="server" />
</form>
</body>
</html>
