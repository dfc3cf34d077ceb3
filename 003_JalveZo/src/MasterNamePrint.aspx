<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="MasterNamePrint.aspx.vb" Inherits="JalveZo.MasterNamePrint" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Master Name Print</title></head>
<body>
<form id="form1" runat="server">
  <div><zen:ZENMERELBanner ID="ZENMERELBanner1" runat="server" /></div>
  <asp:DataList ID="dlSearchResults" runat="server">
    <ItemTemplate><div><asp:HyperLink ID="hlName" runat="server" NavigateUrl='<%# "MasterNameEdit.aspx?entityid=" & Eval("pk_Entity") %>' Text='<%# Eval("FullName") %>' /> <%# Eval("DateOfBirth", "{0:d}") %> <%# Eval("Address") %> <%# Eval("City") %></div></ItemTemplate>
  </asp:DataList>
</form>
</body>
</html>

