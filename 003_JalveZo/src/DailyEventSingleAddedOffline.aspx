<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="DailyEventSingleAddedOffline.aspx.vb" Inherits="JalveZo.DailyEventSingleAddedOffline" MasterPageFile="~/MasterPageModuleOffline.Master" Title="Daily Event Single Added Offline" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
  <div>
    <p class="DayText12">
    <br />
    You have entered a SINGLE entry for an event that happened over the last 24 hour shift.
    </p>
  </div>
  <br />
  <div align="center">
    <input type="button" id="btnYes" class="DayText12" style="width:60px" value="Yes" accesskey="Y" onclick="CanNavigate('DailyEventSingle.htm');" />
    <input type="button" id="btnNo" class="DayText12" style="width:60px" value="No" accesskey="N" onclick="window.close();" />
  </div>
</asp:Content>
