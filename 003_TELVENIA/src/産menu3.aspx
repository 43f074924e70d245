<%@ Page Language="C#" AutoEventWireup="false" Inherits="TELVENIA.産menu3" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <asp:TextBox ID="NENDO" runat="server" ReadOnly="true" />
    <asp:TextBox ID="TCD" runat="server" ReadOnly="true" />
    <asp:TextBox ID="TNM" runat="server" ReadOnly="true" />
    <div>
      <asp:DropDownList ID="HCD" runat="server" />
      <asp:Button ID="保険者処理" runat="server" Text="保険者処理" />
    </div>
    <asp:Button ID="集計保険者選択" runat="server" Text="集計保険者選択" />
    <asp:Button ID="データ入出力" runat="server" Text="データ入出力" />
    <asp:Button ID="終了" runat="server" Text="終了" />
    <div>
      <asp:RadioButton ID="処理1" runat="server" Text="集計処理" GroupName="処理" />
      <asp:RadioButton ID="処理2" runat="server" Text="印刷処理" GroupName="処理" />
      <asp:Button ID="県01" runat="server" Text="繰入金額集計表" />
    </div>
  </form>
</body>
</html>
