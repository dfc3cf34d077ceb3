<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="DataExport.aspx.vb" Inherits="ZalleVio.DataExport" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<%@ Register Src="WebFormTemplate.ascx" TagName="WebFormTemplate" TagPrefix="zv" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>DataExport</title></head>
<body>
<form id="Form1" runat="server">
  <div id="PeteDate" runat="server"></div>
  <asp:Label ID="WelcomeLabel" runat="server" />
  <jn:ZENMERELDatePicker ID="dpStartDate" runat="server" />
  <jn:ZENMERELDatePicker ID="dpEndDate" runat="server" />
  <asp:Button ID="btnExport" runat="server" />
  <zv:WebFormTemplate ID="WebFormTemplate1" runat="server" />
</form>
</body>
</html>
