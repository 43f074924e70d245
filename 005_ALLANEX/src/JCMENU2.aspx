<%@ Page Language="C#" AutoEventWireup="false" Inherits="ALLANEX.JCMENU2" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>実態調査メニュー</title></head>
<body>
  <form id="form1" runat="server">
    <asp:Button ID="ButtonDefault" runat="server" Text="ButtonDefault" style="display:none" OnClientClick="return false;" />
    <asp:Label ID="Label1" runat="server" />
    <asp:TextBox ID="NENDO" runat="server" />
    <asp:Label ID="TCD" runat="server" />
    <asp:TextBox ID="TNAME" runat="server" />
    <asp:Label ID="Label5" runat="server" />
    <asp:Label ID="Label6" runat="server" />
    <asp:TextBox ID="HCD" runat="server" AutoPostBack="true" />
    <asp:TextBox ID="HNAME" runat="server" />
    <asp:Label ID="印刷日時" runat="server" />
    <asp:Label ID="Label10" runat="server" />
    <asp:Label ID="Label11" runat="server" />
    <asp:RadioButton ID="処理1" runat="server" GroupName="処理区分" Text="入力処理" />
    <asp:RadioButton ID="処理2" runat="server" GroupName="処理区分" Text="計算式表示" />
    <asp:Label ID="Label13" runat="server" />
    <asp:Label ID="Label14" runat="server" />
    <asp:Label ID="Label15" runat="server" />
    <asp:CheckBox ID="複保" runat="server" AutoPostBack="true" Text="複数保険者" />
    <asp:Button ID="ヘルプ" runat="server" Text="ヘルプ" />
    <asp:TextBox ID="状況1" runat="server" />
    <asp:Label ID="Label20" runat="server" />
    <asp:Button ID="データ入出力" runat="server" Text="データ入出力" />
    <asp:Button ID="Y01B" runat="server" Text="保険者票" />
    <asp:Label ID="有無Y01B" runat="server" />
    <asp:Button ID="進行状況確認" runat="server" Text="進行状況確認" />
    <asp:TextBox ID="矢01" runat="server" />
    <asp:Button ID="複数保険者設定" runat="server" Text="複数保険者設定" />
    <asp:Button ID="一括処理" runat="server" Text="一括処理" />
    <asp:Button ID="終了" runat="server" Text="終了" />
    <asp:TextBox ID="状況2" runat="server" />
  </form>
</body>
</html>
