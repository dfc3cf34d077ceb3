<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="TrespassLetterPrint.aspx.vb" Inherits="JalveZo.TrespassLetterPrint" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<%@ Register Assembly="DataDynamics.ActiveReports" Namespace="DataDynamics.ActiveReports.Web" TagPrefix="ActiveReportsWeb" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Trespass Letter Print</title><link id="Link1" runat="server" rel="stylesheet" type="text/css" href="" /><link id="Style1" runat="server" rel="stylesheet" type="text/css" href="" /><link id="NavMenu1_Style1" runat="server" rel="stylesheet" type="text/css" href="" /></head>
<body>
<form id="Form1" runat="server">
  <div><asp:Panel ID="inputpanel" runat="server" /></div>
  <table id="TableOptions" runat="server"><tr><td></td></tr></table>
  <div><asp:Image ID="Image2" runat="server" /></div>
  <div><asp:Image ID="Image3" runat="server" /></div>
  <div><asp:Image ID="Image5" runat="server" /></div>
  <div>Radio Button List1 <asp:RadioButtonList ID="RadioButtonList1" runat="server" RepeatDirection="Horizontal"><asp:ListItem Value="True" Selected="True">With letterhead</asp:ListItem><asp:ListItem Value="False">Without letterhead</asp:ListItem></asp:RadioButtonList></div>
  <div>Radio Button List2 <asp:RadioButtonList ID="RadioButtonList2" runat="server" RepeatDirection="Horizontal"><asp:ListItem Value="0" Selected="True">All contacts</asp:ListItem><asp:ListItem Value="1">Selected contact</asp:ListItem><asp:ListItem Value="2">No contact</asp:ListItem></asp:RadioButtonList></div>
  <asp:DataList ID="DataList1" runat="server">
    <ItemTemplate>
      <zen:ZENMERELCheckbox ID="cbIncludeInLetter" runat="server" />
    </ItemTemplate>
  </asp:DataList>
  <div><asp:Button ID="btnPrint" runat="server" Text="Print" /></div>
  <div><asp:Image ID="Image4" runat="server" /></div>
  <div><asp:Image ID="Image6" runat="server" /></div>
  <div><ActiveReportsWeb:WebViewer ID="WebViewer1" runat="server" /></div>
</form>
</body>
</html>

