<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="VehicleSearch.aspx.vb" Inherits="JalveZo.VehicleSearch" MasterPageFile="~/MasterPageBlank.Master" Title="Vehicle Search" %>
<asp:Content ContentPlaceHolderID="ContentMain" runat="server">
  <div><asp:Panel ID="PagePanel" runat="server" /></div>
  <asp:DataGrid ID="grdIntMatches" runat="server" AutoGenerateColumns="false" DataKeyField="pk_Vehicle">
    <Columns>
      <asp:ButtonColumn Text="Select" CommandName="Select" />
      <asp:BoundColumn DataField="PlateNumber" HeaderText="Plate" />
      <asp:BoundColumn DataField="Type" HeaderText="Type" />
      <asp:BoundColumn DataField="Make" HeaderText="Make" />
      <asp:BoundColumn DataField="Model" HeaderText="Model" />
      <asp:BoundColumn DataField="state" HeaderText="State" />
    </Columns>
  </asp:DataGrid>
  <div><asp:Label ID="lblExtTitle" runat="server" Text="Ext Title" /></div>
  <div><asp:Label ID="lblExtError" runat="server" Text="Ext Error" /></div>
  <div><asp:DataGrid ID="grdExternalMatch" runat="server" /></div>
  <div><asp:Button ID="Button1" runat="server" Text="Button1" /></div>
  <div><asp:Label ID="Label1" runat="server" /></div>
</asp:Content>

