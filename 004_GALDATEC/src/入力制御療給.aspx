<%@ Page Language="C#" AutoEventWireup="false" Inherits="GALDATEC.入力制御療給" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <asp:Button ID="ButtonDefault" runat="server" Text="ButtonDefault" style="display:none" />
    <asp:Label ID="Label1" runat="server" />
    <asp:TextBox ID="年度" runat="server" />
    <asp:Label ID="LblSubSys1" runat="server" />
    <asp:Label ID="LblYoushiki1" runat="server" />
    <div><asp:CheckBox ID="FlagR1C1" runat="server" Text="HENY13 H0901" /></div>
    <div><asp:CheckBox ID="FlagR2C1" runat="server" Text="HENY13 H0902" /></div>
    <div><asp:CheckBox ID="FlagR3C1" runat="server" Text="HENY13 H0903" /></div>
    <div><asp:CheckBox ID="FlagR4C1" runat="server" Text="HENY13 H0904" /></div>
    <div><asp:CheckBox ID="FlagR5C1" runat="server" Text="HENY13 H0905" /></div>
    <div><asp:CheckBox ID="FlagR6C1" runat="server" Text="HENY13 H0906" /></div>
    <div><asp:CheckBox ID="FlagR7C1" runat="server" Text="HENY13 H0907" /></div>
    <div><asp:CheckBox ID="FlagR8C1" runat="server" Text="HENY13 H0908" /></div>
    <div><asp:CheckBox ID="FlagR9C1" runat="server" Text="HENY13 H0909" /></div>
    <div><asp:CheckBox ID="FlagR1C2" runat="server" Text="HENY13 H0910" /></div>
    <div><asp:CheckBox ID="FlagR2C2" runat="server" Text="HENY13 H0911" /></div>
    <asp:Label ID="LblYoushiki2" runat="server" />
    <div><asp:CheckBox ID="FlagR10C1" runat="server" Text="HENY01 H0901" /></div>
    <asp:Label ID="LblSubSys2" runat="server" />
    <asp:Label ID="LblYoushiki3" runat="server" />
    <div><asp:CheckBox ID="FlagR11C1" runat="server" Text="JISY12 J0901" /></div>
    <div><asp:CheckBox ID="FlagR12C1" runat="server" Text="JISY12 J0902" /></div>
    <div><asp:CheckBox ID="FlagR13C1" runat="server" Text="JISY12 J0903" /></div>
    <div><asp:CheckBox ID="FlagR14C1" runat="server" Text="JISY12 J0904" /></div>
    <div><asp:CheckBox ID="FlagR15C1" runat="server" Text="JISY12 J0905" /></div>
    <div><asp:CheckBox ID="FlagR16C1" runat="server" Text="JISY12 J0906" /></div>
    <div><asp:CheckBox ID="FlagR17C1" runat="server" Text="JISY12 J0907" /></div>
    <div><asp:CheckBox ID="FlagR18C1" runat="server" Text="JISY12 J0908" /></div>
    <div><asp:CheckBox ID="FlagR19C1" runat="server" Text="JISY12 J0909" /></div>
    <div><asp:CheckBox ID="FlagR11C2" runat="server" Text="JISY12 J0910" /></div>
    <div><asp:CheckBox ID="FlagR12C2" runat="server" Text="JISY12 J0911" /></div>
    <div><asp:CheckBox ID="FlagR13C2" runat="server" Text="JISY12 J0912" /></div>
    <div><asp:CheckBox ID="FlagR14C2" runat="server" Text="JISY12 J0913" /></div>
    <div><asp:CheckBox ID="FlagR15C2" runat="server" Text="JISY12 J0914" /></div>
    <div><asp:CheckBox ID="FlagR16C2" runat="server" Text="JISY12 J0915" /></div>
    <div><asp:CheckBox ID="FlagR17C2" runat="server" Text="JISY12 J0916" /></div>
    <div><asp:CheckBox ID="FlagR18C2" runat="server" Text="JISY12 J0917" /></div>
    <div><asp:CheckBox ID="FlagR19C2" runat="server" Text="JISY12 J0918" /></div>
    <div><asp:CheckBox ID="FlagR11C3" runat="server" Text="JISY12 J0919" /></div>
    <asp:Label ID="LblYoushiki4" runat="server" />
    <div><asp:CheckBox ID="FlagR20C1" runat="server" Text="JISY01 J0901" /></div>
    <asp:Button ID="登録ボタン" runat="server" Text="登録ボタン" />
    <asp:Button ID="キャンセルボタン" runat="server" Text="キャンセルボタン" />
    <asp:Label ID="Label24" runat="server" />
    <asp:Label ID="都道府県番号" runat="server" />
    <asp:Label ID="Label25" runat="server" />
    <asp:Label ID="都道府県名" runat="server" />
    <asp:Label ID="Label27" runat="server" />
    <asp:Label ID="保険者番号" runat="server" />
    <asp:Label ID="Label29" runat="server" />
    <asp:Label ID="保険者名" runat="server" />
  </form>
</body>
</html>
