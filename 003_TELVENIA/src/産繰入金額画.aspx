<%@ Page Language="C#" AutoEventWireup="false" Inherits="TELVENIA.産繰入金額画" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <asp:Button ID="ButtonDefault" runat="server" style="display:none" />
    <asp:Label ID="見出し" runat="server" />
    <asp:Label ID="年度" runat="server" />
    <asp:Label ID="Label3" runat="server" />
    <asp:Label ID="Label4" runat="server" />
    <asp:Label ID="Label5" runat="server" />
    <asp:Label ID="Label6" runat="server" />
    <asp:Label ID="Label7" runat="server" />
    <asp:Label ID="Label8" runat="server" />
    <asp:Label ID="Label9" runat="server" />
    <asp:Label ID="Label10" runat="server" />
    <asp:Label ID="Label11" runat="server" />
    <asp:Label ID="Label12" runat="server" />
    <asp:Label ID="Label13" runat="server" />
    <asp:Label ID="Label14" runat="server" />
    <asp:Label ID="Label15" runat="server" />
    <asp:Label ID="Label16" runat="server" />
    <asp:Label ID="Label17" runat="server" />
    <asp:Label ID="Label18" runat="server" />
    <asp:Label ID="Label19" runat="server" />
    <asp:Label ID="Label20" runat="server" />
    <asp:Label ID="Label21" runat="server" />
    <asp:Label ID="Label22" runat="server" />
    <asp:Label ID="Label23" runat="server" />
    <asp:Label ID="Label24" runat="server" />
    <asp:Label ID="Label25" runat="server" />
    <asp:Label ID="Label26" runat="server" />
    <asp:Label ID="Label27" runat="server" />
    <asp:Label ID="Label28" runat="server" />
    <asp:Label ID="Label29" runat="server" />
    <asp:Label ID="Label30" runat="server" />
    <asp:Label ID="Label31" runat="server" />
    <asp:Label ID="Label33" runat="server" />
    <asp:Label ID="Label35" runat="server" />
    <asp:Label ID="Label37" runat="server" />
    <asp:Label ID="Label38" runat="server" />
    <asp:Label ID="Label39" runat="server" />
    <asp:Label ID="Label40" runat="server" />
    <asp:Label ID="Label41" runat="server" />
    <asp:Label ID="Label42" runat="server" />
    <asp:Label ID="Label43" runat="server" />
    <asp:Label ID="Label44" runat="server" />
    <asp:TextBox ID="S011" runat="server" />
    <asp:TextBox ID="S012" runat="server" />
    <asp:TextBox ID="S014" runat="server" />
    <asp:TextBox ID="S015" runat="server" />
    <asp:TextBox ID="S017" runat="server" />
    <asp:TextBox ID="S018" runat="server" />
    <asp:Label ID="Label51" runat="server" />
    <asp:Label ID="Label52" runat="server" />
    <asp:Label ID="Label53" runat="server" />
    <asp:Label ID="Label54" runat="server" />
    <asp:Label ID="Label55" runat="server" />
    <asp:Label ID="Label56" runat="server" />
    <asp:Label ID="Label57" runat="server" />
    <asp:TextBox ID="S021" runat="server" />
    <asp:TextBox ID="S022" runat="server" />
    <asp:TextBox ID="S024" runat="server" />
    <asp:TextBox ID="S025" runat="server" />
    <asp:TextBox ID="S027" runat="server" />
    <asp:TextBox ID="S028" runat="server" />
    <asp:Label ID="Label64" runat="server" />
    <asp:Label ID="Label65" runat="server" />
    <asp:Label ID="Label66" runat="server" />
    <asp:Label ID="Label67" runat="server" />
    <asp:Label ID="Label68" runat="server" />
    <asp:Label ID="Label69" runat="server" />
    <asp:Label ID="Label70" runat="server" />
    <asp:Label ID="Label71" runat="server" />
    <asp:Label ID="Label72" runat="server" />
    <asp:Label ID="Label73" runat="server" />
    <asp:Label ID="Label74" runat="server" />
    <asp:TextBox ID="S031" runat="server" />
    <asp:TextBox ID="S032" runat="server" />
    <asp:TextBox ID="S033" runat="server" />
    <asp:TextBox ID="S034" runat="server" />
    <asp:TextBox ID="S035" runat="server" />
    <asp:TextBox ID="S036" runat="server" />
    <asp:TextBox ID="S037" runat="server" />
    <asp:TextBox ID="S038" runat="server" />
    <asp:TextBox ID="S039" runat="server" />
    <asp:Label ID="Label84" runat="server" />
    <asp:Label ID="Label85" runat="server" />
    <asp:TextBox ID="S041" runat="server" />
    <asp:Label ID="Label87" runat="server" />
    <asp:Label ID="Label88" runat="server" />
    <asp:Label ID="Label89" runat="server" />
    <asp:TextBox ID="S051" runat="server" />
    <asp:Label ID="Label91" runat="server" />
    <asp:TextBox ID="都道府県番号" runat="server" />
    <asp:TextBox ID="都道府県名" runat="server" />
    <asp:TextBox ID="保険者番号" runat="server" />
    <asp:TextBox ID="保険者名" runat="server" />
    <asp:TextBox ID="省令8条" runat="server" />
    <asp:Label ID="Label97" runat="server" />
    <asp:Label ID="Label98" runat="server" />
    <asp:Label ID="Label99" runat="server" />
    <asp:Label ID="Label100" runat="server" />
    <asp:Label ID="Label101" runat="server" />
    <asp:Button ID="登録ボタン" runat="server" Text="登録" />
    <asp:Button ID="仕様ボタン" runat="server" Text="仕様" />
    <asp:Button ID="戻るボタン" runat="server" Text="戻る" />
  </form>
</body>
</html>
