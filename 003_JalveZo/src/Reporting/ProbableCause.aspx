<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="ProbableCause.aspx.vb" Inherits="JalveZo.ProbableCause" MasterPageFile="~/MasterPageReport.Master" Title="Probable Cause" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<%@ Register Assembly="RapidSpell.Web" Namespace="Com.Keyoti.RapidSpell" TagPrefix="RapidSpellWeb" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
  <div><asp:Panel ID="NarrativePanel" runat="server" /></div>
  <div><asp:Label ID="lblTime" runat="server" Text="Time" /></div>
  <div>Narrative Field <zen:ZENMERELTextBox ID="tbNarrativeField" runat="server" /></div>
  <div><asp:Panel ID="NarrativeEditPanel" runat="server" /></div>
  <div><asp:Label ID="Label1" runat="server" /></div>
  <div>Narrative Edit Box <zen:ZENMERELTextBox ID="tbNarrativeEditBox" runat="server" /></div>
  <div>Narrative Original <zen:ZENMERELTextBox ID="tbNarrativeOriginal" runat="server" /></div>
  <div><RapidSpellWeb:RapidSpellWebLauncher ID="RapidSpellWebLauncher1" runat="server" /></div>
</asp:Content>

