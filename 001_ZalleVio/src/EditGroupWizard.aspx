<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="editGrouptEmpWizard.aspx.vb" Inherits="ZalleVio.EditGroupWizard" %>
<%@ Register Assembly="ComponentArt.Web.UI" Namespace="ComponentArt.Web.UI" TagPrefix="ca" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<%@ Register Src="WebFormTemplate.ascx" TagName="WebFormTemplate" TagPrefix="zv" %>
<%@ Register Src="ZENMERELMessageBox.ascx" TagName="ZENMERELMessageBox" TagPrefix="zv" %>
<%@ Register Src="ZENMERELTree.ascx" TagName="ZENMERELTree" TagPrefix="zv" %>
<%@ Register Src="ZENMERELTreeIncident.ascx" TagName="ZENMERELTreeIncident" TagPrefix="zv" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>EditGroupWizard</title></head>
<body>
<form id="Form1" runat="server">
  <zv:ZENMERELTree ID="dtGroupViolation1" runat="server" />
  <zv:ZENMERELTree ID="dtGroupLocation" runat="server" />
  <zv:ZENMERELTreeIncident ID="dtGroupIncident" runat="server" />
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
  <asp:CheckBox ID="chkFileConfig" runat="server" />
  <jn:ZENMERELTextBox ID="ZENMERELTxtReport" runat="server" />
  <jn:ZENMERELTextBox ID="ZENMERELTxtBolo" runat="server" />
  <jn:ZENMERELTextBox ID="ZENMERELTxtTasks" runat="server" />
  <jn:ZENMERELTextBox ID="ZENMERELTxtMsg" runat="server" />
  <asp:CheckBox ID="chkCopySettings" runat="server" />
  <jn:ZENMERELDropDown ID="ddCopyFromGroup" runat="server" />
  <asp:Button ID="btnCopyGroup" runat="server" />
  <table><tr id="trCopyGroup" runat="server"><td></td></tr></table>
  <asp:CheckBox ID="chkIncludeFinalReviewer" runat="server" />
  <table><tr id="trPathNote" runat="server"><td></td></tr></table>
  <table><tr id="trURLWebExample" runat="server"><td></td></tr></table>
  <table><tr id="trURLFtpExample" runat="server"><td></td></tr></table>
  <asp:Button ID="btnTestFileConfig" runat="server" />
  <asp:Label ID="lblTestFileConfig" runat="server" />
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
  <jn:ZENMERELTextBox ID="txtEmailIds" runat="server" />
  <table><tr id="EmailSetupRow" runat="server"><td></td></tr></table>
  <asp:Button ID="btnTestEmailSetup" runat="server" />
  <asp:Label ID="lblTestEMailResult" runat="server" />
  <asp:HiddenField ID="hdnERInclude" runat="server" />
  <asp:HiddenField ID="hdnERIncludeId" runat="server" />
  <asp:HiddenField ID="hdnWPVInclude" runat="server" />
  <asp:HiddenField ID="hdnWPVIncludeId" runat="server" />
  <asp:Panel ID="MenuPanel" runat="server" />
  <asp:Panel ID="pnlPickGroup" runat="server" />
  <asp:Label ID="lblSelectAUser" runat="server" />
  <asp:Label ID="lblNoResults" runat="server" />
  
  <asp:Label ID="Label2" runat="server" />
  <asp:Panel ID="PnlAssignUsers" runat="server" />
  <asp:Panel ID="PnlAssignGroups" runat="server" />
  <asp:ListBox ID="lbGroups" runat="server" />
  <asp:Button ID="BtnAddToGrid1" runat="server" />
  <asp:Button ID="BtnAddToLBUsers" runat="server" />
  <asp:Button ID="BtnAddToGrid2" runat="server" />
  <asp:Button ID="BtnAddToLBGroups" runat="server" />
  <asp:Button ID="BtnUpdate" runat="server" />
  <asp:Button ID="BtnCancel" runat="server" />
  <asp:Panel ID="PnlUpdateCancel" runat="server" />
  <ca:Grid ID="Grid1" runat="server" />
  <asp:Label ID="lblErrorMsg" runat="server" />
  <asp:Repeater ID="Repeater" runat="server" />
  <zv:WebFormTemplate ID="WebFormTemplate1" runat="server" />
  <zv:ZENMERELMessageBox ID="mbAdd1" runat="server" />
  <jn:ZENMERELDropDown ID="ddRoleSelect" runat="server" />
  <asp:Label ID="Label3" runat="server" />
  <asp:DropDownList ID="DropDownList1" runat="server" />
  <asp:DataList ID="dlUsers" runat="server" />
  <asp:DataList ID="dlGroups" runat="server" />
  <asp:Panel ID="AvailableModulesPanel" runat="server" />
  <asp:Panel ID="PnlGroupAddress" runat="server" />
  <asp:Panel ID="pnlGroupModules" runat="server" />
  <asp:Label ID="Label4" runat="server" />
  <asp:DataList ID="dlModules" runat="server" />
  <asp:DataList ID="dlLevels" runat="server" />
  <asp:Panel ID="pnlLevelNamesList" runat="server" />
  <jn:ZENMERELDropDown ID="ddLevelCount" runat="server" />
  <asp:Panel ID="pnlReviewLevels" runat="server" />
  <asp:ListBox ID="lbUsersAssignedToLevel" runat="server" />
  <asp:Button ID="btnTolbGroups" runat="server" />
  <asp:Button ID="btnToAssignedUsers" runat="server" />
  <asp:ListBox ID="lbGroupUsers" runat="server" />
  <jn:ZENMERELDropDown ID="ddLevelSelect" runat="server" />
  <asp:Panel ID="PnlAssignReviewers" runat="server" />
  <zv:ZENMERELMessageBox ID="mbDelete1" runat="server" />
  <asp:Label ID="lblOprMessage" runat="server" />
  <asp:Panel ID="RemoteServerPnl" runat="server" />
  <asp:Panel ID="UncPnl" runat="server" />
  <asp:Panel ID="LocalServerPnl" runat="server" />
  <asp:RadioButtonList ID="FileConfiguration" runat="server" />
  <jn:ZENMERELTextBox ID="tbUrl" runat="server" />
  <jn:ZENMERELTextBox ID="tbFtp" runat="server" />
  <jn:ZENMERELTextBox ID="tbUsername" runat="server" />
  <jn:ZENMERELTextBox ID="tbPassword" runat="server" />
  <jn:ZENMERELTextBox ID="tbDomain" runat="server" />
  <jn:ZENMERELTextBox ID="tbUncPath" runat="server" />
  <jn:ZENMERELTextBox ID="tbpath" runat="server" />
  <jn:ZENMERELTextBox ID="tbURLUser" runat="server" />
  <jn:ZENMERELTextBox ID="tbURLPassword" runat="server" />
</form>
</body>
</html>
