<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="EntitySearchReview.aspx.vb" Inherits="JalveZo.EntitySearchReview" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Entity Search Review</title></head>
<body>
<form id="form1" runat="server">

</form>
</body>
</html>

