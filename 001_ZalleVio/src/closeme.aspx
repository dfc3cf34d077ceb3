<%@ Page Language="vb" %>
<!DOCTYPE html>
<html>
<head><title>Close</title></head>
<body>
<%-- DigitalMedia's Close (refreshp=y): refreshes the page that opened this window and closes it. --%>
<script type="text/javascript">
if (window.opener && !window.opener.closed) window.opener.location.reload();
window.close();
</script>
</body>
</html>
