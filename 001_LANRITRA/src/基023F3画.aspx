<%@ Page Language="C#" AutoEventWireup="false" Inherits="LANRITRA.基023F3画" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <asp:Button ID="ButtonDefault" runat="server" Text="ButtonDefault" style="display:none" />
    <asp:Label ID="Label1" runat="server" />
    <asp:Label ID="年度見出し" runat="server" />
    <asp:Label ID="年度" runat="server" />
    <asp:Label ID="Label4" runat="server" />
    <asp:Label ID="Label5" runat="server" />
    <asp:Label ID="Label7" runat="server" />
    <asp:Label ID="Label9" runat="server" />
    <asp:Label ID="Label10" runat="server" />
    <asp:Label ID="Label12" runat="server" />
    <asp:Label ID="Label13" runat="server" />
    <asp:Label ID="Label14" runat="server" />
    <asp:Label ID="Label15" runat="server" />
    <asp:Label ID="Label16" runat="server" />
    <asp:Label ID="Label18" runat="server" />
    <asp:Label ID="Label19" runat="server" />
    <asp:Label ID="Label20" runat="server" />
    <asp:Label ID="Label21" runat="server" />
    <asp:Label ID="Label23" runat="server" />
    <asp:TextBox ID="H01001" runat="server" />
    <asp:TextBox ID="H07101" runat="server" />
    <asp:TextBox ID="H07801" runat="server" />
    <asp:TextBox ID="H07901" runat="server" />
    <asp:TextBox ID="H08001" runat="server" />
    <asp:Label ID="Label28" runat="server" />
    <asp:Label ID="Label29" runat="server" />
    <asp:Label ID="Label30" runat="server" />
    <asp:Label ID="Label31" runat="server" />
    <asp:Label ID="Label32" runat="server" />
    <asp:TextBox ID="入力フラグ" runat="server" />
    <asp:TextBox ID="H08101" runat="server" />
    <asp:TextBox ID="H08801" runat="server" />
    <asp:TextBox ID="H08901" runat="server" />
    <asp:TextBox ID="H09001" runat="server" />
    <asp:Label ID="Label40" runat="server" />
    <asp:Label ID="Label41" runat="server" />
    <asp:Label ID="Label42" runat="server" />
    <asp:Label ID="Label43" runat="server" />
    <asp:Label ID="Label44" runat="server" />
    <asp:Label ID="Label48" runat="server" />
    <asp:TextBox ID="H01002" runat="server" />
    <asp:TextBox ID="H07102" runat="server" />
    <asp:TextBox ID="H07802" runat="server" />
    <asp:TextBox ID="H07902" runat="server" />
    <asp:TextBox ID="H08002" runat="server" />
    <asp:Label ID="Label56" runat="server" />
    <asp:Label ID="Label57" runat="server" />
    <asp:Label ID="Label58" runat="server" />
    <asp:Label ID="Label59" runat="server" />
    <asp:Label ID="Label60" runat="server" />
    <asp:TextBox ID="H08102" runat="server" />
    <asp:TextBox ID="H08802" runat="server" />
    <asp:TextBox ID="H08902" runat="server" />
    <asp:TextBox ID="H09002" runat="server" />
    <asp:Label ID="Label66" runat="server" />
    <asp:Label ID="Label67" runat="server" />
    <asp:Label ID="Label68" runat="server" />
    <asp:Label ID="Label69" runat="server" />
    <asp:Label ID="Label70" runat="server" />
    <asp:Label ID="Label74" runat="server" />
    <asp:TextBox ID="H01003" runat="server" />
    <asp:TextBox ID="H07103" runat="server" />
    <asp:TextBox ID="H07803" runat="server" />
    <asp:TextBox ID="H07903" runat="server" />
    <asp:TextBox ID="H08003" runat="server" />
    <asp:Label ID="Label82" runat="server" />
    <asp:Label ID="Label83" runat="server" />
    <asp:Label ID="Label84" runat="server" />
    <asp:Label ID="Label85" runat="server" />
    <asp:Label ID="Label86" runat="server" />
    <asp:TextBox ID="H08103" runat="server" />
    <asp:TextBox ID="H08803" runat="server" />
    <asp:TextBox ID="H08903" runat="server" />
    <asp:TextBox ID="H09003" runat="server" />
    <asp:Label ID="Label92" runat="server" />
    <asp:Label ID="Label93" runat="server" />
    <asp:Label ID="Label94" runat="server" />
    <asp:Label ID="Label95" runat="server" />
    <asp:Label ID="Label96" runat="server" />
    <asp:Label ID="Label100" runat="server" />
    <asp:TextBox ID="H01004" runat="server" />
    <asp:TextBox ID="H07104" runat="server" />
    <asp:TextBox ID="H07804" runat="server" />
    <asp:TextBox ID="H07904" runat="server" />
    <asp:TextBox ID="H08004" runat="server" />
    <asp:Label ID="Label108" runat="server" />
    <asp:Label ID="Label109" runat="server" />
    <asp:Label ID="Label110" runat="server" />
    <asp:Label ID="Label111" runat="server" />
    <asp:Label ID="Label112" runat="server" />
    <asp:TextBox ID="H08104" runat="server" />
    <asp:TextBox ID="H08804" runat="server" />
    <asp:TextBox ID="H08904" runat="server" />
    <asp:TextBox ID="H09004" runat="server" />
    <asp:Label ID="Label118" runat="server" />
    <asp:Label ID="Label119" runat="server" />
    <asp:Label ID="Label120" runat="server" />
    <asp:Label ID="Label121" runat="server" />
    <asp:Label ID="Label122" runat="server" />
    <asp:Label ID="都道府県番号" runat="server" />
    <asp:Label ID="都道府県名" runat="server" />
    <asp:Label ID="保険者番号" runat="server" />
    <asp:Label ID="保険者名" runat="server" />
    <asp:Label ID="省令8条" runat="server" />
    <asp:Label ID="Label134" runat="server" />
    <asp:Label ID="Label135" runat="server" />
    <asp:Label ID="Label136" runat="server" />
    <asp:Label ID="Label137" runat="server" />
    <asp:Label ID="Label138" runat="server" />
    <asp:Button ID="登録ボタン" runat="server" Text="登録ボタン" />
    <asp:Button ID="仕様ボタン" runat="server" Text="仕様ボタン" />
    <asp:Button ID="戻るボタン" runat="server" Text="戻るボタン" />
  </form>
</body>
</html>
