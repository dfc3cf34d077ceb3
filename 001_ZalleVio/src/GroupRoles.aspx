<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="GroupRoles.aspx.vb" Inherits="ZalleVio.GroupRoles" %>
<%@ Register Src="GroupMenu.ascx" TagName="GroupMenu" TagPrefix="zv" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Group modules</title></head>
<body>
<form id="Form1" runat="server">
  <zv:GroupMenu ID="GroupMenu1" runat="server" />
  <asp:Panel ID="PagePanel" runat="server">
    <h3><asp:Label ID="WelcomeLabel" runat="server" /></h3>
    <asp:Panel ID="ModulesInThisGroupStatusPanel" runat="server">
      <asp:Label ID="lblModulesInThisGroup" runat="server" Text="Modules in this group:" />
      <asp:Label ID="lblNoModulesInThisGroup" runat="server" Text="No modules have been assigned to this group." />
      <asp:Panel ID="ModulesInThisGroupPanel" runat="server">
        <asp:Repeater ID="ModulesInThisGroupRepeater" runat="server" OnItemCommand="ModulesInThisGroupRepeater_ItemCommand">
          <ItemTemplate><div><%# Eval("Module") %> <asp:LinkButton ID="lnkRemove" runat="server" CommandName="Remove" CommandArgument='<%# Eval("pk_GroupModule") %>' Text="Remove" /></div></ItemTemplate>
        </asp:Repeater>
      </asp:Panel>
    </asp:Panel>
    <asp:Panel ID="AvailableModulesStatusPanel" runat="server">
      <asp:Label ID="lblAvailableModules" runat="server" Text="Modules available to add:" />
      <asp:Label ID="lblNoAvailableModules" runat="server" Text="All modules are in this group." />
      <asp:Panel ID="AvailableModulesPanel" runat="server">
        <asp:Repeater ID="AvailableModulesRepeater" runat="server" OnItemCommand="AvailableModulesRepeater_ItemCommand">
          <ItemTemplate><div><asp:LinkButton ID="lnkAdd" runat="server" CommandName="Add" CommandArgument='<%# Eval("pk_Module") %>' Text='<%# "Add " & Eval("Module") %>' /></div></ItemTemplate>
        </asp:Repeater>
      </asp:Panel>
    </asp:Panel>
  </asp:Panel>
</form>
</body>
</html>
