<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="ReportingSubModuleNameConfig.aspx.vb" Inherits="ZalleVio.ReportingSubModuleNameConfig" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>ReportingSubModuleNameConfig</title></head>
<body>
<form id="Form1" runat="server">
  <h3>Report section names</h3>
  <asp:DataList ID="dlSubModules" runat="server">
    <ItemTemplate> <asp:Label ID="lblCustom" runat="server" /> <asp:Button ID="btnEdit" runat="server" Text="Edit" /> <asp:Label ID="lblOriginal" runat="server" /> </ItemTemplate>
    <EditItemTemplate> <asp:Label ID="lblCustom" runat="server" /> <asp:Button ID="btnCancel" runat="server" Text="Cancel" /> <asp:Button ID="btnUpdate" runat="server" /> <jn:ZENMERELTextBox ID="tbCustom" runat="server" /> </EditItemTemplate>
  </asp:DataList>
  <asp:Panel ID="PagePanel" runat="server">
    <asp:Button ID="btnUpdate" runat="server" Text="Save" />
    <asp:Button ID="btnReset" runat="server" Text="Reset" />
  </asp:Panel>
  
</form>
</body>
</html>
