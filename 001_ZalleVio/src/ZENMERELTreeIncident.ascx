<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="ZENMERELTreeIncident.ascx.vb" Inherits="ZalleVio.ZENMERELTreeIncident" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<rad:RadAjaxPanel ID="Radajaxpanel3" runat="server" LoadingPanelID="LoadingPanel1">
  <asp:Label ID="lblHeader" runat="server" />
  <asp:Label ID="lblLocation" runat="server" />
  <asp:TextBox ID="tbLocation" runat="server" style="display:none" />
  <asp:RequiredFieldValidator ID="RFV1" runat="server" ControlToValidate="tbLocation" ErrorMessage="A value is required." Text="*" />
  <asp:TextBox ID="TextBox1" runat="server" ToolTip="Quick code" />
  <asp:ImageButton ID="ImageButton1" runat="server" AlternateText="Pick" />
  <asp:Image ID="Image1" runat="server" Visible="false" />
</rad:RadAjaxPanel>
<div id="Div1" runat="server" style="position:absolute;z-index:10;background-color:white;border:1px solid gray">
  <rad:RadAjaxPanel ID="RadAjaxPanel1" runat="server">
    <rad:RadTreeView ID="RadTreeView1" runat="server"><NodeTemplate><asp:Label ID="Label2" runat="server" /> <asp:Label ID="Label3" runat="server" /></NodeTemplate></rad:RadTreeView>
  </rad:RadAjaxPanel>
</div>
<rad:AjaxLoadingPanel ID="LoadingPanel1" runat="server" />
<script type="text/javascript">
function <%= ClientID %>_HideDropDown() { document.getElementById('<%= Div1.ClientID %>').style.visibility = 'hidden'; return false; }
function <%= ClientID %>_OnImageMouseClick() {
  var d = document.getElementById('<%= Div1.ClientID %>');
  d.style.visibility = (d.style.visibility.toLowerCase() == 'hidden') ? 'visible' : 'hidden';
}
function <%= ClientID %>_OnImageButtonKeyPress() {
  var e = window.event;
  if (e && (e.keyCode == 13 || e.keyCode == 32)) <%= ClientID %>_OnImageMouseClick();
}
function <%= ClientID %>_GetClientSideNodeTextAndValue(node) {
  <%= ClientID %>_HideDropDown();
  window['<%= Radajaxpanel3.ClientID %>'].AjaxRequest(node.Value);
}
function <%= ClientID %>_onEnter() {
  var e = window.event;
  if (!e || e.keyCode != 13) return true;
  if (e.type == 'keydown') window['<%= Radajaxpanel3.ClientID %>'].AjaxRequest('<*|QC|*>' + document.getElementById('<%= TextBox1.ClientID %>').value);
  return false;
}
<%= If(IsTreeCallBack, "", ClientID & "_HideDropDown();") %>
</script>
