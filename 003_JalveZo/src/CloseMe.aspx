<%@ Page Language="vb" AutoEventWireup="false" %>
<!DOCTYPE html>
<html>
<head><title>Close</title></head>
<body>
<script type="text/javascript">
  if (location.search.indexOf('refreshp=y') >= 0 && window.opener && !window.opener.closed) { window.opener.location.reload(); }
  window.close();
</script>
</body>
</html>
