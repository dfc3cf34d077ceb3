<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="ReportingSubModuleNameConfig.aspx.vb" Inherits="ZalleVio.ReportingSubModuleNameConfig" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>ReportingSubModuleNameConfig</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Button ID="btnUpdate" runat="server" />
  <asp:Button ID="btnReset" runat="server" />
  <asp:DataList ID="dlSubModules" runat="server" />
  <asp:Panel ID="PagePanel" runat="server" />
  
</form>
</body>
</html>
