<%@ Page Language="C#" AutoEventWireup="false" Inherits="GALDATEC.入力制御調交2" %>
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
    <asp:Label ID="LblYoushiki2" runat="server" />
    <asp:Label ID="LblYoushiki3" runat="server" />
    <asp:Label ID="LblYoushiki4" runat="server" />
    <asp:Label ID="LblYoushiki5" runat="server" />
    <asp:Label ID="LblYoushiki1F" runat="server" />
    <asp:Label ID="LblYoushiki2F" runat="server" />
    <asp:Label ID="LblYoushiki3F" runat="server" />
    <asp:Label ID="LblYoushiki4F" runat="server" />
    <div><asp:CheckBox ID="FlagR1C1" runat="server" Text="様式第２－１号" />
    <asp:CheckBox ID="FlagR1C2" runat="server" Text="様式第２－１号 入力フラグ２" />
    <asp:CheckBox ID="FlagR1C3" runat="server" Text="様式第２－１号 入力フラグ３" />
    <asp:CheckBox ID="FlagR1C4" runat="server" Text="様式第２－１号附表（その３）" />
    <asp:CheckBox ID="FlagR1C5" runat="server" Text="様式第２－１号附表（その３）続き" /></div>
    <div><asp:CheckBox ID="FlagR2C1" runat="server" Text="様式第２－２号" />
    <asp:CheckBox ID="FlagR2C2" runat="server" Text="様式第２－２号 入力フラグ２" />
    <asp:CheckBox ID="FlagR2C3" runat="server" Text="様式第２－２号 入力フラグ３" />
    <asp:CheckBox ID="FlagR2C4" runat="server" Text="様式第２－２号附表（その３）" />
    <asp:CheckBox ID="FlagR2C5" runat="server" Text="様式第２－２号附表（その３）続き" /></div>
    <div><asp:CheckBox ID="FlagR3C1" runat="server" Text="様式第２－３号" />
    <asp:CheckBox ID="FlagR3C2" runat="server" Text="様式第２－３号 入力フラグ２" />
    <asp:CheckBox ID="FlagR3C3" runat="server" Text="様式第２－３号 入力フラグ３" />
    <asp:CheckBox ID="FlagR3C4" runat="server" Text="様式第２－３号附表（その３）" />
    <asp:CheckBox ID="FlagR3C5" runat="server" Text="様式第２－３号附表（その３）続き" /></div>
    <div><asp:CheckBox ID="FlagR4C1" runat="server" Text="様式第２－４号" />
    <asp:CheckBox ID="FlagR4C2" runat="server" Text="様式第２－４号 入力フラグ２" />
    <asp:CheckBox ID="FlagR4C3" runat="server" Text="様式第２－４号 入力フラグ３" />
    <asp:CheckBox ID="FlagR4C4" runat="server" Text="様式第２－４号附表（その３）" />
    <asp:CheckBox ID="FlagR4C5" runat="server" Text="様式第２－４号附表（その３）続き" /></div>
    <div><asp:CheckBox ID="FlagR5C1" runat="server" Text="様式第２－５号" /></div>
    <asp:Label ID="LblSubSys2" runat="server" />
    <asp:Label ID="LblYoushiki6" runat="server" />
    <div><asp:CheckBox ID="FlagR6C1" runat="server" AutoPostBack="true" /></div>
    <div><asp:CheckBox ID="FlagR7C1" runat="server" Text="様式３０（その１）" />
    <asp:CheckBox ID="FlagR7C2" runat="server" Text="様式３０（その２）" />
    <asp:CheckBox ID="FlagR7C3" runat="server" Text="様式３０（その３）" />
    <asp:CheckBox ID="FlagR7C4" runat="server" Text="様式３０（その４）" />
    <asp:CheckBox ID="FlagR7C5" runat="server" Text="様式３０（その５）" />
    <asp:CheckBox ID="FlagR7C6" runat="server" Text="様式３０（その６）" /></div>
    <div><asp:CheckBox ID="FlagR8C1" runat="server" Text="様式３０（その７）" />
    <asp:CheckBox ID="FlagR8C2" runat="server" Text="様式３０（その８）" />
    <asp:CheckBox ID="FlagR8C3" runat="server" Text="様式３０（その９）" />
    <asp:CheckBox ID="FlagR8C4" runat="server" Text="様式３０（その10）" />
    <asp:CheckBox ID="FlagR8C5" runat="server" Text="様式３０（その11）" />
    <asp:CheckBox ID="FlagR8C6" runat="server" Text="様式３０（その12）" /></div>
    <div><asp:CheckBox ID="FlagR9C1" runat="server" Text="様式３０（その13）" />
    <asp:CheckBox ID="FlagR9C2" runat="server" Text="様式３０（その14）" />
    <asp:CheckBox ID="FlagR9C3" runat="server" Text="様式３０（その15）" />
    <asp:CheckBox ID="FlagR9C4" runat="server" Text="様式３０（その16）" />
    <asp:CheckBox ID="FlagR9C5" runat="server" Text="様式３０（その17）" />
    <asp:CheckBox ID="FlagR9C6" runat="server" Text="様式３０（その18）" /></div>
    <div><asp:CheckBox ID="FlagR10C1" runat="server" Text="様式３０（その19）" />
    <asp:CheckBox ID="FlagR10C2" runat="server" Text="様式３０（その20）" />
    <asp:CheckBox ID="FlagR10C3" runat="server" Text="様式３０（その21）" />
    <asp:CheckBox ID="FlagR10C4" runat="server" Text="様式３０（その22）" />
    <asp:CheckBox ID="FlagR10C5" runat="server" Text="様式３０（その23）" />
    <asp:CheckBox ID="FlagR10C6" runat="server" Text="様式３０（その24）" /></div>
    <asp:Label ID="LblSubSys3" runat="server" />
    <asp:Label ID="LblYoushiki7" runat="server" />
    <div><asp:CheckBox ID="FlagR11C1" runat="server" Text="様式X4 入力フラグ01" />
    <asp:CheckBox ID="FlagR11C2" runat="server" Text="様式X4 入力フラグ02" />
    <asp:CheckBox ID="FlagR11C3" runat="server" Text="様式X4 入力フラグ03" />
    <asp:CheckBox ID="FlagR11C4" runat="server" Text="様式X4 入力フラグ06" />
    <asp:CheckBox ID="FlagR11C5" runat="server" Text="様式X4 入力フラグ04" />
    <asp:CheckBox ID="FlagR11C6" runat="server" Text="様式X4 入力フラグ05" /></div>
    <asp:Label ID="LblYoushiki8" runat="server" />
    <div><asp:CheckBox ID="FlagR12C1" runat="server" Text="様式Y12 入力フラグ" /></div>
    <asp:Label ID="LblYoushiki9" runat="server" />
    <div><asp:CheckBox ID="FlagR13C1" runat="server" Text="様式Y12 入力フラグ" /></div>
    <asp:Label ID="LblYoushiki10" runat="server" />
    <div><asp:CheckBox ID="FlagR14C1" runat="server" Text="様式Y12 入力フラグ" /></div>
    <asp:Label ID="LblYoushiki11" runat="server" />
    <div><asp:CheckBox ID="FlagR15C1" runat="server" Text="様式Y12 入力フラグ" /></div>
    <asp:Label ID="LblYoushiki12" runat="server" />
    <div><asp:CheckBox ID="FlagR16C1" runat="server" Text="様式Y12 入力フラグ" /></div>
    <asp:Label ID="LblYoushiki13" runat="server" />
    <div><asp:CheckBox ID="FlagR17C1" runat="server" Text="様式Y12 入力フラグ" /></div>
    <asp:Label ID="LblYoushiki14" runat="server" />
    <div><asp:CheckBox ID="FlagR18C1" runat="server" Text="様式2 入力フラグ01" />
    <asp:CheckBox ID="FlagR18C2" runat="server" Text="様式2 入力フラグ02" /></div>
    <div><asp:CheckBox ID="FlagR19C1" runat="server" Text="様式2 入力フラグ03" /></div>
    <asp:Label ID="LblYoushiki15" runat="server" />
    <div><asp:CheckBox ID="FlagR20C1" runat="server" Text="様式Z 入力フラグ01" /></div>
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
