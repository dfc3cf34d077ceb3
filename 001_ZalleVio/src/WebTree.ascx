<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="WebTree.ascx.vb" Inherits="ZalleVio.WebTree" %>
  <asp:Image ID="Image1" runat="server" />
  <asp:TextBox ID="TextBox1" runat="server" />
  <asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="TextBox1" ErrorMessage="A value is required." Text="*" />
  <input type="text" id="tbSelectedNodeID2" runat="server" />
  <div id="Div1" runat="server"></div>
  <asp:ImageButton ID="ImageButton1" runat="server" />
  <div id="IFrame" runat="server"></div>
