<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="DatabaseServer.aspx.vb" Inherits="ZalleVio.DatabaseServerConfig" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<%@ Register Src="WebFormTemplate.ascx" TagName="WebFormTemplate" TagPrefix="zv" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Search servers</title></head>
<body>
<form id="form1" runat="server">
  <zv:WebFormTemplate ID="WebFormTemplate1" runat="server" />
  <asp:Label ID="WelcomeLabel" runat="server" Text="Database servers for search" Font-Bold="true" />
  <rad:RadAjaxPanel ID="AjaxPanel1" runat="server">
    <asp:Label ID="lblError" runat="server" ForeColor="Red" Visible="false" />
    <asp:GridView ID="grdDatabaseSetting" runat="server" AutoGenerateColumns="false" ShowFooter="true" DataKeyNames="pk_DatabaseServer">
      <Columns>
        <asp:TemplateField HeaderText="Search">
          <ItemTemplate><asp:Label ID="lblEnableSearch" runat="server" /></ItemTemplate>
          <EditItemTemplate><asp:CheckBox ID="chkEnableSearch" runat="server" /></EditItemTemplate>
          <FooterTemplate><asp:CheckBox ID="chkNewEnableSearch" runat="server" /></FooterTemplate>
        </asp:TemplateField>
        <asp:TemplateField HeaderText="Alias">
          <ItemTemplate><asp:Label ID="lblAliasName" runat="server" /></ItemTemplate>
          <EditItemTemplate><asp:TextBox ID="txtAliasName" runat="server" /></EditItemTemplate>
          <FooterTemplate><asp:TextBox ID="txtNewAliasName" runat="server" /></FooterTemplate>
        </asp:TemplateField>
        <asp:TemplateField HeaderText="Server">
          <ItemTemplate><asp:Label ID="lblServer" runat="server" /></ItemTemplate>
          <EditItemTemplate><asp:TextBox ID="txtServer" runat="server" /></EditItemTemplate>
          <FooterTemplate><asp:TextBox ID="txtNewServer" runat="server" /></FooterTemplate>
        </asp:TemplateField>
        <asp:TemplateField HeaderText="Database">
          <ItemTemplate><asp:Label ID="lblDatabase" runat="server" /></ItemTemplate>
          <EditItemTemplate><asp:TextBox ID="txtDatabase" runat="server" /></EditItemTemplate>
          <FooterTemplate><asp:TextBox ID="txtNewDatabase" runat="server" /></FooterTemplate>
        </asp:TemplateField>
        <asp:TemplateField HeaderText="Authentication">
          <ItemTemplate><asp:Label ID="lblAuthentication" runat="server" /></ItemTemplate>
          <EditItemTemplate><asp:CheckBox ID="chkAuthentication" runat="server" /></EditItemTemplate>
          <FooterTemplate><asp:CheckBox ID="chkNewAuthentication" runat="server" /></FooterTemplate>
        </asp:TemplateField>
        <asp:TemplateField HeaderText="User">
          <ItemTemplate><asp:Label ID="lblName" runat="server" /></ItemTemplate>
          <EditItemTemplate><asp:TextBox ID="txtName" runat="server" /></EditItemTemplate>
          <FooterTemplate><asp:TextBox ID="txtNewName" runat="server" /></FooterTemplate>
        </asp:TemplateField>
        <asp:TemplateField HeaderText="Password">
          <ItemTemplate><asp:Label ID="lblPassword" runat="server" /></ItemTemplate>
          <EditItemTemplate><asp:TextBox ID="txtPassword" runat="server" TextMode="Password" /><asp:HiddenField ID="hdnPassword" runat="server" /></EditItemTemplate>
          <FooterTemplate><asp:TextBox ID="txtNewPassword" runat="server" TextMode="Password" /></FooterTemplate>
        </asp:TemplateField>
        <asp:TemplateField>
          <ItemTemplate><asp:Button ID="btnEdit" runat="server" CommandName="Edit" Text="Edit" /> <asp:Button ID="btnDelete" runat="server" CommandName="Delete" Text="Delete" /></ItemTemplate>
          <EditItemTemplate><asp:Button ID="btnUpdate" runat="server" CommandName="Update" Text="Update" /> <asp:Button ID="btnCancel" runat="server" CommandName="Cancel" Text="Cancel" /></EditItemTemplate>
          <FooterTemplate><asp:Button ID="btnInsert" runat="server" CommandName="Insert" Text="Add" /></FooterTemplate>
        </asp:TemplateField>
      </Columns>
    </asp:GridView>
  </rad:RadAjaxPanel>
  <rad:AjaxLoadingPanel ID="AjaxLoadingPanel" runat="server" />
  <asp:Image ID="imgPersonInfoLoading" runat="server" Visible="false" />
</form>
</body>
</html>
