<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="EntitySearchMain.aspx.vb" Inherits="JalveZo.EntitySearchMain" MasterPageFile="~/ZENMEREL.Master" Title="Entity Search Main" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<asp:Content ContentPlaceHolderID="ContentMain" runat="server">
  <zen:CESIvistazo ID="ZENMERELVistazo1" runat="server" />
  <asp:Panel ID="Desk" runat="server">
  <asp:Panel ID="MainPanel" runat="server">
    <div><asp:Label ID="lblMasterSearch" runat="server" Text="Master name search" /></div>
    <table>
      <tr><td><asp:Label ID="lblFirstName" runat="server" Text="First name" /></td><td><asp:Label ID="lblMiddleName" runat="server" Text="Middle name" /></td><td><asp:Label ID="lblLastName" runat="server" Text="Last name" /></td><td><asp:Label ID="lblDOB" runat="server" Text="Date of birth" /></td></tr>
      <tr><td><zen:ZENMERELTextBox ID="tbFirstName" runat="server" /></td><td><zen:ZENMERELTextBox ID="tbMiddleName" runat="server" /></td><td><zen:ZENMERELTextBox ID="tbLastName" runat="server" /></td><td><zen:ZENMERELDateTimePicker ID="dtDateofBirth" runat="server" /></td></tr>
    </table>
    <div><asp:Button ID="btnSearch" runat="server" Text="Search" /> <asp:Button ID="btnClearFields" runat="server" Text="Clear" /></div>
  </asp:Panel>
  <asp:Panel ID="panelsearchresults" runat="server">
    <div><asp:Label ID="lblSearchMessage" runat="server" Text="Search results" /></div>
    <div><asp:Label ID="lblsearchresults" runat="server" /></div>
    <asp:Repeater ID="SearchResultRepeater" runat="server">
      <ItemTemplate><div><a href='MasterNameEdit.aspx?entityid=<%# Eval("pk_Entity") %>'><%# Eval("LastName") %>, <%# Eval("FirstName") %> <%# Eval("MiddleName") %></a> <%# Eval("DateOfBirth", "{0:d}") %> <%# Eval("Address") %></div></ItemTemplate>
    </asp:Repeater>
  </asp:Panel>
  </asp:Panel>
</asp:Content>
