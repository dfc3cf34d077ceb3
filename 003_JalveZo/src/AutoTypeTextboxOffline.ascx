<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="AutoTypeTextboxOffline.ascx.vb" Inherits="JalveZo.AutoTypeTextboxOffline" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="cc1" %>
<asp:Label ID="Label1" runat="server" />
<asp:TextBox ID="value" runat="server" style="display:none" />
<asp:TextBox ID="text" runat="server" />
<asp:ImageButton ID="btnOpenTree" runat="server" AlternateText="..." />
<asp:RequiredFieldValidator ID="RF1" runat="server" ControlToValidate="text" ErrorMessage="*" Enabled="false" Visible="false" />
<div id="divSearchResult" runat="server"></div>
<asp:Label ID="Label5" runat="server" /> <cc1:ZENMERELTextBox ID="tbFineAmount" runat="server" />
<div id="Div1" runat="server"><asp:Label ID="Label2" runat="server" /> <asp:Label ID="Label3" runat="server" /> <asp:Label ID="Label4" runat="server" /></div>
