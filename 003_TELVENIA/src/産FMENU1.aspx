<%@ Page Language="C#" AutoEventWireup="false" Inherits="TELVENIA.産FMENU1" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <asp:Label ID="年度" runat="server" />
    <asp:Label ID="TCD" runat="server" />
    <asp:TextBox ID="TNAME" runat="server" />
    <asp:Label ID="HCD" runat="server" />
    <asp:TextBox ID="HNAME" runat="server" />
    <asp:FileUpload ID="FileUp市" runat="server" />
    <asp:Button ID="市町村読込実行" runat="server" Text="読込" />
    <asp:Button ID="終了" runat="server" Text="終了" />
    <asp:HiddenField ID="MSG_STR" runat="server" />
  </form>
</body>
</html>
