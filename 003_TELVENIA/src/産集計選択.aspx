<%@ Page Language="C#" AutoEventWireup="false" Inherits="TELVENIA.産集計選択" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <asp:Label ID="TCD" runat="server" />
    <asp:Label ID="TNM" runat="server" />
    <asp:CheckBoxList ID="ADD" runat="server" />
    <asp:Button ID="実行" runat="server" Text="実行" />
  </form>
</body>
</html>
