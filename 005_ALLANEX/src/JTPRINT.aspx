<%@ Page Language="C#" AutoEventWireup="false" Inherits="ALLANEX.JTPRINT" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>印刷</title>
<script type="text/javascript">
  // The code registers exec_timer() on every response: after a pause the page posts back
  // (through the hidden ExeBtn) so that the server can hand over the print result.
  function exec_timer() {
    setTimeout(function () { document.getElementById("ExeBtn").click(); }, 2000);
  }
</script>
</head>
<body>
  <form id="form1" runat="server">
    <asp:Label ID="lbMess" runat="server" Text="印刷処理実行中" />
    <asp:TextBox ID="Param" runat="server" />
    <asp:TextBox ID="exeMess" runat="server" />
    <asp:Button ID="ExeBtn" runat="server" Text="ExeBtn" />
  </form>
</body>
</html>
