<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="WebFormTemplate.ascx.vb" Inherits="ZalleVio.WebFormTemplate" %>

