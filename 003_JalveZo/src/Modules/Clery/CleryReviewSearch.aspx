<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="CleryReviewSearch.aspx.vb" Inherits="JalveZo.CleryReviewSearch" MasterPageFile="~/ZENMEREL.Master" Title="Clery Review Search" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<asp:Content ContentPlaceHolderID="ContentMain" runat="server">
  <div><asp:Label ID="lblDateRange" runat="server" Text="Date Range" /> <zen:ZENMERELQuickDateRange ID="qdDateSelection" runat="server" /></div>
  <div><asp:CheckBox ID="chkNonClery" runat="server" Text="Non Clery" /></div>
  <div><asp:Label ID="lblGroups" runat="server" Text="Groups" /> <zen:ZENMERELDropDown ID="ddlGroups" runat="server" /></div>
  <div><asp:CheckBox ID="cbClery" runat="server" Text="Clery" /></div>
  <div><asp:Button ID="btnSearch" runat="server" Text="Search" /></div>
  <div><asp:Panel ID="SearchResultsPanel" runat="server" /></div>
  <table><tr id="trPrint" runat="server"><td></td></tr></table>
  <div><asp:Button ID="btnPrint" runat="server" Text="Print" /></div>
  <div><asp:Label ID="lblSearchResults" runat="server" Text="Search Results" /></div>
  <asp:DataGrid ID="grdClery" runat="server" AutoGenerateColumns="false" AllowSorting="true" AllowPaging="true" PageSize="25">
    <Columns>
      <asp:TemplateColumn HeaderText="Reference" SortExpression="Reference"><ItemTemplate><asp:HyperLink ID="hlnkRef" runat="server" Text='<%# Eval("Reference") %>' /></ItemTemplate></asp:TemplateColumn>
      <asp:BoundColumn DataField="IncidentType" HeaderText="IncidentType" SortExpression="IncidentType" />
      <asp:BoundColumn DataField="Location" HeaderText="Location" SortExpression="Location" />
      <asp:BoundColumn DataField="SpecificLocation" HeaderText="SpecificLocation" SortExpression="SpecificLocation" />
      <asp:BoundColumn DataField="OutSideAgency" HeaderText="OutSideAgency" SortExpression="OutSideAgency" />
      <asp:BoundColumn DataField="CleryLocation" HeaderText="CleryLocation" SortExpression="CleryLocation" />
      <asp:BoundColumn DataField="CleryOffense" HeaderText="CleryOffense" SortExpression="CleryOffense" />
      <asp:BoundColumn DataField="AlcoholReferrals" HeaderText="AlcoholReferrals" SortExpression="AlcoholReferrals" />
      <asp:BoundColumn DataField="DrugReferrals" HeaderText="DrugReferrals" SortExpression="DrugReferrals" />
      <asp:BoundColumn DataField="WeaponReferrals" HeaderText="WeaponReferrals" SortExpression="WeaponReferrals" />
      <asp:BoundColumn DataField="AlcoholArrests" HeaderText="AlcoholArrests" SortExpression="AlcoholArrests" />
      <asp:BoundColumn DataField="DrugArrests" HeaderText="DrugArrests" SortExpression="DrugArrests" />
      <asp:BoundColumn DataField="WeaponArrests" HeaderText="WeaponArrests" SortExpression="WeaponArrests" />
    </Columns>
  </asp:DataGrid>
  <table><tr><td id="trTotalOffenses" runat="server"></td></tr></table>
  <table><tr id="trOffenses" runat="server"><td></td></tr></table>
  <div><asp:Label ID="lblTotalOffenses" runat="server" Text="Total Offenses" /></div>
  <div><asp:Label ID="lblArrested" runat="server" Text="Arrested" /></div>
  <div><asp:Label ID="lblReferred" runat="server" Text="Referred" /></div>
  <div><asp:Label ID="lblAlcoholOffense" runat="server" Text="Alcohol Offense" /></div>
  <div><asp:Label ID="lblTotalAlchArrest" runat="server" /></div>
  <div><asp:Label ID="lblTotalAlchRefer" runat="server" /></div>
  <div><asp:Label ID="lblDrugOffense" runat="server" Text="Drug Offense" /></div>
  <div><asp:Label ID="lblTotalDrugArrest" runat="server" /></div>
  <div><asp:Label ID="lblTotalDrugRefer" runat="server" /></div>
  <div><asp:Label ID="lblWeaponOffense" runat="server" Text="Weapon Offense" /></div>
  <div><asp:Label ID="lblTotalWeaponArrest" runat="server" /></div>
  <div><asp:Label ID="lblTotalWeaponRefer" runat="server" /></div>
</asp:Content>

