<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="MiscellaneousConfigs.aspx.vb" Inherits="ZalleVio.MiscellaneousConfigs" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<%@ Register Src="WebFormTemplate.ascx" TagName="WebFormTemplate" TagPrefix="zv" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Configuration</title></head>
<body>
<form id="Form1" runat="server">
  <zv:WebFormTemplate ID="WebFormTemplate1" runat="server" />
  <b>Configuration</b>
  <jn:CESIvistazo ID="ZENMERELVistazo1" runat="server" />
  <asp:DataList ID="ReportResultRepeater" runat="server">
    <ItemTemplate>
      <asp:HyperLink ID="lnkPage" runat="server" />
      <asp:Label ID="lblDesc" runat="server" />
    </ItemTemplate>
  </asp:DataList>
</form>
</body>
</html>
