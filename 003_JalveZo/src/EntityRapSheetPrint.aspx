<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="EntityRapSheetPrint.aspx.vb" Inherits="JalveZo.EntityRapSheetPrint" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<%@ Register Assembly="DataDynamics.ActiveReports" Namespace="DataDynamics.ActiveReports.Web" TagPrefix="ActiveReportsWeb" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Entity Rap Sheet Print</title></head>
<body>
<form id="Form1" runat="server">
  <div id="Style1" runat="server"></div>
  <div id="Link1" runat="server"></div>
  <table id="tblmain" runat="server"><tr><td></td></tr></table>
  <div><img id="Img1" runat="server" alt="" /></div>
  <table><tr><td id="TD1" runat="server"></td></tr></table>
  <div><asp:Label ID="lblCompanyName" runat="server" /></div>
  <table><tr><td id="TD2" runat="server"></td></tr></table>
  <div><asp:Image ID="Image2" runat="server" /></div>
  <div><asp:Image ID="Image3" runat="server" /></div>
  <div><asp:Image ID="Image5" runat="server" /></div>
  <div><asp:Label ID="Label1" runat="server" /></div>
  <div><zen:ZENMERELCheckbox ID="ZENMERELCheckbox1" runat="server" Text="ZENMERELCheckbox1" /></div>
  <div><zen:ZENMERELCheckbox ID="ZENMERELCheckbox2" runat="server" Text="ZENMERELCheckbox2" /></div>
  <div>Radio Button List1 <asp:RadioButtonList ID="RadioButtonList1" runat="server" RepeatDirection="Horizontal"><asp:ListItem Value="pdf" Selected="True">PDF</asp:ListItem><asp:ListItem Value="html">HTML</asp:ListItem><asp:ListItem Value="screen">Screen</asp:ListItem></asp:RadioButtonList></div>
  <div><asp:Button ID="btnPrint" runat="server" Text="Print" /></div>
  <div><asp:Image ID="Image4" runat="server" /></div>
  <div><asp:Image ID="Image6" runat="server" /></div>
  <div><ActiveReportsWeb:WebViewer ID="WebViewer1" runat="server" /></div>
</form>
</body>
</html>

