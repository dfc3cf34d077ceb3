<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="AutoTypeTextBoxLocation.ascx.vb" Inherits="JalveZo.AutoTypeTextBoxLocation" %>
<asp:Label ID="Label" runat="server" Text="Location" />
<asp:TextBox ID="value" runat="server" />
<asp:TextBox ID="text1" runat="server" />
<asp:Button ID="Button" runat="server" Text="..." />
<asp:RequiredFieldValidator ID="RF1" runat="server" ControlToValidate="text1" ErrorMessage="*" />
