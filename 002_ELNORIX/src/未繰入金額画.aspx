<%@ Page Language="C#" AutoEventWireup="false" Inherits="ELNORIX.未繰入金額画" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <asp:Button ID="ButtonDefault" runat="server" Text="ButtonDefault" style="display:none" />
    <asp:Label ID="年度" runat="server" />
    <asp:Label ID="見出し" runat="server" />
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
    <asp:TextBox ID="M011" runat="server" />
    <asp:TextBox ID="M012" runat="server" />
    <asp:TextBox ID="M013" runat="server" />
    <asp:TextBox ID="M014" runat="server" />
    <asp:TextBox ID="M015" runat="server" />
    <asp:Label ID="Label24" runat="server" />
    <asp:Label ID="Label25" runat="server" />
    <asp:Label ID="Label26" runat="server" />
    <asp:Label ID="Label27" runat="server" />
    <asp:Label ID="Label28" runat="server" />
    <asp:Label ID="Label29" runat="server" />
    <asp:Label ID="Label30" runat="server" />
    <asp:TextBox ID="M021" runat="server" />
    <asp:TextBox ID="M022" runat="server" />
    <asp:TextBox ID="M023" runat="server" />
    <asp:TextBox ID="M024" runat="server" />
    <asp:Label ID="Label35" runat="server" />
    <asp:Label ID="Label36" runat="server" />
    <asp:Label ID="Label37" runat="server" />
    <asp:Label ID="Label38" runat="server" />
    <asp:Label ID="Label39" runat="server" />
    <asp:Label ID="Label40" runat="server" />
    <asp:TextBox ID="M031" runat="server" />
    <asp:TextBox ID="M032" runat="server" />
    <asp:TextBox ID="M033" runat="server" />
    <asp:TextBox ID="M034" runat="server" />
    <asp:TextBox ID="M035" runat="server" />
    <asp:Label ID="Label46" runat="server" />
    <asp:Label ID="Label47" runat="server" />
    <asp:Label ID="Label48" runat="server" />
    <asp:Label ID="Label49" runat="server" />
    <asp:Label ID="Label50" runat="server" />
    <asp:Label ID="Label51" runat="server" />
    <asp:Label ID="Label52" runat="server" />
    <asp:TextBox ID="都道府県番号" runat="server" />
    <asp:TextBox ID="都道府県名" runat="server" />
    <asp:TextBox ID="保険者番号" runat="server" />
    <asp:TextBox ID="保険者名" runat="server" />
    <asp:TextBox ID="省令8条" runat="server" />
    <asp:Label ID="Label58" runat="server" />
    <asp:Label ID="Label59" runat="server" />
    <asp:Label ID="Label60" runat="server" />
    <asp:Label ID="Label61" runat="server" />
    <asp:Label ID="Label62" runat="server" />
    <asp:Button ID="登録ボタン" runat="server" Text="登録ボタン" />
    <asp:Button ID="仕様ボタン" runat="server" Text="仕様ボタン" />
    <asp:Button ID="戻るボタン" runat="server" Text="戻るボタン" />
  </form>
</body>
</html>
