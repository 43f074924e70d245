<%@ Page Language="C#" AutoEventWireup="false" Inherits="LANRITRA.基menu3" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <asp:Button ID="ButtonDefault" runat="server" Text="ButtonDefault" style="display:none" />
    <asp:Label ID="Label1" runat="server" />
    <asp:Label ID="Label7" runat="server" />
    <asp:Label ID="Label9" runat="server" />
    <asp:TextBox ID="NENDO" runat="server" />
    <asp:TextBox ID="TCD" runat="server" />
    <asp:TextBox ID="TNM" runat="server" />
    <asp:Label ID="Label10" runat="server" />
    <asp:Label ID="Label12" runat="server" />
    <asp:Label ID="Label2" runat="server" />
    <asp:Label ID="Label14" runat="server" />
    <asp:Label ID="Label16" runat="server" />
    <asp:Label ID="Label15" runat="server" />
    <asp:Button ID="ヘルプ" runat="server" Text="ヘルプ" />
    <asp:Button ID="保険者処理" runat="server" Text="保険者処理" />
    <asp:Button ID="集計保険者選択" runat="server" Text="集計保険者選択" />
    <asp:Button ID="データ入出力" runat="server" Text="データ入出力" />
    <asp:Button ID="様式選択一覧" runat="server" Text="様式選択一覧" />
    <asp:Button ID="進行状況一覧" runat="server" Text="進行状況一覧" />
    <asp:Button ID="終了" runat="server" Text="終了" />
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <asp:UpdatePanel ID="UpdatePanel1" runat="server"><ContentTemplate></ContentTemplate></asp:UpdatePanel>
    <asp:TextBox ID="保険者状況" runat="server" />
    <asp:Label ID="ﾁｪｯｸ日時" runat="server" />
    <asp:Label ID="印刷日時" runat="server" />
    <asp:RadioButton ID="処理1" runat="server" Text="集計処理" GroupName="処理" />
    <asp:RadioButton ID="処理2" runat="server" Text="印刷処理" GroupName="処理" />
    <asp:RadioButton ID="処理3" runat="server" Text="計算式表示" GroupName="処理" />
    <asp:TextBox ID="状況1" runat="server" />
    <asp:TextBox ID="状況2" runat="server" />
    <asp:TextBox ID="状況3" runat="server" />
    <asp:TextBox ID="矢1" runat="server" />
    <asp:TextBox ID="矢2" runat="server" />
    <asp:Button ID="県01" runat="server" Text="県01" />
  </form>
</body>
</html>
