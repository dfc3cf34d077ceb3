<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="CleryReportsReviewList.aspx.vb" Inherits="JalveZo.CleryReportsReviewList" MasterPageFile="~/ZENMEREL.Master" Title="Clery Reports Review List" %>
<asp:Content ContentPlaceHolderID="ContentMain" runat="server">
  <div><asp:Label ID="lblStatusMessage" runat="server" /></div>
  <asp:DataGrid ID="grdReportsBrowse" runat="server" AutoGenerateColumns="false" AllowSorting="true" AllowPaging="true" PageSize="25">
    <Columns>
      <asp:BoundColumn DataField="RecordDate" HeaderText="Date" SortExpression="RecordDate" />
      <asp:BoundColumn DataField="ReferenceNumber" HeaderText="Reference" SortExpression="ReferenceNumber" />
      <asp:HyperLinkColumn Text="View" />
      <asp:BoundColumn DataField="Incidents" HeaderText="Incidents" SortExpression="Incidents" />
      <asp:BoundColumn DataField="Location" HeaderText="Location" SortExpression="Location" />
      <asp:BoundColumn DataField="OfficerName" HeaderText="Officer" SortExpression="OfficerName" />
    </Columns>
  </asp:DataGrid>
</asp:Content>
