<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="ReviewConfiguration.aspx.vb" Inherits="ZalleVio.ReviewConfiguration" %>
<%@ Register Assembly="ComponentArt.Web.UI" Namespace="ComponentArt.Web.UI" TagPrefix="ca" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>ReviewConfiguration</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Panel ID="BannerPanel" runat="server" />
  <asp:Label ID="WelcomeLabel" runat="server" />
  <asp:Label ID="lblAvailableModules" runat="server" />
  <asp:Label ID="Label1" runat="server" />
  <asp:Label ID="Label2" runat="server" />
  <asp:Label ID="Label3" runat="server" />
  <asp:Label ID="lblVersion" runat="server" />
  <jn:CESIvistazo ID="CESIvistazo1" runat="server" />
  <asp:Button ID="btnSubmitNewItem" runat="server" />
  <asp:Panel ID="Panel1" runat="server" />
  
  <asp:Panel ID="pnlReviewLevels" runat="server" />
  <asp:Button ID="Button1" runat="server" />
  <asp:Button ID="btnTolbGroups" runat="server" />
  <asp:Button ID="btnToAssignedUsers" runat="server" />
  <asp:ListBox ID="lbGroupUsers" runat="server" />
  <asp:ListBox ID="lbUsersAssignedToLevel" runat="server" />
  <jn:ZENMERELDropDown ID="ddGroup" runat="server" />
  <jn:ZENMERELDropDown ID="ddLevelCount" runat="server" />
  <jn:ZENMERELDropDown ID="ddLevelSelect" runat="server" />
  <asp:DataList ID="dlLevels" runat="server" />
  <ca:TabStrip ID="Tabstrip1" runat="server" />
  <asp:Panel ID="pnlLevelNamesList" runat="server" />
  <asp:Label ID="lblError" runat="server" />
  <asp:Panel ID="PnlAssignReviewers" runat="server" />
</form>
</body>
</html>
