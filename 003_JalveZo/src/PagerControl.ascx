<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="PagerControl.ascx.vb" Inherits="JalveZo.PagerControl" %>
<asp:DataList ID="dlstPaging" runat="server" RepeatDirection="Horizontal">
  <ItemTemplate><asp:LinkButton ID="lnkPageNos" runat="server" CommandArgument='<%# Container.DataItem %>' Text='<%# Container.DataItem %>' /></ItemTemplate>
</asp:DataList>
