<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="UserDailyEventBrowse.aspx.vb" Inherits="JalveZo.UserDailyEventBrowse" MasterPageFile="~/ZENMEREL.Master" Title="User Daily Event Browse" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<asp:Content ContentPlaceHolderID="ContentMain" runat="server">
  <div><asp:RadioButtonList ID="rdoList" runat="server" RepeatDirection="Horizontal">
      <asp:ListItem Value="Myself" Selected="True">Myself</asp:ListItem>
      <asp:ListItem Value="Subordinates">My subordinates</asp:ListItem>
    </asp:RadioButtonList></div>
  <div>Date Selection <zen:ZENMERELQuickDateRange ID="qdDateSelection" runat="server" /></div>
  <div><asp:Button ID="btnBrowse" runat="server" Text="Browse" /> <a href="UserDailyEventPrint.aspx">Print</a></div>
  <div><asp:Label ID="lblStatusMessage" runat="server" Text="No daily events found." /></div>
  <asp:DataGrid ID="grdDailyEvents" runat="server" AutoGenerateColumns="false" AllowSorting="true" AllowPaging="true" PageSize="25">
    <Columns>
      <asp:ButtonColumn ButtonType="PushButton" Text="View" SortExpression="IsEditable" />
      <asp:BoundColumn DataField="EventStart" HeaderText="Date" SortExpression="EventStart" />
      <asp:BoundColumn DataField="OfficerName" HeaderText="Officer" SortExpression="OfficerName" />
      <asp:BoundColumn DataField="ActivityType" HeaderText="Activity" SortExpression="ActivityType" />
      <asp:BoundColumn DataField="Note" HeaderText="Note" SortExpression="Note" />
      <asp:BoundColumn DataField="pk_UserDailyEvent" HeaderText="Event" />
    </Columns>
  </asp:DataGrid>
</asp:Content>

