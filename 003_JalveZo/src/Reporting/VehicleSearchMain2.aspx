<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="VehicleSearchMain2.aspx.vb" Inherits="JalveZo.VehicleSearchMain2" MasterPageFile="~/ZENMEREL.Master" Title="Vehicle Search Main2" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<asp:Content ContentPlaceHolderID="ContentMain" runat="server">
  <div>Plate <zen:ZENMERELTextBox ID="tbPlate" runat="server" /></div>
  <div>Plate Type <zen:ZENMERELDropDown ID="ddPlateType" runat="server" TableName="PlateType" /></div>
  <div>Plate Issuer <zen:ZENMERELTextBox ID="tbPlateIssuer" runat="server" /></div>
  <div>Plate Expiration <zen:ZENMERELTextBox ID="tbPlateExpiration" runat="server" /></div>
  <div>VIN <zen:ZENMERELTextBox ID="tbVIN" runat="server" /></div>
  <div>Vehicle Year <zen:ZENMERELTextBox ID="tbVehicleYear" runat="server" /></div>
  <div>Vehicle Color <zen:ZENMERELDropDown ID="ddVehicleColor" runat="server" TableName="VehicleColor" /></div>
  <div>Vehicle Style <zen:ZENMERELDropDown ID="ddVehicleStyle" runat="server" TableName="VehicleStyle" /></div>
  <div>Vehicle Make <zen:ZENMERELDropDown ID="ddVehicleMake" runat="server" TableName="VehicleMake" /></div>
  <div>Vehicle Model <zen:ZENMERELTextBox ID="tbVehicleModel" runat="server" /></div>
  <div><zen:ZENMERELCheckbox ID="cbOnlyTowed" runat="server" Text="Only Towed" /></div>
  <div><asp:Button ID="btnSearch" runat="server" Text="Search" /></div>
  <div><asp:Button ID="btnClearFields" runat="server" Text="Clear Fields" /></div>
  <div><asp:Panel ID="SearchResultsPanel" runat="server" /></div>
  <div><asp:Label ID="lblsearchresults" runat="server" /></div>
  <asp:Repeater ID="ResultsRepeater" runat="server">
    <ItemTemplate><div><asp:HyperLink ID="A55" runat="server" NavigateUrl='<%# Eval("reporttype") & "Main.aspx?reportid=" & Eval("fk_Report").ToString() %>' Text='<%# Eval("Plate") & " " & Eval("PlateState") %>' /> <%# Eval("VehicleYear") %> <%# Eval("Model") %> <%# Eval("VIN") %> <%# Eval("ReferenceNumber") %></div></ItemTemplate>
    <AlternatingItemTemplate><div><asp:HyperLink ID="A56" runat="server" NavigateUrl='<%# Eval("reporttype") & "Main.aspx?reportid=" & Eval("fk_Report").ToString() %>' Text='<%# Eval("Plate") & " " & Eval("PlateState") %>' /> <%# Eval("VehicleYear") %> <%# Eval("Model") %> <%# Eval("VIN") %> <%# Eval("ReferenceNumber") %></div></AlternatingItemTemplate>
  </asp:Repeater>
</asp:Content>

