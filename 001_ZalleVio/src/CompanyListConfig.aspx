<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="CompanyListConfig.aspx.vb" Inherits="ZalleVio.CompanyListConfig" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>CompanyListConfig</title></head>
<body>
<form id="Form1" runat="server">
  <jn:ZENMERELTextBox ID="tbCompanyName" runat="server" />
  <jn:ZENMERELTextBox ID="tbAddress" runat="server" />
  <jn:ZENMERELTextBox ID="tbCity" runat="server" />
  <jn:ZENMERELTextBox ID="tbState" runat="server" />
  <jn:ZENMERELTextBox ID="tbZip" runat="server" />
  <jn:ZENMERELTextBox ID="tbNote" runat="server" />
  <asp:Panel ID="PnlAddCompany" runat="server" />
  <asp:Button ID="btnaddnewcompany" runat="server" />
  <asp:Panel ID="pnlNewCompany" runat="server" />
  <asp:DataList ID="rptrCompanies" runat="server" />
  <asp:Label ID="lblCurrentCompanies" runat="server" />
  <asp:Panel ID="pnlCompanies" runat="server" />
  
  <asp:Button ID="btnAddCompany" runat="server" />
  <asp:Button ID="btnCancelAddCompany" runat="server" />
</form>
</body>
</html>
