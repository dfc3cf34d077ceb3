<%@ Page Language="vb" MasterPageFile="~/ZENMEREL.Master" AutoEventWireup="false" CodeBehind="DailyEventSingleAdded.aspx.vb" Inherits="JalveZo.DailyEventSingleAdded" Title="Daily Event Add" %>

<asp:Content ContentPlaceHolderID="ContentHead" runat="server">
</asp:Content>
<asp:Content ContentPlaceHolderID="ContentMain" runat="server">
    <div>

        <p class="DayText12">
        <br />
        You have entered a SINGLE entry for an event that happened over the last 24 hour shift.
        </p>
        </div>
        <br />
        <br />
        <br />
        <div align="center">
        <asp:Button ID="btnYes" runat="server" CssClass="DayText12" Width="60" Text="Yes" AccessKey="Y" />
         <asp:Button ID="btnNo" runat="server" CssClass="DayText12" Width="60" Text="No" AccessKey="N" />
  
        </div>
 
</asp:Content>
