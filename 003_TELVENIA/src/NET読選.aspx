<%@ Page Language="C#" AutoEventWireup="false" Inherits="TELVENIA.NET読選" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title>
<script type="text/javascript">
  // MSG_KBN "1" (set by the code with MSG_STR) shows the message.
  window.onload = function () {
    var kbn = document.getElementById("MSG_KBN");
    if (kbn && kbn.value === "1") {
      kbn.value = "";
      alert(document.getElementById("MSG_STR").value);
    }
  };
</script>
</head>
<body id="bodyid" runat="server">
  <form id="form1" runat="server">
    <asp:Label ID="Label1" runat="server" />
    <asp:Label ID="Label2" runat="server" />
    <asp:Label ID="Label3" runat="server" />
    <asp:Label ID="Label4" runat="server" />
    <asp:Label ID="Label5" runat="server" />
    <asp:Label ID="Label6" runat="server" />
    <asp:Label ID="Label7" runat="server" />
    <asp:Label ID="Label9" runat="server" />
    <asp:Label ID="Label10" runat="server" />
    <asp:Label ID="Label11" runat="server" />
    <asp:Label ID="Label12" runat="server" />
    <asp:Label ID="Label14" runat="server" />
    <asp:Label ID="Label15" runat="server" />
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <asp:UpdatePanel ID="UpdatePanel1" runat="server"><ContentTemplate></ContentTemplate></asp:UpdatePanel>
    <table>
    <tr><th>読込</th><th></th><th>保険者番号</th><th>保険者名</th><th>データ</th><th>ファイル</th></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ101" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM101" runat="server" /></td><td><asp:TextBox ID="HCD101" runat="server" /></td><td><asp:TextBox ID="HNAME101" runat="server" /></td><td><asp:TextBox ID="存在有無101" runat="server" /></td><td><asp:TextBox ID="圧縮有無101" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ102" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM102" runat="server" /></td><td><asp:TextBox ID="HCD102" runat="server" /></td><td><asp:TextBox ID="HNAME102" runat="server" /></td><td><asp:TextBox ID="存在有無102" runat="server" /></td><td><asp:TextBox ID="圧縮有無102" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ103" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM103" runat="server" /></td><td><asp:TextBox ID="HCD103" runat="server" /></td><td><asp:TextBox ID="HNAME103" runat="server" /></td><td><asp:TextBox ID="存在有無103" runat="server" /></td><td><asp:TextBox ID="圧縮有無103" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ104" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM104" runat="server" /></td><td><asp:TextBox ID="HCD104" runat="server" /></td><td><asp:TextBox ID="HNAME104" runat="server" /></td><td><asp:TextBox ID="存在有無104" runat="server" /></td><td><asp:TextBox ID="圧縮有無104" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ105" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM105" runat="server" /></td><td><asp:TextBox ID="HCD105" runat="server" /></td><td><asp:TextBox ID="HNAME105" runat="server" /></td><td><asp:TextBox ID="存在有無105" runat="server" /></td><td><asp:TextBox ID="圧縮有無105" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ106" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM106" runat="server" /></td><td><asp:TextBox ID="HCD106" runat="server" /></td><td><asp:TextBox ID="HNAME106" runat="server" /></td><td><asp:TextBox ID="存在有無106" runat="server" /></td><td><asp:TextBox ID="圧縮有無106" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ107" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM107" runat="server" /></td><td><asp:TextBox ID="HCD107" runat="server" /></td><td><asp:TextBox ID="HNAME107" runat="server" /></td><td><asp:TextBox ID="存在有無107" runat="server" /></td><td><asp:TextBox ID="圧縮有無107" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ108" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM108" runat="server" /></td><td><asp:TextBox ID="HCD108" runat="server" /></td><td><asp:TextBox ID="HNAME108" runat="server" /></td><td><asp:TextBox ID="存在有無108" runat="server" /></td><td><asp:TextBox ID="圧縮有無108" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ109" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM109" runat="server" /></td><td><asp:TextBox ID="HCD109" runat="server" /></td><td><asp:TextBox ID="HNAME109" runat="server" /></td><td><asp:TextBox ID="存在有無109" runat="server" /></td><td><asp:TextBox ID="圧縮有無109" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ110" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM110" runat="server" /></td><td><asp:TextBox ID="HCD110" runat="server" /></td><td><asp:TextBox ID="HNAME110" runat="server" /></td><td><asp:TextBox ID="存在有無110" runat="server" /></td><td><asp:TextBox ID="圧縮有無110" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ111" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM111" runat="server" /></td><td><asp:TextBox ID="HCD111" runat="server" /></td><td><asp:TextBox ID="HNAME111" runat="server" /></td><td><asp:TextBox ID="存在有無111" runat="server" /></td><td><asp:TextBox ID="圧縮有無111" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ112" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM112" runat="server" /></td><td><asp:TextBox ID="HCD112" runat="server" /></td><td><asp:TextBox ID="HNAME112" runat="server" /></td><td><asp:TextBox ID="存在有無112" runat="server" /></td><td><asp:TextBox ID="圧縮有無112" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ113" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM113" runat="server" /></td><td><asp:TextBox ID="HCD113" runat="server" /></td><td><asp:TextBox ID="HNAME113" runat="server" /></td><td><asp:TextBox ID="存在有無113" runat="server" /></td><td><asp:TextBox ID="圧縮有無113" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ114" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM114" runat="server" /></td><td><asp:TextBox ID="HCD114" runat="server" /></td><td><asp:TextBox ID="HNAME114" runat="server" /></td><td><asp:TextBox ID="存在有無114" runat="server" /></td><td><asp:TextBox ID="圧縮有無114" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ115" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM115" runat="server" /></td><td><asp:TextBox ID="HCD115" runat="server" /></td><td><asp:TextBox ID="HNAME115" runat="server" /></td><td><asp:TextBox ID="存在有無115" runat="server" /></td><td><asp:TextBox ID="圧縮有無115" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ116" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM116" runat="server" /></td><td><asp:TextBox ID="HCD116" runat="server" /></td><td><asp:TextBox ID="HNAME116" runat="server" /></td><td><asp:TextBox ID="存在有無116" runat="server" /></td><td><asp:TextBox ID="圧縮有無116" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ117" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM117" runat="server" /></td><td><asp:TextBox ID="HCD117" runat="server" /></td><td><asp:TextBox ID="HNAME117" runat="server" /></td><td><asp:TextBox ID="存在有無117" runat="server" /></td><td><asp:TextBox ID="圧縮有無117" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ118" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM118" runat="server" /></td><td><asp:TextBox ID="HCD118" runat="server" /></td><td><asp:TextBox ID="HNAME118" runat="server" /></td><td><asp:TextBox ID="存在有無118" runat="server" /></td><td><asp:TextBox ID="圧縮有無118" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ119" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM119" runat="server" /></td><td><asp:TextBox ID="HCD119" runat="server" /></td><td><asp:TextBox ID="HNAME119" runat="server" /></td><td><asp:TextBox ID="存在有無119" runat="server" /></td><td><asp:TextBox ID="圧縮有無119" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ120" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM120" runat="server" /></td><td><asp:TextBox ID="HCD120" runat="server" /></td><td><asp:TextBox ID="HNAME120" runat="server" /></td><td><asp:TextBox ID="存在有無120" runat="server" /></td><td><asp:TextBox ID="圧縮有無120" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ201" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM201" runat="server" /></td><td><asp:TextBox ID="HCD201" runat="server" /></td><td><asp:TextBox ID="HNAME201" runat="server" /></td><td><asp:TextBox ID="存在有無201" runat="server" /></td><td><asp:TextBox ID="圧縮有無201" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ202" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM202" runat="server" /></td><td><asp:TextBox ID="HCD202" runat="server" /></td><td><asp:TextBox ID="HNAME202" runat="server" /></td><td><asp:TextBox ID="存在有無202" runat="server" /></td><td><asp:TextBox ID="圧縮有無202" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ203" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM203" runat="server" /></td><td><asp:TextBox ID="HCD203" runat="server" /></td><td><asp:TextBox ID="HNAME203" runat="server" /></td><td><asp:TextBox ID="存在有無203" runat="server" /></td><td><asp:TextBox ID="圧縮有無203" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ204" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM204" runat="server" /></td><td><asp:TextBox ID="HCD204" runat="server" /></td><td><asp:TextBox ID="HNAME204" runat="server" /></td><td><asp:TextBox ID="存在有無204" runat="server" /></td><td><asp:TextBox ID="圧縮有無204" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ205" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM205" runat="server" /></td><td><asp:TextBox ID="HCD205" runat="server" /></td><td><asp:TextBox ID="HNAME205" runat="server" /></td><td><asp:TextBox ID="存在有無205" runat="server" /></td><td><asp:TextBox ID="圧縮有無205" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ206" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM206" runat="server" /></td><td><asp:TextBox ID="HCD206" runat="server" /></td><td><asp:TextBox ID="HNAME206" runat="server" /></td><td><asp:TextBox ID="存在有無206" runat="server" /></td><td><asp:TextBox ID="圧縮有無206" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ207" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM207" runat="server" /></td><td><asp:TextBox ID="HCD207" runat="server" /></td><td><asp:TextBox ID="HNAME207" runat="server" /></td><td><asp:TextBox ID="存在有無207" runat="server" /></td><td><asp:TextBox ID="圧縮有無207" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ208" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM208" runat="server" /></td><td><asp:TextBox ID="HCD208" runat="server" /></td><td><asp:TextBox ID="HNAME208" runat="server" /></td><td><asp:TextBox ID="存在有無208" runat="server" /></td><td><asp:TextBox ID="圧縮有無208" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ209" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM209" runat="server" /></td><td><asp:TextBox ID="HCD209" runat="server" /></td><td><asp:TextBox ID="HNAME209" runat="server" /></td><td><asp:TextBox ID="存在有無209" runat="server" /></td><td><asp:TextBox ID="圧縮有無209" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ210" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM210" runat="server" /></td><td><asp:TextBox ID="HCD210" runat="server" /></td><td><asp:TextBox ID="HNAME210" runat="server" /></td><td><asp:TextBox ID="存在有無210" runat="server" /></td><td><asp:TextBox ID="圧縮有無210" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ211" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM211" runat="server" /></td><td><asp:TextBox ID="HCD211" runat="server" /></td><td><asp:TextBox ID="HNAME211" runat="server" /></td><td><asp:TextBox ID="存在有無211" runat="server" /></td><td><asp:TextBox ID="圧縮有無211" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ212" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM212" runat="server" /></td><td><asp:TextBox ID="HCD212" runat="server" /></td><td><asp:TextBox ID="HNAME212" runat="server" /></td><td><asp:TextBox ID="存在有無212" runat="server" /></td><td><asp:TextBox ID="圧縮有無212" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ213" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM213" runat="server" /></td><td><asp:TextBox ID="HCD213" runat="server" /></td><td><asp:TextBox ID="HNAME213" runat="server" /></td><td><asp:TextBox ID="存在有無213" runat="server" /></td><td><asp:TextBox ID="圧縮有無213" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ214" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM214" runat="server" /></td><td><asp:TextBox ID="HCD214" runat="server" /></td><td><asp:TextBox ID="HNAME214" runat="server" /></td><td><asp:TextBox ID="存在有無214" runat="server" /></td><td><asp:TextBox ID="圧縮有無214" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ215" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM215" runat="server" /></td><td><asp:TextBox ID="HCD215" runat="server" /></td><td><asp:TextBox ID="HNAME215" runat="server" /></td><td><asp:TextBox ID="存在有無215" runat="server" /></td><td><asp:TextBox ID="圧縮有無215" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ216" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM216" runat="server" /></td><td><asp:TextBox ID="HCD216" runat="server" /></td><td><asp:TextBox ID="HNAME216" runat="server" /></td><td><asp:TextBox ID="存在有無216" runat="server" /></td><td><asp:TextBox ID="圧縮有無216" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ217" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM217" runat="server" /></td><td><asp:TextBox ID="HCD217" runat="server" /></td><td><asp:TextBox ID="HNAME217" runat="server" /></td><td><asp:TextBox ID="存在有無217" runat="server" /></td><td><asp:TextBox ID="圧縮有無217" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ218" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM218" runat="server" /></td><td><asp:TextBox ID="HCD218" runat="server" /></td><td><asp:TextBox ID="HNAME218" runat="server" /></td><td><asp:TextBox ID="存在有無218" runat="server" /></td><td><asp:TextBox ID="圧縮有無218" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ219" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM219" runat="server" /></td><td><asp:TextBox ID="HCD219" runat="server" /></td><td><asp:TextBox ID="HNAME219" runat="server" /></td><td><asp:TextBox ID="存在有無219" runat="server" /></td><td><asp:TextBox ID="圧縮有無219" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="読込Ｆ220" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="SELNM220" runat="server" /></td><td><asp:TextBox ID="HCD220" runat="server" /></td><td><asp:TextBox ID="HNAME220" runat="server" /></td><td><asp:TextBox ID="存在有無220" runat="server" /></td><td><asp:TextBox ID="圧縮有無220" runat="server" /></td></tr>
    </table>
    <asp:Button ID="全解除" runat="server" Text="全解除" />
    <asp:Button ID="中断ボタン" runat="server" Text="中断" />
    <asp:Label ID="TCD" runat="server" />
    <asp:Label ID="TNM" runat="server" />
    <asp:Label ID="Label302" runat="server" />
    <asp:Label ID="Label303" runat="server" />
    <asp:HiddenField ID="userid" runat="server" />
    <asp:HiddenField ID="NENDO" runat="server" />
    <asp:HiddenField ID="TCD_INI" runat="server" />
    <asp:HiddenField ID="運用" runat="server" />
    <asp:HiddenField ID="NOW_PAGE" runat="server" />
    <asp:HiddenField ID="TOP_HCD" runat="server" />
    <asp:HiddenField ID="LAST_HCD" runat="server" />
    <asp:HiddenField ID="MSG_STR" runat="server" />
    <asp:HiddenField ID="MSG_KBN" runat="server" />
    <asp:Button ID="実行ボタン" runat="server" Text="実行" />
    <asp:Button ID="前頁ボタン" runat="server" Text="前頁" />
    <asp:Button ID="次頁ボタン" runat="server" Text="次頁" />
    <asp:Button ID="全選択" runat="server" Text="全選択" />
  </form>
</body>
</html>
