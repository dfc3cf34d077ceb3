<%@ Page Language="vb" MasterPageFile="~/MasterPageBlank.Master" AutoEventWireup="false" CodeBehind="TaskNotes.aspx.vb" Inherits="JalveZo.TaskNotes" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="cc1" %>
<asp:Content ContentPlaceHolderID="ContentMain" runat="server">
  <p><asp:Label ID="lblNotes" runat="server" Text="Notes" /></p>
  <cc1:ZENMERELTextBox ID="tbNotes" runat="server" TextMode="MultiLine" />
  <p><asp:Button ID="btnSave" runat="server" Text="Save" /> <asp:Button ID="btnCancel" runat="server" Text="Cancel" /></p>
</asp:Content>
