<%@ Page Language="C#" AutoEventWireup="false" Inherits="TELVENIA.産menu1" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <asp:TextBox ID="NENDO" runat="server" />
    <asp:TextBox ID="TCD" runat="server" />
    <asp:TextBox ID="TNM" runat="server" />
    <asp:TextBox ID="HCD" runat="server" />
    <asp:TextBox ID="HNM" runat="server" />
    <asp:Label ID="ﾁｪｯｸ日時" runat="server" />
    <asp:Label ID="印刷日時" runat="server" />
    <asp:RadioButton ID="処理2" runat="server" Text="入力処理" GroupName="処理" />
    <asp:RadioButton ID="処理4" runat="server" Text="印刷処理" GroupName="処理" />
    <asp:RadioButton ID="処理5" runat="server" Text="ＣＳＶ出力" GroupName="処理" />
    <asp:Button ID="様繰入" runat="server" Text="繰入金額算出基礎表" />
    <asp:Button ID="様02" runat="server" Text="様式第２" />
    <asp:Button ID="様07" runat="server" Text="様式第７" />
    <asp:Label ID="有無繰入" runat="server" />
    <asp:Label ID="有無Y02" runat="server" />
    <asp:Label ID="有無Y07" runat="server" />
    <asp:Button ID="データ入出力" runat="server" Text="データ入出力" />
    <asp:Button ID="終了" runat="server" Text="終了" />
  </form>
</body>
</html>
