<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="ZENMERELTreeDropDown2.ascx.vb" Inherits="ZalleVio.ZENMERELTreeDropDown" %>
<%@ Register Assembly="ComponentArt.Web.UI" Namespace="ComponentArt.Web.UI" TagPrefix="ca" %>
  <ca:TreeView ID="TreeView1" runat="server" />
  <div id="Div1" runat="server"></div>
  <asp:ImageButton ID="ImageButton1" runat="server" />
  <asp:TextBox ID="TextBox1" runat="server" />
  <asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="TextBox1" ErrorMessage="A value is required." Text="*" />
  <asp:Image ID="Image1" runat="server" />
  <input type="text" id="tbSelectedNodeID2" runat="server" />
