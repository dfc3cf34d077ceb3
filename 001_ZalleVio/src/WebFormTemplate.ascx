<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="WebFormTemplate.ascx.vb" Inherits="ZalleVio.WebFormTemplate" %>
<div class="WebFormTemplate"><a href="MiscellaneousConfigs.aspx">Configuration</a></div>
