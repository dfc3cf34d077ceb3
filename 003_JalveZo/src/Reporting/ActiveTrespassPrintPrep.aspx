<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="ActiveTrespassPrintPrep.aspx.vb" Inherits="JalveZo.ActiveTrespassPrintPrep" MasterPageFile="~/ZENMEREL.Master" Title="Active Trespass Print Prep" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<asp:Content ContentPlaceHolderID="ContentMain" runat="server">
  <div><asp:Label ID="lblOptions" runat="server" Text="Options" /></div>
  <div><asp:Label ID="lblGroups" runat="server" Text="Groups" /> <zen:ZENMERELDropDown ID="ddGroups" runat="server" /></div>
  <div><asp:Label ID="lblExportFormat" runat="server" Text="Export Format" /> <asp:RadioButtonList ID="rdlExportFormat" runat="server" RepeatDirection="Horizontal"><asp:ListItem Value="PDF" Selected="True">PDF</asp:ListItem><asp:ListItem Value="HTML">HTML</asp:ListItem><asp:ListItem Value="RTF">RTF</asp:ListItem></asp:RadioButtonList></div>
  <div><asp:Button ID="btnReport" runat="server" Text="Report" /></div>
  <div><asp:Button ID="btnCancel" runat="server" Text="Cancel" /></div>
</asp:Content>

