<%@ Page Language="C#" AutoEventWireup="false" Inherits="ELNORIX.MPRINT" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <asp:Label ID="lbMess" runat="server" />
    <asp:TextBox ID="Param" runat="server" />
    <asp:TextBox ID="exeMess" runat="server" />
    <asp:Button ID="ExeBtn" runat="server" Text="ExeBtn" />
  </form>
</body>
</html>
