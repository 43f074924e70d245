<%@ Page Language="C#" AutoEventWireup="false" Inherits="TELVENIA.産07画" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <asp:Button ID="ButtonDefault" runat="server" style="display:none" />
    <asp:Label ID="Label1" runat="server" />
    <asp:Label ID="Label2" runat="server" />
    <asp:Label ID="記入例1" runat="server" />
    <asp:Label ID="記入例2" runat="server" />
    <asp:TextBox ID="S011" runat="server" />
    <asp:TextBox ID="S012" runat="server" />
    <asp:Label ID="Label4" runat="server" />
    <asp:Label ID="Label5" runat="server" />
    <asp:Label ID="Label6" runat="server" />
    <asp:Label ID="Label7" runat="server" />
    <asp:TextBox ID="S013" runat="server" />
    <asp:Label ID="Label10" runat="server" />
    <asp:Label ID="S0013MK" runat="server" />
    <asp:TextBox ID="S017" runat="server" />
    <asp:Label ID="Label13" runat="server" />
    <asp:Label ID="Label14" runat="server" />
    <asp:Label ID="Label15" runat="server" />
    <asp:TextBox ID="S018" runat="server" />
    <asp:Label ID="Label17" runat="server" />
    <asp:TextBox ID="S019" runat="server" />
    <asp:Label ID="Label19" runat="server" />
    <asp:Label ID="Label20" runat="server" />
    <asp:TextBox ID="S020" runat="server" />
    <asp:Label ID="Label22" runat="server" />
    <asp:Label ID="Label23" runat="server" />
    <asp:TextBox ID="S021" runat="server" />
    <asp:Label ID="Label25" runat="server" />
    <asp:Label ID="Label26" runat="server" />
    <asp:Label ID="見出し" runat="server" />
    <asp:Label ID="Label31" runat="server" />
    <asp:Label ID="年度" runat="server" />
    <asp:Label ID="Label33" runat="server" />
    <asp:Label ID="Label34" runat="server" />
    <asp:Label ID="Label35" runat="server" />
    <asp:TextBox ID="S031" runat="server" />
    <asp:Label ID="Label38" runat="server" />
    <asp:Label ID="S0031MK" runat="server" />
    <asp:TextBox ID="S034" runat="server" />
    <asp:Label ID="Label41" runat="server" />
    <asp:Label ID="Label42" runat="server" />
    <asp:Label ID="Label43" runat="server" />
    <asp:Label ID="Label44" runat="server" />
    <asp:Label ID="Label45" runat="server" />
    <asp:TextBox ID="S035" runat="server" />
    <asp:Label ID="Label47" runat="server" />
    <asp:Label ID="Label48" runat="server" />
    <asp:Label ID="Label49" runat="server" />
    <asp:Label ID="Label50" runat="server" />
    <asp:TextBox ID="S036" runat="server" />
    <asp:Label ID="Label52" runat="server" />
    <asp:Label ID="Label53" runat="server" />
    <asp:Label ID="Label54" runat="server" />
    <asp:Label ID="Label55" runat="server" />
    <asp:Label ID="Label56" runat="server" />
    <asp:TextBox ID="S037" runat="server" />
    <asp:Label ID="Label58" runat="server" />
    <asp:Label ID="Label59" runat="server" />
    <asp:Label ID="Label60" runat="server" />
    <asp:Label ID="S0037MK" runat="server" />
    <asp:Label ID="Label62" runat="server" />
    <asp:TextBox ID="都道府県番号" runat="server" />
    <asp:TextBox ID="都道府県名" runat="server" />
    <asp:TextBox ID="保険者番号" runat="server" />
    <asp:TextBox ID="保険者名" runat="server" />
    <asp:TextBox ID="省令8条" runat="server" />
    <asp:Label ID="Label68" runat="server" />
    <asp:Label ID="Label69" runat="server" />
    <asp:Label ID="Label70" runat="server" />
    <asp:Label ID="Label71" runat="server" />
    <asp:Label ID="Label72" runat="server" />
    <asp:Button ID="登録ボタン" runat="server" Text="登録" />
    <asp:Button ID="ﾁｪｯｸボタン" runat="server" Text="ﾁｪｯｸ" />
    <asp:Button ID="仕様ボタン" runat="server" Text="仕様" />
    <asp:Button ID="戻るボタン" runat="server" Text="戻る" />
    <asp:Button ID="転記ボタン" runat="server" Text="転記" />
  </form>
</body>
</html>
