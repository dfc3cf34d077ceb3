<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="Banner.ascx.vb" Inherits="ZalleVio.Banner" %>

