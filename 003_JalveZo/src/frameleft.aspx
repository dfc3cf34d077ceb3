<%@ Page Language="vb" AutoEventWireup="false" Inherits="JalveZo.BasePage" %>
<%-- The site's navigation after logon (Main.aspx sends the user here): links on the left, the chosen page on the right. --%>
<% If Session("userguid") Is Nothing Then Response.Redirect("logon.aspx") %>
<!DOCTYPE html>
<html>
<head runat="server"><title><%= Session("companyname") %></title></head>
<body>
<table style="width:100%;height:95vh"><tr>
<td id="nav" style="width:220px;vertical-align:top">
  <p><b><%= Session("userfirstname") %> <%= Session("userlastname") %></b></p>
  <p><a href="Dashboard.aspx" target="content">Dashboard</a><br />
     <a href="LogOut.aspx" target="_top">Log out</a></p>
  <p><b>New</b><br />
     <a href="Reporting/CaseReportMain.aspx?refreshp=y&amp;groupid=<%= Session("groupid") %>" target="content">Case report</a><br />
     <a href="Reporting/EmergencyResponseMain.aspx?refreshp=y&amp;groupid=<%= Session("groupid") %>" target="content">Emergency response</a><br />
     <a href="Modules/Investigation/Investigation.aspx?InvestigationID=&amp;groupid=<%= Session("groupid") %>" target="content">Investigation</a></p>
  <p><b>Offline</b><br />
     <a href="CaseReportMainOffline.aspx?groupid=<%= Session("groupid") %>" target="content">Case report</a><br />
     <a href="ActivityReportMainOffline.aspx?groupid=<%= Session("groupid") %>" target="content">Activity report</a><br />
     <a href="CitationReportMainOffline.aspx?groupid=<%= Session("groupid") %>" target="content">Citation</a><br />
     <a href="ShiftInformationSingleOffline.aspx?id=new&amp;groupid=<%= Session("groupid") %>" target="content">Shift</a><br />
     <a href="ShiftInformationGroupOffline.aspx?groupid=<%= Session("groupid") %>" target="content">Group shift</a><br />
     <a href="ReportSync.aspx" target="content">Report sync</a></p>
  <p><b>Modules</b><br />
     <a href="Modules/EventShift/UserDailyEventBrowse.aspx" target="content">Daily events</a><br />
     <a href="Modules/EventShift/ShiftInformationGroup.aspx?groupid=<%= Session("groupid") %>&amp;windowed=false" target="content">Shift narrative</a><br />
     <a href="EntitySearchMain.aspx" target="content">Master name search</a><br />
     <a href="Reporting/VehicleSearchMain2.aspx" target="content">Vehicle search</a><br />
     <a href="Modules/Profiling/ProfilingSearch.aspx" target="content">Profiling search</a><br />
     <a href="Modules/EmergencyResponse/EmergencyResponseSearch.aspx" target="content">Emergency response search</a><br />
     <a href="Modules/Investigation/InvestigationReports.aspx?groupid=<%= Session("groupid") %>" target="content">Investigations</a><br />
     <a href="Reporting/TrainingReporting.aspx?groupid=<%= Session("groupid") %>" target="content">Training</a><br />
     <a href="Reporting/ActiveTrespassPrintPrep.aspx" target="content">Active trespasses</a><br />
     <a href="Modules/Clery/CleryReviewSearch.aspx" target="content">Clery review</a><br />
     <a href="Modules/Clery/CleryReportsReviewList.aspx" target="content">Clery reports to review</a><br />
     <a href="CleryStats.aspx" target="content">Clery statistics</a><br />
     <a href="Modules/Clery/OutsideCrimeAdded.aspx?groupid=<%= Session("groupid") %>" target="content">Outside crime</a><br />
     <a href="WeekSchedule.aspx?groupid=<%= Session("groupid") %>" target="content">Week schedule</a><br />
     <a href="MonthlyView.aspx?groupid=<%= Session("groupid") %>" target="content">Month schedule</a><br />
     <a href="ShowReportsOptions.aspx?groupid=<%= Session("groupid") %>" target="content">Reports</a><br />
     <a href="ReportNotificationSetup.aspx?groupid=<%= Session("groupid") %>" target="content">Report notifications</a></p>
  <p><b>Settings</b><br />
     <a href="Themes.aspx?themeid=1" target="content">Day theme</a><br />
     <a href="Themes.aspx?themeid=2" target="content">Night theme</a><br />
     <a href="AddEditQuickNotes.aspx?TableName=DailyEvent" target="content">Quick notes</a><br />
     <a href="AddEditLookup.aspx?TableName=AccessLevel" target="content">Lookup: access levels</a><br />
     <a href="VersionPopUp.aspx" target="content">Version</a></p>
  <p><b>Administration</b><br />
     <a href="Admin/MiscellaneousConfigs.aspx" target="content">Configuration</a><br />
     <a href="Admin/User.aspx?userid=-1" target="content">Users</a><br />
     <a href="Admin/GroupChoose.aspx" target="content">Groups</a><br />
     <a href="Admin/NewGroup.aspx" target="content">New group</a><br />
     <a href="Admin/RoleSearch.aspx" target="content">Roles</a><br />
     <a href="Admin/TimeSettings.aspx" target="content">Time settings</a><br />
     <a href="Admin/HierarchicalDictionaries.aspx" target="content">Lookup trees</a><br />
     <a href="Admin/CitationStatuteConfig.aspx" target="content">Statutes</a><br />
     <a href="Admin/CompanyListConfig.aspx" target="content">Visitor companies</a><br />
     <a href="Admin/LocationAddressConfig.aspx" target="content">Location addresses</a><br />
     <a href="Admin/MenuItemsConfig.aspx" target="content">Menu items</a><br />
     <a href="Admin/ModuleAuthentication.aspx" target="content">Module authentication</a><br />
     <a href="Admin/ReportingSubModuleNameConfig.aspx" target="content">Report sub-module names</a><br />
     <a href="Admin/ReviewConfiguration.aspx" target="content">Review configuration</a><br />
     <a href="Admin/DatabaseServer.aspx" target="content">Search servers</a><br />
     <a href="Admin/OdbcConfig.aspx" target="content">ODBC</a><br />
     <a href="Admin/DataExport.aspx" target="content">Data export</a><br />
     <a href="Admin/LicenseUsage.aspx" target="content">Licence usage</a><br />
     <a href="Admin/Help.aspx" target="content">Help</a></p>
</td>
<td style="vertical-align:top"><iframe name="content" src="Dashboard.aspx" style="width:100%;height:100%;border:0"></iframe></td>
</tr></table>
</body>
</html>
