<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="DigitalMedia.aspx.vb" Inherits="ZalleVio.DigitalMedia" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>DigitalMedia</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Panel ID="MediaInputPanel" runat="server" />
  <asp:Button ID="btnAddFile" runat="server" />
  <jn:ZENMERELTextBox ID="tbTitle" runat="server" />
  <jn:ZENMERELTextBox ID="tbDescription" runat="server" />
  <input type="file" id="filetoinput" runat="server" />
  <div id="div1" runat="server"></div>
  <asp:Button ID="btnSaveImages" runat="server" />
  <asp:Button ID="Button1" runat="server" />
  <asp:Panel ID="MediaPanel" runat="server" />
  <asp:DataList ID="FileListRepeater" runat="server" />
</form>
</body>
</html>
