<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="spell_checker.aspx.vb" Inherits="JalveZo.SpellChecker" %>
<%@ Register Assembly="RapidSpell.Web" Namespace="Com.Keyoti.RapidSpell" TagPrefix="rs" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Spell Check</title></head>
<body>
<link id="Style1" runat="server" rel="stylesheet" type="text/css" />
<form id="Form1" runat="server">
  <rs:RapidSpellWeb ID="RapidSpellWeb1" runat="server" />
</form>
</body>
</html>
