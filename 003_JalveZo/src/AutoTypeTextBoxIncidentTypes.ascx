<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="AutoTypeTextBoxIncidentTypes.ascx.vb" Inherits="JalveZo.AutoTypeTextBoxIncidentTypes" %>
<asp:Label ID="Label" runat="server" Text="Incident Type" />
<asp:TextBox ID="text1" runat="server" />
<asp:Button ID="Button" runat="server" Text="..." />
