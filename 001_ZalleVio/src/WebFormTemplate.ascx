<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="WebFormTemplate.ascx.vb" Inherits="ZalleVio.WebFormTemplate" %>
<div class="WebFormTemplate">
  <a href="MiscellaneousConfigs.aspx">Configuration</a> |
  <a href="User.aspx?userid=-1">Users</a> | <a href="User.aspx?userid=0">New user</a> |
  <a href="GroupChoose.aspx">Groups</a> | <a href="NewGroup.aspx">New group</a> | <a href="RoleSearch.aspx">Roles</a> |
  <a href="HierarchicalDictionaries.aspx">Lookup trees</a> | <a href="CitationStatuteConfig.aspx">Statutes</a> |
  <a href="TimeSettings.aspx">Time settings</a> | <a href="DigitalMedia.aspx?itemtype=0&amp;itemid=admin&amp;em=1">Media files</a> |
  <a href="LicenseUsage.aspx">Licence usage</a>
</div>
