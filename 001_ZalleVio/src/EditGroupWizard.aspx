<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="editGrouptEmpWizard.aspx.vb" Inherits="ZalleVio.EditGroupWizard" %>
<%@ Register Assembly="ComponentArt.Web.UI" Namespace="ComponentArt.Web.UI" TagPrefix="ca" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<%@ Register Src="WebFormTemplate.ascx" TagName="WebFormTemplate" TagPrefix="zv" %>
<%@ Register Src="ZENMERELMessageBox.ascx" TagName="ZENMERELMessageBox" TagPrefix="zv" %>
<%@ Register Src="ZENMERELTree.ascx" TagName="ZENMERELTree" TagPrefix="zv" %>
<%@ Register Src="ZENMERELTreeIncident.ascx" TagName="ZENMERELTreeIncident" TagPrefix="zv" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Edit group</title></head>
<body>
<form id="Form1" runat="server">
  <zv:WebFormTemplate ID="WebFormTemplate1" runat="server" />
  <asp:Panel ID="MenuPanel" runat="server">
    <b>Group: <asp:Label ID="Label2" runat="server" /></b>
    <asp:Repeater ID="Repeater" runat="server">
      <ItemTemplate><asp:LinkButton ID="lnkStep" runat="server" CausesValidation="false" CommandName="step" CommandArgument='<%# Container.DataItem %>' Text='<%# Container.DataItem %>' /> </ItemTemplate>
    </asp:Repeater>
    <a href="#" onclick="window.open('WebTreePage/Tree.aspx?tablename=location&amp;' + location.search.substring(1), 'tree', 'width=450,height=350'); return false;">Group location</a>
    <a href="#" onclick="window.open('WebTreePage/Tree.aspx?tablename=IncidentType&amp;' + location.search.substring(1), 'tree', 'width=450,height=350'); return false;">Group incident types</a>
  </asp:Panel>
  <asp:Label ID="lblOprMessage" runat="server" ForeColor="Green" />
  <zv:ZENMERELMessageBox ID="mbAdd1" runat="server" Visible="false" WindowTitle="Add members" />
  <zv:ZENMERELMessageBox ID="mbDelete1" runat="server" Visible="false" WindowTitle="Remove members" />
  <asp:Panel ID="PnlAssignUsers" runat="server">
    <h4>Users</h4>
    <asp:DropDownList ID="DropDownList1" runat="server" /> Role <jn:ZENMERELDropDown ID="ddRoleSelect" runat="server" />
    <asp:Button ID="BtnAddToGrid1" runat="server" Text="Add user" CausesValidation="false" />
    <asp:DataList ID="dlUsers" runat="server"><ItemTemplate><asp:CheckBox ID="cbMember" runat="server" /><asp:HiddenField ID="hdnMember" runat="server" /></ItemTemplate></asp:DataList>
    <asp:Button ID="BtnAddToLBUsers" runat="server" Text="Remove checked users" CausesValidation="false" />
    <asp:Label ID="lblNoResults" runat="server" Text="The group has no members." />
  </asp:Panel>
  <asp:Panel ID="PnlAssignGroups" runat="server">
    <h4>Groups</h4>
    <asp:ListBox ID="lbGroups" runat="server" SelectionMode="Multiple" />
    <asp:Button ID="BtnAddToGrid2" runat="server" Text="Add groups" CausesValidation="false" />
    <asp:DataList ID="dlGroups" runat="server"><ItemTemplate><asp:CheckBox ID="cbMember" runat="server" /><asp:HiddenField ID="hdnMember" runat="server" /></ItemTemplate></asp:DataList>
    <asp:Button ID="BtnAddToLBGroups" runat="server" Text="Remove checked groups" CausesValidation="false" />
  </asp:Panel>
  <asp:Panel ID="pnlGroupModules" runat="server">
    <h4><asp:Label ID="Label4" runat="server" Text="Modules" /></h4>
    <asp:Panel ID="AvailableModulesPanel" runat="server">
      <asp:DataList ID="dlModules" runat="server" RepeatColumns="3"><ItemTemplate><asp:CheckBox ID="cbModule" runat="server" /><asp:HiddenField ID="hdnGroupModule" runat="server" /><asp:HiddenField ID="hdnModule" runat="server" /></ItemTemplate></asp:DataList>
    </asp:Panel>
    <table><tr id="trCopyGroup" runat="server"><td><asp:CheckBox ID="chkCopySettings" runat="server" Text="Copy from" /> <jn:ZENMERELDropDown ID="ddCopyFromGroup" runat="server" />
      <asp:Button ID="btnCopyGroup" runat="server" Text="Copy modules and review levels" CausesValidation="false" /></td></tr></table>
  </asp:Panel>
  <asp:Panel ID="pnlReviewLevels" runat="server">
    <h4>Review levels</h4>
    Number of levels <jn:ZENMERELDropDown ID="ddLevelCount" runat="server" CausesPostBack="true" />
    <asp:CheckBox ID="chkIncludeFinalReviewer" runat="server" Text="Include final reviewer" />
    <asp:Panel ID="pnlLevelNamesList" runat="server">
      <asp:DataList ID="dlLevels" runat="server"><ItemTemplate><asp:Label ID="lblLevel" runat="server" /> <jn:ZENMERELTextBox ID="tbLevel" runat="server" /></ItemTemplate></asp:DataList>
    </asp:Panel>
    <asp:Panel ID="PnlAssignReviewers" runat="server">
      Level <jn:ZENMERELDropDown ID="ddLevelSelect" runat="server" CausesPostBack="true" />
      <table><tr><td><asp:ListBox ID="lbGroupUsers" runat="server" SelectionMode="Multiple" /></td>
        <td><asp:Button ID="btnToAssignedUsers" runat="server" Text="&gt;&gt;" CausesValidation="false" /><br /><asp:Button ID="btnTolbGroups" runat="server" Text="&lt;&lt;" CausesValidation="false" /></td>
        <td><asp:ListBox ID="lbUsersAssignedToLevel" runat="server" SelectionMode="Multiple" /></td></tr></table>
    </asp:Panel>
  </asp:Panel>
  <asp:Panel ID="PnlGroupAddress" runat="server">
    <h4>Files and e-mail</h4>
    <asp:CheckBox ID="chkFileConfig" runat="server" Text="Save this file configuration" />
    <asp:RadioButtonList ID="FileConfiguration" runat="server" RepeatDirection="Horizontal">
      <asp:ListItem Value="0" Selected="True" Text="Site folder" /><asp:ListItem Value="1" Text="Server" /><asp:ListItem Value="2" Text="UNC share" />
    </asp:RadioButtonList>
    <asp:Panel ID="LocalServerPnl" runat="server">Folder <jn:ZENMERELTextBox ID="tbpath" runat="server" /></asp:Panel>
    <asp:Panel ID="UncPnl" runat="server">UNC path <jn:ZENMERELTextBox ID="tbUncPath" runat="server" /> User <jn:ZENMERELTextBox ID="tbUsername" runat="server" />
      Password <jn:ZENMERELTextBox ID="tbPassword" runat="server" /> Domain <jn:ZENMERELTextBox ID="tbDomain" runat="server" /></asp:Panel>
    <asp:Panel ID="RemoteServerPnl" runat="server">URL <jn:ZENMERELTextBox ID="tbUrl" runat="server" /> FTP <jn:ZENMERELTextBox ID="tbFtp" runat="server" /></asp:Panel>
    <asp:Button ID="btnTestFileConfig" runat="server" Text="Test file configuration" CausesValidation="false" /> <asp:Label ID="lblTestFileConfig" runat="server" />
    <table><tr id="EmailSetupRow" runat="server"><td>E-mail <jn:ZENMERELTextBox ID="txtEmailIds" runat="server" />
      <asp:Button ID="btnTestEmailSetup" runat="server" Text="Send test e-mail" CausesValidation="false" /> <asp:Label ID="lblTestEMailResult" runat="server" /></td></tr></table>
  </asp:Panel>
  <asp:Panel ID="PnlUpdateCancel" runat="server">
    <asp:Button ID="BtnUpdate" runat="server" Text="Update" /> <asp:Button ID="BtnCancel" runat="server" Text="Cancel" CausesValidation="false" />
  </asp:Panel>
  <zv:ZENMERELTree ID="dtGroupLocation" runat="server" TableName="Location" IsRequired="false" />
  <zv:ZENMERELTree ID="dtGroupViolation1" runat="server" TableName="Violation" IsRequired="false" />
  <zv:ZENMERELTreeIncident ID="dtGroupIncident" runat="server" TableName="IncidentType" IsRequired="false" />
  <div style="display:none">
  <jn:ZENMERELTextBox ID="tbURLPath" runat="server" />
  <table><tr id="trURLPath" runat="server"><td></td></tr></table>
  <table><tr id="trURLUser" runat="server"><td></td></tr></table>
  <table><tr id="trURLPassword" runat="server"><td></td></tr></table>
  <asp:RadioButtonList ID="rbRemoteSite" runat="server" />
  <jn:ZENMERELTextBox ID="tbStreetAddress" runat="server" />
  <jn:ZENMERELTextBox ID="tbCity" runat="server" />
  <jn:ZENMERELTextBox ID="tbState" runat="server" />
  <jn:ZENMERELTextBox ID="tbZip" runat="server" />
  <jn:ZENMERELDropDown ID="ddBoloNumbering" runat="server" />
  <jn:ZENMERELDropDown ID="ddFieldNumbering" runat="server" />
  <jn:ZENMERELDropDown ID="ddFollowupNumbering" runat="server" />
  <jn:ZENMERELDropDown ID="ddLostItemNumbering" runat="server" />
  <jn:ZENMERELDropDown ID="ddRecoveredPropNumbering" runat="server" />
  <jn:ZENMERELDropDown ID="ddProfilingNumbering" runat="server" />
  <jn:ZENMERELDropDown ID="ddTowedVehicleNumbering" runat="server" />
  <jn:ZENMERELDropDown ID="ddTrespassingNumbering" runat="server" />
  <jn:ZENMERELDropDown ID="ddEmergencyNumbering" runat="server" />
  <jn:ZENMERELDropDown ID="ddPermitNumbering" runat="server" />
  <jn:ZENMERELDropDown ID="ddWorkPlaceNumbering" runat="server" />
  <asp:CheckBox ID="chkSelectAll" runat="server" />
  <jn:ZENMERELTextBox ID="ZENMERELTxtReport" runat="server" />
  <jn:ZENMERELTextBox ID="ZENMERELTxtBolo" runat="server" />
  <jn:ZENMERELTextBox ID="ZENMERELTxtTasks" runat="server" />
  <jn:ZENMERELTextBox ID="ZENMERELTxtMsg" runat="server" />
  <table><tr id="trPathNote" runat="server"><td></td></tr></table>
  <table><tr id="trURLWebExample" runat="server"><td></td></tr></table>
  <table><tr id="trURLFtpExample" runat="server"><td></td></tr></table>
  <asp:TextBox ID="txtWebSpinner" runat="server" />
  <asp:TextBox ID="txtDispatchSpinner" runat="server" />
  <asp:Label ID="lblDispatchLicenseNote" runat="server" />
  <asp:Label ID="lblWebLicenseNote" runat="server" />
  <asp:ImageButton ID="btnUp" runat="server" />
  <asp:ImageButton ID="btnDown" runat="server" />
  <asp:ImageButton ID="ImageButton1" runat="server" />
  <asp:ImageButton ID="ImageButton2" runat="server" />
  <jn:ZENMERELTextBox ID="tbURLUserSSL" runat="server" />
  <jn:ZENMERELTextBox ID="tbURLPasswordSSL" runat="server" />
  <jn:ZENMERELTextBox ID="tbFtpSSL" runat="server" />
  <table><tr id="trURLFtpExampleSSL" runat="server"><td></td></tr></table>
  <table><tr id="trURLUserSSL" runat="server"><td></td></tr></table>
  <table><tr id="trURLPasswordSSL" runat="server"><td></td></tr></table>
  <asp:HiddenField ID="hdnWebLicenseCnt" runat="server" />
  <asp:HiddenField ID="hdnDispatchLicCnt" runat="server" />
  <asp:RadioButton ID="rdo3Of9" runat="server" />
  <asp:RadioButton ID="rdo2of5" runat="server" />
  <jn:ZENMERELDropDown ID="ddInvestigation" runat="server" />
  <jn:ZENMERELTextBox ID="txtBenchMarkValue" runat="server" />
  <asp:HiddenField ID="hdnERInclude" runat="server" />
  <asp:HiddenField ID="hdnERIncludeId" runat="server" />
  <asp:HiddenField ID="hdnWPVInclude" runat="server" />
  <asp:HiddenField ID="hdnWPVIncludeId" runat="server" />
  <asp:Panel ID="pnlPickGroup" runat="server" />
  <asp:Label ID="lblSelectAUser" runat="server" />
  <ca:Grid ID="Grid1" runat="server" />
  <asp:Label ID="lblErrorMsg" runat="server" />
  <asp:Label ID="Label3" runat="server" />
  <jn:ZENMERELTextBox ID="tbURLUser" runat="server" />
  <jn:ZENMERELTextBox ID="tbURLPassword" runat="server" />
  </div>
</form>
</body>
</html>
