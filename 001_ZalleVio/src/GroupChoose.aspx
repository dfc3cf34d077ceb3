<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="GroupChoose.aspx.vb" Inherits="ZalleVio.GroupChoose" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Groups</title></head>
<body>
<form id="Form1" runat="server">
  <b>Groups</b> <a href="NewGroup.aspx">New group</a>
  <asp:DataList ID="dl_List" runat="server">
    <ItemTemplate>
      <a id="lnkGroup" runat="server"></a>
      <span id="spnDescription" runat="server"></span>
      <asp:Button ID="btnActivate" runat="server" CommandName="Activate" Text="Activate" />
      <a href='Group.aspx?groupid=<%# Eval("pk_Group") %>'>members and modules</a>
    </ItemTemplate>
  </asp:DataList>
</form>
</body>
</html>
