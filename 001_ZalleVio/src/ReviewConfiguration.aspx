<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="ReviewConfiguration.aspx.vb" Inherits="ZalleVio.ReviewConfiguration" %>
<%@ Register Assembly="ComponentArt.Web.UI" Namespace="ComponentArt.Web.UI" TagPrefix="ca" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Review configuration</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Panel ID="BannerPanel" runat="server" />
  <b>Review configuration</b> <asp:Label ID="WelcomeLabel" runat="server" /> <asp:Label ID="lblVersion" runat="server" />
  <asp:Label ID="lblError" runat="server" ForeColor="Red" />
  <p><asp:Label ID="Label1" runat="server" Text="Group" /> <jn:ZENMERELDropDown ID="ddGroup" runat="server" CausesPostBack="true" /></p>
  <ca:TabStrip ID="Tabstrip1" runat="server" AutoPostBackOnSelect="true">
    <Tabs><ca:TabStripTab Text="Assign Review Levels" /><ca:TabStripTab Text="Assign Users" /></Tabs>
  </ca:TabStrip>
  <asp:Panel ID="Panel1" runat="server">
    <asp:Panel ID="pnlReviewLevels" runat="server">
      <asp:Label ID="Label2" runat="server" Text="Number of levels" /> <jn:ZENMERELDropDown ID="ddLevelCount" runat="server" CausesPostBack="true" />
      <asp:Panel ID="pnlLevelNamesList" runat="server">
        <asp:DataList ID="dlLevels" runat="server">
          <ItemTemplate><asp:Label ID="lbl1" runat="server" /> <jn:ZENMERELTextBox ID="tbLevel1" runat="server" /></ItemTemplate>
          <AlternatingItemTemplate><asp:Label ID="lbl2" runat="server" /> <jn:ZENMERELTextBox ID="tbLevel2" runat="server" /></AlternatingItemTemplate>
        </asp:DataList>
      </asp:Panel>
    </asp:Panel>
    <asp:Panel ID="PnlAssignReviewers" runat="server" Visible="false">
      <asp:Label ID="Label3" runat="server" Text="Level" /> <jn:ZENMERELDropDown ID="ddLevelSelect" runat="server" CausesPostBack="true" />
      <table><tr><td><asp:ListBox ID="lbGroupUsers" runat="server" SelectionMode="Multiple" /></td>
        <td><asp:Button ID="btnToAssignedUsers" runat="server" Text="&gt;&gt;" /><br /><asp:Button ID="btnTolbGroups" runat="server" Text="&lt;&lt;" /></td>
        <td><asp:ListBox ID="lbUsersAssignedToLevel" runat="server" SelectionMode="Multiple" /></td></tr></table>
    </asp:Panel>
  </asp:Panel>
  <jn:CESIvistazo ID="CESIvistazo1" runat="server" />
  <asp:Button ID="btnSubmitNewItem" runat="server" Text="Save" />
  <asp:Button ID="Button1" runat="server" Text="Close" Visible="false" />
  <asp:Label ID="lblAvailableModules" runat="server" />
</form>
</body>
</html>
