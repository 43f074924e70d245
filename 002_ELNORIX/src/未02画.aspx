<%@ Page Language="C#" AutoEventWireup="false" Inherits="ELNORIX.未02画" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <asp:Button ID="ButtonDefault" runat="server" Text="ButtonDefault" style="display:none" />
    <asp:Label ID="Label1" runat="server" />
    <asp:Label ID="記入例1" runat="server" />
    <asp:Label ID="記入例2" runat="server" />
    <asp:TextBox ID="M011" runat="server" />
    <asp:TextBox ID="M012" runat="server" />
    <asp:Label ID="Label4" runat="server" />
    <asp:Label ID="Label5" runat="server" />
    <asp:Label ID="Label6" runat="server" />
    <asp:Label ID="Label7" runat="server" />
    <asp:TextBox ID="M013" runat="server" />
    <asp:Label ID="Label10" runat="server" />
    <asp:Label ID="M0013MK" runat="server" />
    <asp:Label ID="Label12" runat="server" />
    <asp:Label ID="Label13" runat="server" />
    <asp:TextBox ID="M017" runat="server" />
    <asp:Label ID="Label15" runat="server" />
    <asp:Label ID="Label16" runat="server" />
    <asp:TextBox ID="M018" runat="server" />
    <asp:Label ID="Label18" runat="server" />
    <asp:Label ID="Label19" runat="server" />
    <asp:TextBox ID="M019" runat="server" />
    <asp:Label ID="Label21" runat="server" />
    <asp:Label ID="Label22" runat="server" />
    <asp:TextBox ID="M020" runat="server" />
    <asp:Label ID="Label24" runat="server" />
    <asp:Label ID="Label25" runat="server" />
    <asp:TextBox ID="M021" runat="server" />
    <asp:Label ID="見出し" runat="server" />
    <asp:Label ID="Label30" runat="server" />
    <asp:Label ID="年度" runat="server" />
    <asp:Label ID="Label32" runat="server" />
    <asp:Label ID="Label33" runat="server" />
    <asp:Label ID="Label34" runat="server" />
    <asp:Label ID="Label35" runat="server" />
    <asp:TextBox ID="M031" runat="server" />
    <asp:Label ID="Label37" runat="server" />
    <asp:Label ID="Label38" runat="server" />
    <asp:Label ID="Label39" runat="server" />
    <asp:Label ID="Label40" runat="server" />
    <asp:TextBox ID="M032" runat="server" />
    <asp:Label ID="Label42" runat="server" />
    <asp:Label ID="Label43" runat="server" />
    <asp:TextBox ID="都道府県番号" runat="server" />
    <asp:TextBox ID="都道府県名" runat="server" />
    <asp:TextBox ID="保険者番号" runat="server" />
    <asp:TextBox ID="保険者名" runat="server" />
    <asp:TextBox ID="省令8条" runat="server" />
    <asp:Label ID="Label49" runat="server" />
    <asp:Label ID="Label50" runat="server" />
    <asp:Label ID="Label51" runat="server" />
    <asp:Label ID="Label52" runat="server" />
    <asp:Label ID="Label53" runat="server" />
    <asp:Button ID="登録ボタン" runat="server" Text="登録ボタン" />
    <asp:Button ID="ﾁｪｯｸボタン" runat="server" Text="ﾁｪｯｸボタン" />
    <asp:Button ID="仕様ボタン" runat="server" Text="仕様ボタン" />
    <asp:Button ID="戻るボタン" runat="server" Text="戻るボタン" />
  </form>
</body>
</html>
