<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="DigitalMedia.aspx.vb" Inherits="ZalleVio.DigitalMedia" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Media files</title></head>
<body>
<form id="Form1" runat="server" enctype="multipart/form-data">
  <asp:Panel ID="MediaPanel" runat="server">
    <asp:Panel ID="MediaInputPanel" runat="server">
      <table>
        <tr><td>File</td><td><input type="file" id="filetoinput" runat="server" /></td></tr>
        <tr><td>Title</td><td><jn:ZENMERELTextBox ID="tbTitle" runat="server" /></td></tr>
        <tr><td>Description</td><td><jn:ZENMERELTextBox ID="tbDescription" runat="server" /></td></tr>
      </table>
      <asp:Button ID="btnAddFile" runat="server" Text="Add file" />
      <asp:Button ID="btnSaveImages" runat="server" Text="Save" Visible="false" />
    </asp:Panel>
    <div id="div1" runat="server">
      <asp:DataList ID="FileListRepeater" runat="server">
        <ItemTemplate>
          <a id="lnkImage" runat="server" target="_blank"><img id="imgImage" runat="server" width="80" alt="media" /></a>
          <div id="divTitle" runat="server"></div>
          <div id="divDetail" runat="server"></div>
          <asp:Button ID="btnRemove" runat="server" Text="Remove" />
        </ItemTemplate>
      </asp:DataList>
    </div>
    <asp:Button ID="Button1" runat="server" Text="Close" />
  </asp:Panel>
</form>
</body>
</html>
