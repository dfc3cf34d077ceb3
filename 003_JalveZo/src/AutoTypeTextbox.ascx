<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="AutoTypeTextbox.ascx.vb" Inherits="JalveZo.AutoTypeTextbox" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="cc1" %>
<script type="text/javascript" src="<%= ResolveUrl("~/Javascript/RadWindow.js") %>"></script>
<asp:Label ID="Label" runat="server" />
<asp:TextBox ID="value" runat="server" />
<asp:TextBox ID="text" runat="server" />
<asp:Button ID="button" runat="server" Text="..." />
<asp:RequiredFieldValidator ID="RF1" runat="server" ControlToValidate="text" ErrorMessage="*" />
<asp:Label ID="FineAmountLabel" runat="server" Text="Fine Amount" /> <cc1:ZENMERELTextBox ID="tbFineAmount" runat="server" />
<script type="text/javascript">
function <%= Me.ClientID %>_OnClientClose(dialog, picked) {
    if (picked == null) return;
    document.getElementById('<%= value.ClientID %>').value = picked[0];
    document.getElementById('<%= text.ClientID %>').value = picked[1];
}
</script>
