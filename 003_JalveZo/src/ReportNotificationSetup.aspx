<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="ReportNotificationSetup.aspx.vb" Inherits="JalveZo.ReportNotificationSetup" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Report Notification Setup</title></head>
<body>
<form id="form1" runat="server">
  <div><rad:RadTreeView ID="RadTreeView2" runat="server" /></div>
  <div><asp:Button ID="btnAddIncidents" runat="server" Text="Add Incidents" /></div>
  <div><asp:Button ID="btnDeleteIncidents" runat="server" Text="Delete Incidents" /></div>
  <asp:GridView ID="gvIncidents" runat="server" AutoGenerateColumns="false" DataKeyNames="pk_IncidentType">
    <Columns><asp:TemplateField><ItemTemplate><asp:CheckBox ID="chkIncident" runat="server" /></ItemTemplate></asp:TemplateField><asp:BoundField DataField="IncidentType" HeaderText="Incident type" /></Columns>
  </asp:GridView>
  <div><asp:Label ID="lblNoteMessage" runat="server" Text="Note Message" /></div>
  <div><asp:Label ID="lblCondition" runat="server" Text="Condition" /></div>
  <div><asp:HiddenField ID="hdnNodeValue" runat="server" /></div>
  <script type="text/javascript">
    // The incident clicked in the tree (RadTreeView2's AfterClientClick), which Add Incidents adds.
    function GetClientSelectedNodeValue(node) {
      document.getElementById('<%= hdnNodeValue.ClientID %>').value = node.Value;
    }
  </script>
  <div><asp:Label ID="lblDays" runat="server" Text="Days" /> <asp:DropDownList ID="ddConditions" runat="server" /></div>
  <div>Days <zen:ZENMERELTextBox ID="txtDays" runat="server" /></div>
  <div><asp:Label ID="lblNotificationType" runat="server" Text="Notification Type" /></div>
  <div><asp:Label ID="lblEmail" runat="server" /></div>
  <div>Notification Type <asp:DropDownList ID="ddNotificationType" runat="server" /></div>
  <div>Users <asp:ListBox ID="lbUsers" runat="server" /></div>
  <div>Emails <zen:ZENMERELTextBox ID="txtEmails" runat="server" /></div>
  <div><asp:Button ID="btnSave" runat="server" /></div>
  <div><asp:Button ID="btnCancel" runat="server" Text="Cancel" /></div>
  <div><asp:Label ID="lblErrorMsg" runat="server" Text="Error Msg" /></div>
  <asp:GridView ID="gvMailNotification" runat="server" DataKeyNames="pk_IncidentSetup">
    <Columns><asp:TemplateField><ItemTemplate><asp:ImageButton ID="btnEdit" runat="server" AlternateText="Edit" OnClick="btnEdit_Click" /> <asp:ImageButton ID="btnDelete" runat="server" AlternateText="Delete" OnClick="btnDelete_Click" /></ItemTemplate></asp:TemplateField></Columns>
  </asp:GridView>
  <div><asp:HiddenField ID="hfRulePkID" runat="server" /></div>
</form>
</body>
</html>

