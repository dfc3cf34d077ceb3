<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="CleryEntryOffline.aspx.vb" Inherits="JalveZo.CleryEntryOffline" MasterPageFile="~/MasterPageOflineReport.master" Title="Clery Entry Offline" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
  <div><input type="hidden" id="hdnXML" runat="server" /></div>
  <div><asp:Label ID="lblRecorder" runat="server" Text="Recorder" /></div>
  <div><asp:Label ID="lblCleryReviewer" runat="server" Text="Clery Reviewer" /></div>
  <div><asp:Label ID="lblCaseNumber" runat="server" Text="Case Number" /></div>
  <div>Clery report needed <asp:RadioButtonList ID="rdoCleryNeeded" runat="server" RepeatDirection="Horizontal"><asp:ListItem Value="1">Yes</asp:ListItem><asp:ListItem Value="0">No</asp:ListItem></asp:RadioButtonList></div>
  <div><asp:RequiredFieldValidator ID="reqCleryYesNo" runat="server" ControlToValidate="rdoCleryNeeded" ErrorMessage="Required" /></div>
  <div><asp:Panel ID="pnlCleryInfo" runat="server" /></div>
  <div><asp:Label ID="lblHeader" runat="server" Text="Header" /></div>
  <div><asp:Label ID="lblLocationType" runat="server" Text="Location Type" /> <zen:ZENMERELDropDownOffline ID="ddLocationType" runat="server" TableName="LocationType" /></div>
  <div><zen:ZENMERELCheckbox ID="cbIsStudentHousing" runat="server" Text="Is Student Housing" /></div>
  <div><zen:ZENMERELCheckbox ID="cbOther" runat="server" Text="Other" /></div>
  <div><asp:Label ID="lblHateCrimeRelated" runat="server" Text="Hate Crime Related" /></div>
  <div><zen:ZENMERELCheckbox ID="cbRace" runat="server" Text="Race" /></div>
  <div><zen:ZENMERELCheckbox ID="cbGender" runat="server" Text="Gender" /></div>
  <div><zen:ZENMERELCheckbox ID="cbReligion" runat="server" Text="Religion" /></div>
  <div><zen:ZENMERELCheckbox ID="cbSexOrient" runat="server" Text="Sex Orient" /></div>
  <div><zen:ZENMERELCheckbox ID="cbEthnicity" runat="server" Text="Ethnicity" /></div>
  <div><zen:ZENMERELCheckbox ID="cbDisability" runat="server" Text="Disability" /></div>
  <div><asp:Label ID="lblCrimeList" runat="server" Text="Crime List" /></div>
  <div><asp:Label ID="lblCrimeCode" runat="server" Text="Crime Code" /></div>
  <div><asp:Label ID="lblHateCrimeEntry" runat="server" Text="Hate Crime Entry" /> <zen:ZENMERELDropDownOffline ID="ddCleryCrimeType" runat="server" TableName="CleryCrimeType" /></div>
  <div>Clery Crime Desc <zen:ZENMERELTextBox ID="tbCleryCrimeDesc" runat="server" /></div>
  <div><input type="button" id="btnAddCrime" runat="server" value="Add Crime" CausesValidation="false" /></div>
  <div id="lblNoCrimes" runat="server"></div>
  <div id="lblNoOffenders" runat="server"></div>
  <div><input type="button" id="btnAddPerson" runat="server" value="Add Person" CausesValidation="false" /></div>
  <div><input type="button" id="btnDeletePerson" runat="server" value="Delete Person" /></div>
  <div><asp:Label ID="lblTotalOffenses" runat="server" Text="Total Offenses" /></div>
  <div><asp:Label ID="lblArrested" runat="server" Text="Arrested" /></div>
  <div><asp:Label ID="lblReferred" runat="server" Text="Referred" /></div>
  <div><asp:Label ID="lblAlcoholOffense" runat="server" Text="Alcohol Offense" /></div>
  <div><asp:Label ID="lblTotalAlchArrest" runat="server" Text="Total Alch Arrest" /></div>
  <div><asp:Label ID="lblTotalAlchRefer" runat="server" Text="Total Alch Refer" /></div>
  <div><asp:Label ID="lblDrugOffense" runat="server" Text="Drug Offense" /></div>
  <div><asp:Label ID="lblTotalDrugArrest" runat="server" Text="Total Drug Arrest" /></div>
  <div><asp:Label ID="lblTotalDrugRefer" runat="server" Text="Total Drug Refer" /></div>
  <div><asp:Label ID="lblWeaponOffense" runat="server" Text="Weapon Offense" /></div>
  <div><asp:Label ID="lblTotalWeaponArrest" runat="server" Text="Total Weapon Arrest" /></div>
  <div><asp:Label ID="lblTotalWeaponRefer" runat="server" Text="Total Weapon Refer" /></div>
  <div><zen:ZENMERELCheckbox ID="cbMarkReviewed" runat="server" Text="Mark Reviewed" /></div>
</asp:Content>

