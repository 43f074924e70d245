<%@ Page Language="C#" AutoEventWireup="false" Inherits="ELNORIX.未様選画" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <asp:Label ID="見出し" runat="server" />
    <asp:Label ID="年度" runat="server" />
    <asp:TextBox ID="都道府県番号" runat="server" />
    <asp:TextBox ID="都道府県名" runat="server" />
    <asp:TextBox ID="保険者番号" runat="server" />
    <asp:TextBox ID="保険者名" runat="server" />
    <div><asp:CheckBox ID="SEL01" runat="server" AutoPostBack="true" Text="繰入金額算出基礎表" />
    <asp:TextBox ID="選択01" runat="server" /></div>
    <div><asp:CheckBox ID="SEL02" runat="server" AutoPostBack="true" Text="様式第２" />
    <asp:TextBox ID="選択02" runat="server" /></div>
    <div><asp:CheckBox ID="SEL03" runat="server" AutoPostBack="true" Text="様式第７" />
    <asp:TextBox ID="選択03" runat="server" /></div>
    <asp:Label ID="様式合計" runat="server" />
    <asp:Label ID="最終様式" runat="server" />
    <asp:Button ID="全様式選択ボタン" runat="server" Text="全様式選択ボタン" />
    <asp:Button ID="全様式解除ボタン" runat="server" Text="全様式解除ボタン" />
    <asp:Button ID="実行ボタン" runat="server" Text="実行ボタン" />
    <asp:Button ID="キャンセルボタン" runat="server" Text="キャンセルボタン" />
  </form>
</body>
</html>
