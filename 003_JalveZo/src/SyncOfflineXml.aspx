<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="SyncOfflineXml.aspx.vb" Inherits="JalveZo.SyncOfflineXml" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Sync Offline Xml</title></head>
<body>
<form id="form1" runat="server">

</form>
</body>
</html>

