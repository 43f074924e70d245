<%@ Page Language="C#" AutoEventWireup="false" Inherits="LANRITRA.基03画" %>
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
    <asp:TextBox ID="H034" runat="server" />
    <asp:TextBox ID="H035" runat="server" />
    <asp:TextBox ID="H036" runat="server" />
    <asp:TextBox ID="H037" runat="server" />
    <asp:Label ID="Label2" runat="server" />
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
    <asp:Label ID="Label17" runat="server" />
    <asp:Label ID="Label18" runat="server" />
    <asp:Label ID="Label20" runat="server" />
    <asp:Label ID="Label22" runat="server" />
    <asp:Label ID="Label23" runat="server" />
    <asp:Label ID="Label25" runat="server" />
    <asp:Label ID="Label26" runat="server" />
    <asp:Label ID="Label28" runat="server" />
    <asp:Label ID="Label29" runat="server" />
    <asp:Label ID="見出し" runat="server" />
    <asp:Label ID="見出し2" runat="server" />
    <asp:Label ID="見出し3" runat="server" />
    <asp:Label ID="Label37" runat="server" />
    <asp:Label ID="Label40" runat="server" />
    <asp:Label ID="K0031MK" runat="server" />
    <asp:Label ID="Label43" runat="server" />
    <asp:Label ID="Label44" runat="server" />
    <asp:Label ID="Label45" runat="server" />
    <asp:Label ID="Label46" runat="server" />
    <asp:Label ID="Label47" runat="server" />
    <asp:Label ID="Label49" runat="server" />
    <asp:Label ID="Label50" runat="server" />
    <asp:Label ID="Label51" runat="server" />
    <asp:Label ID="Label52" runat="server" />
    <asp:Label ID="Label54" runat="server" />
    <asp:Label ID="Label55" runat="server" />
    <asp:Label ID="Label56" runat="server" />
    <asp:Label ID="Label57" runat="server" />
    <asp:Label ID="Label59" runat="server" />
    <asp:Label ID="Label60" runat="server" />
    <asp:Label ID="Label61" runat="server" />
    <asp:Label ID="Label62" runat="server" />
    <asp:Label ID="K0037MK" runat="server" />
    <asp:Label ID="都道府県番号" runat="server" />
    <asp:Label ID="都道府県名" runat="server" />
    <asp:Label ID="保険者番号" runat="server" />
    <asp:Label ID="保険者名" runat="server" />
    <asp:Label ID="省令8条" runat="server" />
    <asp:Label ID="Label69" runat="server" />
    <asp:Label ID="Label70" runat="server" />
    <asp:Label ID="Label71" runat="server" />
    <asp:Label ID="Label72" runat="server" />
    <asp:Label ID="Label73" runat="server" />
    <asp:Button ID="登録ボタン" runat="server" Text="登録ボタン" />
    <asp:Button ID="ﾁｪｯｸボタン" runat="server" Text="ﾁｪｯｸボタン" />
    <asp:Button ID="仕様ボタン" runat="server" Text="仕様ボタン" />
    <asp:Button ID="戻るボタン" runat="server" Text="戻るボタン" />
    <asp:Button ID="転記ボタン" runat="server" Text="転記ボタン" />
  </form>
</body>
</html>
