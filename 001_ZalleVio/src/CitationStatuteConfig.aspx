<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="CitationStatuteConfig.aspx.vb" Inherits="ZalleVio.CitationStatuteConfig" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Statutes</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Panel ID="PagePanel" runat="server">
    <b>Citation statutes</b> <asp:Label ID="Label1" runat="server" />
    <asp:ValidationSummary ID="ValidationSummary1" runat="server" />
    <asp:CustomValidator ID="CustomValidator1" runat="server" Display="None" />
    <table>
      <tr><td>Statute</td><td><jn:ZENMERELTextBox ID="tbStatuteTitle" runat="server" IsRequired="true" /></td></tr>
      <tr><td>Description</td><td><jn:ZENMERELTextBox ID="tbStatuteDescription" runat="server" /></td></tr>
      <tr><td>Fine amount</td><td><jn:ZENMERELTextBox ID="tbFineAmount" runat="server" /></td></tr>
    </table>
    <asp:Button ID="btnAddStatute" runat="server" Text="Add statute" />
    <asp:Panel ID="pnlStatutes" runat="server">
      <asp:Label ID="lblCurrentStatutes" runat="server" />
      <asp:DataList ID="rptrStatutes" runat="server">
        <ItemTemplate>
          <asp:Button ID="btnEdit" runat="server" CausesValidation="false" />
          <asp:Button ID="btnRemove" runat="server" CausesValidation="false" />
          <asp:Label ID="lblStatute" runat="server" />
          <asp:Label ID="lblFine" runat="server" />
          <asp:Label ID="lblDescription" runat="server" />
        </ItemTemplate>
        <EditItemTemplate>
          <asp:Label ID="lblStatute" runat="server" />
          <jn:ZENMERELTextBox ID="tbEditFine" runat="server" />
          <asp:Label ID="lblDescription" runat="server" />
          <asp:Button ID="btnSubmit" runat="server" CausesValidation="false" />
          <asp:Button ID="btnCancel" runat="server" CausesValidation="false" />
        </EditItemTemplate>
      </asp:DataList>
    </asp:Panel>
  </asp:Panel>
</form>
</body>
</html>
