<%@ Page Language="C#" AutoEventWireup="false" Inherits="ALLANEX.About" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
  </form>
</body>
</html>
