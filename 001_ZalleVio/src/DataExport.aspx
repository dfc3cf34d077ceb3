<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="DataExport.aspx.vb" Inherits="ZalleVio.DataExport" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<%@ Register Src="WebFormTemplate.ascx" TagName="WebFormTemplate" TagPrefix="zv" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>DataExport</title></head>
<body>
<form id="Form1" runat="server">
  <div id="PeteDate" runat="server"></div>
  <h3><asp:Label ID="WelcomeLabel" runat="server" Text="Data export" /></h3>
  From <jn:ZENMERELDatePicker ID="dpStartDate" runat="server" />
  to <jn:ZENMERELDatePicker ID="dpEndDate" runat="server" />
  <asp:Button ID="btnExport" runat="server" Text="Export" />
  <zv:WebFormTemplate ID="WebFormTemplate1" runat="server" />
</form>
</body>
</html>
