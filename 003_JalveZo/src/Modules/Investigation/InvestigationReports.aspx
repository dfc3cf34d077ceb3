<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="InvestigationReports.aspx.vb" Inherits="JalveZo.InvestigationReports" MasterPageFile="~/ZENMEREL.Master" Title="Investigation Reports" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<asp:Content ContentPlaceHolderID="ContentMain" runat="server">
  <div><asp:Label ID="lblSelectReport" runat="server" Text="Select Report" /></div>
  <div><asp:CheckBox ID="chkGroupIndependent" runat="server" Text="Group Independent" /></div>
  <div>Rdbtn Reports <asp:RadioButtonList ID="rdbtnReports" runat="server" RepeatDirection="Horizontal"><asp:ListItem Value="open" Selected="True">All open investigations</asp:ListItem><asp:ListItem Value="type">Investigation types</asp:ListItem><asp:ListItem Value="officer">Officer caseload</asp:ListItem></asp:RadioButtonList></div>
  <table><tr id="trOfficer" runat="server"><td>Officer <zen:ZENMERELDropDown ID="ddOfficer" runat="server" /></td></tr></table>
  <div><asp:Button ID="btnGetReport" runat="server" Text="Get Report" /></div>
  <script type="text/javascript">
    // rdbtnReports' onclick: the officer row shows for the officer caseload only.
    function OnChange() {
      document.getElementById('<%= trOfficer.ClientID %>').style.display = document.getElementById('<%= rdbtnReports.ClientID %>_2').checked ? '' : 'none';
    }
  </script>
</asp:Content>

