<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="DigitalImageFiler.aspx.vb" Inherits="ZalleVio.DigitalImageFiler" %>
