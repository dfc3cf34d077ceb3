<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="CompanyListConfig.aspx.vb" Inherits="ZalleVio.CompanyListConfig" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>CompanyListConfig</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Panel ID="pnlCompanies" runat="server">
    <asp:Button ID="btnaddnewcompany" runat="server" Text="Add new company" />
    <asp:DataList ID="rptrCompanies" runat="server">
      <ItemTemplate>
        <asp:Label ID="lblCompany" runat="server" />
        <asp:Button ID="btnRemove" runat="server" />
      </ItemTemplate>
    </asp:DataList>
    <asp:Label ID="lblCurrentCompanies" runat="server" />
  </asp:Panel>
  <asp:Panel ID="PnlAddCompany" runat="server">
    Company <jn:ZENMERELTextBox ID="tbCompanyName" runat="server" />
    Address <jn:ZENMERELTextBox ID="tbAddress" runat="server" />
    City <jn:ZENMERELTextBox ID="tbCity" runat="server" />
    State <jn:ZENMERELTextBox ID="tbState" runat="server" />
    Zip <jn:ZENMERELTextBox ID="tbZip" runat="server" />
    Note <jn:ZENMERELTextBox ID="tbNote" runat="server" />
    <asp:Button ID="btnAddCompany" runat="server" Text="Add company" />
    <asp:Button ID="btnCancelAddCompany" runat="server" Text="Cancel" CausesValidation="false" />
  </asp:Panel>
  <asp:Panel ID="pnlNewCompany" runat="server" />
</form>
</body>
</html>
