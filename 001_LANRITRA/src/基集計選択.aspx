<%@ Page Language="C#" AutoEventWireup="false" Inherits="LANRITRA.基集計選択" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <asp:Label ID="TCD" runat="server" />
    <asp:Label ID="TNM" runat="server" />
    <asp:CheckBoxList ID="ADD" runat="server" />
    <asp:Button ID="全選択" runat="server" Text="全選択" />
    <asp:Button ID="選択解除" runat="server" Text="選択解除" />
    <asp:Button ID="実行" runat="server" Text="実行" />
  </form>
</body>
</html>
