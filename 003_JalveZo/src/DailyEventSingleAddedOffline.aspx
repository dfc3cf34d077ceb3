<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="DailyEventSingleAddedOffline.aspx.vb" Inherits="JalveZo.DailyEventSingleAddedOffline" MasterPageFile="~/MasterPageModuleOffline.Master" Title="Daily Event Single Added Offline" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">

</asp:Content>

