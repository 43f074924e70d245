<%@ Page Language="C#" AutoEventWireup="false" Inherits="LANRITRA.基01画" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <asp:Button ID="ButtonDefault" runat="server" Text="ButtonDefault" style="display:none" />
    <asp:TextBox ID="H011" runat="server" />
    <asp:TextBox ID="H012A" runat="server" />
    <asp:TextBox ID="H013" runat="server" />
    <asp:TextBox ID="H017" runat="server" />
    <asp:TextBox ID="H018" runat="server" />
    <asp:TextBox ID="H019" runat="server" />
    <asp:TextBox ID="H020" runat="server" />
    <asp:TextBox ID="H021" runat="server" />
    <asp:TextBox ID="H031" runat="server" />
    <asp:TextBox ID="H032" runat="server" />
    <asp:Label ID="記入例1" runat="server" />
    <asp:Label ID="記入例2" runat="server" />
    <asp:Label ID="Label1" runat="server" />
    <asp:Label ID="Label4" runat="server" />
    <asp:Label ID="Label5" runat="server" />
    <asp:Label ID="Label6" runat="server" />
    <asp:Label ID="Label7" runat="server" />
    <asp:Label ID="Label10" runat="server" />
    <asp:Label ID="K0013MK" runat="server" />
    <asp:Label ID="Label14" runat="server" />
    <asp:Label ID="Label16" runat="server" />
    <asp:Label ID="Label17" runat="server" />
    <asp:Label ID="Label19" runat="server" />
    <asp:Label ID="Label21" runat="server" />
    <asp:Label ID="Label22" runat="server" />
    <asp:Label ID="Label24" runat="server" />
    <asp:Label ID="Label25" runat="server" />
    <asp:Label ID="Label27" runat="server" />
    <asp:Label ID="Label28" runat="server" />
    <asp:Label ID="見出し" runat="server" />
    <asp:Label ID="見出し2" runat="server" />
    <asp:Label ID="Label36" runat="server" />
    <asp:Label ID="Label37" runat="server" />
    <asp:Label ID="Label38" runat="server" />
    <asp:Label ID="Label40" runat="server" />
    <asp:Label ID="Label41" runat="server" />
    <asp:Label ID="Label42" runat="server" />
    <asp:Label ID="Label43" runat="server" />
    <asp:Label ID="Label45" runat="server" />
    <asp:Label ID="Label46" runat="server" />
    <asp:Label ID="都道府県番号" runat="server" />
    <asp:Label ID="都道府県名" runat="server" />
    <asp:Label ID="保険者番号" runat="server" />
    <asp:Label ID="保険者名" runat="server" />
    <asp:Label ID="省令8条" runat="server" />
    <asp:Label ID="Label52" runat="server" />
    <asp:Label ID="Label53" runat="server" />
    <asp:Label ID="Label54" runat="server" />
    <asp:Label ID="Label55" runat="server" />
    <asp:Label ID="Label56" runat="server" />
    <asp:Button ID="登録ボタン" runat="server" Text="登録ボタン" />
    <asp:Button ID="ﾁｪｯｸボタン" runat="server" Text="ﾁｪｯｸボタン" />
    <asp:Button ID="仕様ボタン" runat="server" Text="仕様ボタン" />
    <asp:Button ID="戻るボタン" runat="server" Text="戻るボタン" />
  </form>
</body>
</html>
