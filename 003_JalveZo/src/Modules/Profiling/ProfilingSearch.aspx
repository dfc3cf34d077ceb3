<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="ProfilingSearch.aspx.vb" Inherits="JalveZo.ProfilingSearch" MasterPageFile="~/ZENMEREL.Master" Title="Profiling Search" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<asp:Content ContentPlaceHolderID="ContentMain" runat="server">
  <div><asp:Label ID="lblSearch" runat="server" Text="Search" /></div>
  <div><asp:Label ID="lblSubSearch" runat="server" Text="Search for" /> <zen:ZENMERELTextBox ID="tbSearch" runat="server" /></div>
  <div><asp:Label ID="lblRadioButtonList1" runat="server" Text="Days back" />
    <asp:RadioButtonList ID="RadioButtonList1" runat="server" RepeatDirection="Horizontal">
      <asp:ListItem Value="No Limit">No limit</asp:ListItem>
      <asp:ListItem Value="7">7</asp:ListItem>
      <asp:ListItem Value="30">30</asp:ListItem>
      <asp:ListItem Value="90">90</asp:ListItem>
      <asp:ListItem Value="365">365</asp:ListItem>
    </asp:RadioButtonList></div>
  <div>Records <asp:DropDownList ID="ddRecords" runat="server">
      <asp:ListItem Value="-1">All</asp:ListItem>
      <asp:ListItem Value="50">50</asp:ListItem>
      <asp:ListItem Value="100">100</asp:ListItem>
      <asp:ListItem Value="500">500</asp:ListItem>
    </asp:DropDownList></div>
  <div><asp:Button ID="btnClearFields" runat="server" Text="Clear" /> <asp:Button ID="btnSearch" runat="server" Text="Search" /> </div>
  <asp:Panel ID="Panel1" runat="server">
    <asp:Label ID="lblExample" runat="server" Text="Example" />
    <asp:Label ID="Label5" runat="server" /> <asp:Label ID="Label6" runat="server" /> <asp:Label ID="Label7" runat="server" /> <asp:Label ID="Label8" runat="server" /> <asp:Label ID="Label9" runat="server" />
  </asp:Panel>
  <asp:Panel ID="SearchResultsStatusPanel" runat="server">
    <asp:Label ID="lblSearchResults" runat="server" Text="Search results" /> <asp:Label ID="lblNoResults" runat="server" Text="No results." />
  </asp:Panel>
  <asp:Panel ID="SearchResultsPanel" runat="server">
    <asp:Repeater ID="SearchResultRepeater" runat="server">
      <ItemTemplate><div>
        <asp:HyperLink runat="server"><span runat="server"></span></asp:HyperLink>
        <span runat="server"></span>
        <span runat="server"></span>
        <span runat="server"></span>
      </div></ItemTemplate>
    </asp:Repeater>
  </asp:Panel>
</asp:Content>
