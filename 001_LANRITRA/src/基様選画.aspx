<%@ Page Language="C#" AutoEventWireup="false" Inherits="LANRITRA.基様選画" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <asp:Button ID="ButtonDefault" runat="server" Text="ButtonDefault" style="display:none" />
    <asp:Label ID="Label1" runat="server" />
    <asp:TextBox ID="様式合計" runat="server" />
    <asp:TextBox ID="SEL1数" runat="server" />
    <asp:TextBox ID="SEL2数" runat="server" />
    <asp:TextBox ID="SEL3数" runat="server" />
    <asp:TextBox ID="SEL4数" runat="server" />
    <asp:TextBox ID="SEL5数" runat="server" />
    <asp:TextBox ID="SEL6数" runat="server" />
    <asp:TextBox ID="SEL7数" runat="server" />
    <asp:TextBox ID="SEL8数" runat="server" />
    <asp:TextBox ID="SEL9数" runat="server" />
    <asp:TextBox ID="SEL10数" runat="server" />
    <asp:TextBox ID="NENDO" runat="server" />
    <asp:Label ID="TCD" runat="server" />
    <asp:TextBox ID="TNAME" runat="server" />
    <asp:Label ID="HCD" runat="server" />
    <asp:TextBox ID="HNAME" runat="server" />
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
    <asp:Label ID="Label26" runat="server" /><br />
    <asp:CheckBox ID="SEL01" runat="server" /><asp:TextBox ID="選択01" runat="server" /><asp:TextBox ID="様式名01" runat="server" /><br />
    <asp:CheckBox ID="SEL12" runat="server" /><asp:TextBox ID="選択12" runat="server" /><asp:TextBox ID="様式名12" runat="server" /><br />
    <asp:CheckBox ID="SEL23" runat="server" /><asp:TextBox ID="選択23" runat="server" /><asp:TextBox ID="様式名23" runat="server" /><br />
    <asp:TextBox ID="選択34" runat="server" /><asp:TextBox ID="様式名34" runat="server" /><asp:CheckBox ID="SEL34" runat="server" /><br />
    <asp:CheckBox ID="SEL02" runat="server" /><asp:TextBox ID="選択02" runat="server" /><asp:TextBox ID="様式名02" runat="server" /><br />
    <asp:CheckBox ID="SEL13" runat="server" /><asp:TextBox ID="選択13" runat="server" /><asp:TextBox ID="様式名13" runat="server" /><br />
    <asp:CheckBox ID="SEL24" runat="server" /><asp:TextBox ID="選択24" runat="server" /><asp:TextBox ID="様式名24" runat="server" /><br />
    <asp:CheckBox ID="SEL35" runat="server" /><asp:TextBox ID="選択35" runat="server" /><asp:TextBox ID="様式名35" runat="server" /><br />
    <asp:CheckBox ID="SEL03" runat="server" /><asp:TextBox ID="選択03" runat="server" /><asp:TextBox ID="様式名03" runat="server" /><br />
    <asp:CheckBox ID="SEL14" runat="server" /><asp:TextBox ID="選択14" runat="server" /><asp:TextBox ID="様式名14" runat="server" /><br />
    <asp:CheckBox ID="SEL25" runat="server" /><asp:TextBox ID="選択25" runat="server" /><asp:TextBox ID="様式名25" runat="server" /><br />
    <asp:CheckBox ID="SEL36" runat="server" /><asp:TextBox ID="選択36" runat="server" /><asp:TextBox ID="様式名36" runat="server" /><br />
    <asp:CheckBox ID="SEL04" runat="server" /><asp:TextBox ID="選択04" runat="server" /><asp:TextBox ID="様式名04" runat="server" /><br />
    <asp:CheckBox ID="SEL15" runat="server" /><asp:TextBox ID="選択15" runat="server" /><asp:TextBox ID="様式名15" runat="server" /><br />
    <asp:CheckBox ID="SEL26" runat="server" /><asp:TextBox ID="選択26" runat="server" /><asp:TextBox ID="様式名26" runat="server" /><br />
    <asp:CheckBox ID="SEL37" runat="server" /><asp:TextBox ID="選択37" runat="server" /><asp:TextBox ID="様式名37" runat="server" /><br />
    <asp:CheckBox ID="SEL05" runat="server" /><asp:TextBox ID="選択05" runat="server" /><asp:TextBox ID="様式名05" runat="server" /><br />
    <asp:CheckBox ID="SEL16" runat="server" /><asp:TextBox ID="選択16" runat="server" /><asp:TextBox ID="様式名16" runat="server" /><br />
    <asp:CheckBox ID="SEL27" runat="server" /><asp:TextBox ID="選択27" runat="server" /><asp:TextBox ID="様式名27" runat="server" /><br />
    <asp:CheckBox ID="SEL38" runat="server" /><asp:TextBox ID="選択38" runat="server" /><asp:TextBox ID="様式名38" runat="server" /><br />
    <asp:CheckBox ID="SEL06" runat="server" /><asp:TextBox ID="選択06" runat="server" /><asp:TextBox ID="様式名06" runat="server" /><br />
    <asp:CheckBox ID="SEL17" runat="server" /><asp:TextBox ID="選択17" runat="server" /><asp:TextBox ID="様式名17" runat="server" /><br />
    <asp:CheckBox ID="SEL28" runat="server" /><asp:TextBox ID="選択28" runat="server" /><asp:TextBox ID="様式名28" runat="server" /><br />
    <asp:CheckBox ID="SEL39" runat="server" /><asp:TextBox ID="選択39" runat="server" /><asp:TextBox ID="様式名39" runat="server" /><br />
    <asp:CheckBox ID="SEL07" runat="server" /><asp:TextBox ID="選択07" runat="server" /><asp:TextBox ID="様式名07" runat="server" /><br />
    <asp:CheckBox ID="SEL18" runat="server" /><asp:TextBox ID="選択18" runat="server" /><asp:TextBox ID="様式名18" runat="server" /><br />
    <asp:CheckBox ID="SEL29" runat="server" /><asp:TextBox ID="選択29" runat="server" /><asp:TextBox ID="様式名29" runat="server" /><br />
    <asp:CheckBox ID="SEL40" runat="server" /><asp:TextBox ID="選択40" runat="server" /><asp:TextBox ID="様式名40" runat="server" /><br />
    <asp:CheckBox ID="SEL08" runat="server" /><asp:TextBox ID="選択08" runat="server" /><asp:TextBox ID="様式名08" runat="server" /><br />
    <asp:CheckBox ID="SEL19" runat="server" /><asp:TextBox ID="選択19" runat="server" /><asp:TextBox ID="様式名19" runat="server" /><br />
    <asp:CheckBox ID="SEL30" runat="server" /><asp:TextBox ID="選択30" runat="server" /><asp:TextBox ID="様式名30" runat="server" /><br />
    <asp:CheckBox ID="SEL41" runat="server" /><asp:TextBox ID="選択41" runat="server" /><asp:TextBox ID="様式名41" runat="server" /><br />
    <asp:CheckBox ID="SEL09" runat="server" /><asp:TextBox ID="選択09" runat="server" /><asp:TextBox ID="様式名09" runat="server" /><br />
    <asp:CheckBox ID="SEL20" runat="server" /><asp:TextBox ID="選択20" runat="server" /><asp:TextBox ID="様式名20" runat="server" /><br />
    <asp:CheckBox ID="SEL31" runat="server" /><asp:TextBox ID="選択31" runat="server" /><asp:TextBox ID="様式名31" runat="server" /><br />
    <asp:CheckBox ID="SEL42" runat="server" /><asp:TextBox ID="選択42" runat="server" /><asp:TextBox ID="様式名42" runat="server" /><br />
    <asp:TextBox ID="最終様式" runat="server" />
    <asp:CheckBox ID="SEL10" runat="server" /><asp:TextBox ID="選択10" runat="server" /><asp:TextBox ID="様式名10" runat="server" /><br />
    <asp:CheckBox ID="SEL21" runat="server" /><asp:TextBox ID="選択21" runat="server" /><asp:TextBox ID="様式名21" runat="server" /><br />
    <asp:CheckBox ID="SEL32" runat="server" /><asp:TextBox ID="選択32" runat="server" /><asp:TextBox ID="様式名32" runat="server" /><br />
    <asp:CheckBox ID="SEL43" runat="server" /><asp:TextBox ID="選択43" runat="server" /><asp:TextBox ID="様式名43" runat="server" /><br />
    <asp:CheckBox ID="SEL11" runat="server" /><asp:TextBox ID="選択11" runat="server" /><asp:TextBox ID="様式名11" runat="server" /><br />
    <asp:CheckBox ID="SEL22" runat="server" /><asp:TextBox ID="選択22" runat="server" /><asp:TextBox ID="様式名22" runat="server" /><br />
    <asp:CheckBox ID="SEL33" runat="server" /><asp:TextBox ID="選択33" runat="server" /><asp:TextBox ID="様式名33" runat="server" /><br />
    <asp:CheckBox ID="SEL44" runat="server" /><asp:TextBox ID="選択44" runat="server" /><asp:TextBox ID="様式名44" runat="server" /><br />
    <asp:Label ID="Label160" runat="server" />
    <asp:Label ID="注意" runat="server" />
    <asp:Label ID="Label162" runat="server" />
    <asp:Button ID="実行ボタン" runat="server" Text="実行ボタン" />
    <asp:Button ID="全様式選択ボタン" runat="server" Text="全様式選択ボタン" />
    <asp:Button ID="全様式解除ボタン" runat="server" Text="全様式解除ボタン" />
    <asp:Button ID="キャンセルボタン" runat="server" Text="キャンセルボタン" />
  </form>
</body>
</html>
