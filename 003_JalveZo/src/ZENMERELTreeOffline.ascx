<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="ZENMERELTreeOffline.ascx.vb" Inherits="JalveZo.ZENMERELTreeOffline" %>
<%@ Register Assembly="ComponentArt.Web.UI" Namespace="ComponentArt.Web.UI" TagPrefix="ca" %>
<input type="hidden" id="hdnTreeXML" runat="server" />
<asp:Label ID="lblHeader" runat="server" />
<asp:Label ID="QuickCodeLabel" runat="server" Text="Quick code" /> <asp:TextBox ID="tbLocation" runat="server" />
<asp:TextBox ID="TextBox1" runat="server" style="display:none" />
<asp:Label ID="lblLocation" runat="server" />
<asp:ImageButton ID="ImageButton1" runat="server" AlternateText="..." />
<asp:RequiredFieldValidator ID="RFV1" runat="server" ControlToValidate="tbLocation" ErrorMessage="*" Visible="false" />
<div id="Div1" runat="server">
  <ca:TreeView ID="TreeView1" runat="server">
    <ClientTemplates>
      <ca:ClientTemplate ID="AdminNodeTemplate" runat="server">## DataItem.Text ##</ca:ClientTemplate>
      <ca:ClientTemplate ID="AdminNodeClientEdit" runat="server">## DataItem.Text ##</ca:ClientTemplate>
    </ClientTemplates>
  </ca:TreeView>
</div>
