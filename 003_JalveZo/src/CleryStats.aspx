<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="CleryStats.aspx.vb" Inherits="JalveZo.CleryStats" MasterPageFile="~/ZENMEREL.Master" Title="Clery Stats" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<asp:Content ContentPlaceHolderID="ContentMain" runat="server">
  <div><asp:Label ID="lblHeading" runat="server" Text="Heading" /></div>
  <div><asp:Button ID="btn_ReSearch" runat="server" Text="Re Search" /></div>
  <div><asp:Panel ID="SearchPanel" runat="server" /></div>
  <div><asp:Label ID="lblEndYear" runat="server" Text="End Year" /> <zen:ZENMERELTextBox ID="tb_EndYear" runat="server" /></div>
  <div><asp:Label ID="lblOnCampus" runat="server" Text="On Campus" /> <zen:ZENMERELDropDownTree ID="dd_OnCampus" runat="server" /></div>
  <div><asp:Label ID="lblResidenceHall" runat="server" Text="Residence Hall" /> <zen:ZENMERELDropDownTree ID="dd_ResidenceHall" runat="server" /></div>
  <div><asp:Label ID="lblOffCampus" runat="server" Text="Off Campus" /> <zen:ZENMERELDropDownTree ID="dd_OffCampus" runat="server" /></div>
  <div><asp:Label ID="lblAdjacent" runat="server" Text="Adjacent" /> <zen:ZENMERELDropDownTree ID="dd_Adjacent" runat="server" /></div>
  <div><asp:Button ID="btnPrint" runat="server" Text="Print" /></div>
  <div><asp:Button ID="btnValidate" runat="server" Text="Validate" /></div>
  <div><asp:Button ID="btnClose" runat="server" Text="Close" /></div>
  <div><asp:Panel ID="ResultsPanel" runat="server" /></div>
  <asp:DataList ID="dl_MainClery" runat="server">
    <HeaderTemplate>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
    </HeaderTemplate>
    <ItemTemplate>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
    </ItemTemplate>
  </asp:DataList>
  <asp:DataList ID="dl_ArrestStats" runat="server">
    <HeaderTemplate>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
    </HeaderTemplate>
    <ItemTemplate>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
    </ItemTemplate>
  </asp:DataList>
  <div><asp:PlaceHolder ID="ph_HateCrime" runat="server" /></div>
  <div><asp:Panel ID="Panel_Validation" runat="server" /></div>
  <asp:DataList ID="dl_mainCleryValidate" runat="server">
    <HeaderTemplate>Reference, Date, Officer, Year, Offense, Location, Location Group, Housing</HeaderTemplate>
    <ItemTemplate>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
    </ItemTemplate>
  </asp:DataList>
  <asp:DataList ID="dl_CleryArrestValidate" runat="server">
    <HeaderTemplate>Reference, Date, Officer, Arrest/Referral, Year, Violation, Location, Location Group, Housing</HeaderTemplate>
    <ItemTemplate>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
    </ItemTemplate>
  </asp:DataList>
  <asp:DataList ID="dl_HateCrimeValidate" runat="server">
    <HeaderTemplate>Bias, Reference, Date, Officer, Year, Offense, Location, Location Group, Housing</HeaderTemplate>
    <ItemTemplate>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
      <span runat="server"></span>
    </ItemTemplate>
  </asp:DataList>
</asp:Content>

