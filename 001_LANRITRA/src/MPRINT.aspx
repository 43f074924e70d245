<%@ Page Language="C#" AutoEventWireup="false" Inherits="LANRITRA.KPRINT" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title>
<script type="text/javascript">
  // ERR様 (002's class) opens its error print as MPRINT.aspx?P=ERR2: here that is this part's KPRINT (ERR2).
  // The code registers exec_timer() on every response: after a pause the page posts back
  // (through the hidden ExeBtn) so that the server can hand over the print result.
  function exec_timer() {
    setTimeout(function () { document.getElementById("ExeBtn").click(); }, 2000);
  }
</script>
</head>
<body>
  <form id="form1" runat="server">
    <asp:Label ID="lbMess" runat="server" />
    <asp:TextBox ID="Param" runat="server" />
    <asp:TextBox ID="exeMess" runat="server" />
    <asp:Button ID="ExeBtn" runat="server" Text="ExeBtn" />
  </form>
</body>
</html>
