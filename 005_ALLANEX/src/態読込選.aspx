<%@ Page Language="C#" AutoEventWireup="false" Inherits="ALLANEX.態読込選" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>読込ファイル選択</title>
<script type="text/javascript">
  // MSG_KBN "1" from the code shows MSG_STR.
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
    <asp:Label ID="Label8" runat="server" />
    <asp:Label ID="Label9" runat="server" />
    <asp:Label ID="Label10" runat="server" />
    <asp:Label ID="Label11" runat="server" />
    <asp:Label ID="Label12" runat="server" />
    <asp:Label ID="Label13" runat="server" />
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <asp:UpdatePanel ID="UpdatePanel1" runat="server"><ContentTemplate></ContentTemplate></asp:UpdatePanel>
    <asp:CheckBox ID="SEL101" runat="server" /><asp:TextBox ID="SELNM101" runat="server" /><asp:TextBox ID="HCD101" runat="server" /><asp:TextBox ID="HNM101" runat="server" /><br />
    <asp:CheckBox ID="SEL102" runat="server" /><asp:TextBox ID="SELNM102" runat="server" /><asp:TextBox ID="HCD102" runat="server" /><asp:TextBox ID="HNM102" runat="server" /><br />
    <asp:CheckBox ID="SEL103" runat="server" /><asp:TextBox ID="SELNM103" runat="server" /><asp:TextBox ID="HCD103" runat="server" /><asp:TextBox ID="HNM103" runat="server" /><br />
    <asp:CheckBox ID="SEL104" runat="server" /><asp:TextBox ID="SELNM104" runat="server" /><asp:TextBox ID="HCD104" runat="server" /><asp:TextBox ID="HNM104" runat="server" /><br />
    <asp:CheckBox ID="SEL105" runat="server" /><asp:TextBox ID="SELNM105" runat="server" /><asp:TextBox ID="HCD105" runat="server" /><asp:TextBox ID="HNM105" runat="server" /><br />
    <asp:CheckBox ID="SEL106" runat="server" /><asp:TextBox ID="SELNM106" runat="server" /><asp:TextBox ID="HCD106" runat="server" /><asp:TextBox ID="HNM106" runat="server" /><br />
    <asp:CheckBox ID="SEL107" runat="server" /><asp:TextBox ID="SELNM107" runat="server" /><asp:TextBox ID="HCD107" runat="server" /><asp:TextBox ID="HNM107" runat="server" /><br />
    <asp:CheckBox ID="SEL108" runat="server" /><asp:TextBox ID="SELNM108" runat="server" /><asp:TextBox ID="HCD108" runat="server" /><asp:TextBox ID="HNM108" runat="server" /><br />
    <asp:CheckBox ID="SEL109" runat="server" /><asp:TextBox ID="SELNM109" runat="server" /><asp:TextBox ID="HCD109" runat="server" /><asp:TextBox ID="HNM109" runat="server" /><br />
    <asp:CheckBox ID="SEL110" runat="server" /><asp:TextBox ID="SELNM110" runat="server" /><asp:TextBox ID="HCD110" runat="server" /><asp:TextBox ID="HNM110" runat="server" /><br />
    <asp:CheckBox ID="SEL111" runat="server" /><asp:TextBox ID="SELNM111" runat="server" /><asp:TextBox ID="HCD111" runat="server" /><asp:TextBox ID="HNM111" runat="server" /><br />
    <asp:CheckBox ID="SEL112" runat="server" /><asp:TextBox ID="SELNM112" runat="server" /><asp:TextBox ID="HCD112" runat="server" /><asp:TextBox ID="HNM112" runat="server" /><br />
    <asp:CheckBox ID="SEL113" runat="server" /><asp:TextBox ID="SELNM113" runat="server" /><asp:TextBox ID="HCD113" runat="server" /><asp:TextBox ID="HNM113" runat="server" /><br />
    <asp:CheckBox ID="SEL114" runat="server" /><asp:TextBox ID="SELNM114" runat="server" /><asp:TextBox ID="HCD114" runat="server" /><asp:TextBox ID="HNM114" runat="server" /><br />
    <asp:CheckBox ID="SEL115" runat="server" /><asp:TextBox ID="SELNM115" runat="server" /><asp:TextBox ID="HCD115" runat="server" /><asp:TextBox ID="HNM115" runat="server" /><br />
    <asp:CheckBox ID="SEL116" runat="server" /><asp:TextBox ID="SELNM116" runat="server" /><asp:TextBox ID="HCD116" runat="server" /><asp:TextBox ID="HNM116" runat="server" /><br />
    <asp:CheckBox ID="SEL117" runat="server" /><asp:TextBox ID="SELNM117" runat="server" /><asp:TextBox ID="HCD117" runat="server" /><asp:TextBox ID="HNM117" runat="server" /><br />
    <asp:CheckBox ID="SEL118" runat="server" /><asp:TextBox ID="SELNM118" runat="server" /><asp:TextBox ID="HCD118" runat="server" /><asp:TextBox ID="HNM118" runat="server" /><br />
    <asp:CheckBox ID="SEL119" runat="server" /><asp:TextBox ID="SELNM119" runat="server" /><asp:TextBox ID="HCD119" runat="server" /><asp:TextBox ID="HNM119" runat="server" /><br />
    <asp:CheckBox ID="SEL120" runat="server" /><asp:TextBox ID="SELNM120" runat="server" /><asp:TextBox ID="HCD120" runat="server" /><asp:TextBox ID="HNM120" runat="server" /><br />
    <asp:CheckBox ID="SEL201" runat="server" /><asp:TextBox ID="SELNM201" runat="server" /><asp:TextBox ID="HCD201" runat="server" /><asp:TextBox ID="HNM201" runat="server" /><br />
    <asp:CheckBox ID="SEL202" runat="server" /><asp:TextBox ID="SELNM202" runat="server" /><asp:TextBox ID="HCD202" runat="server" /><asp:TextBox ID="HNM202" runat="server" /><br />
    <asp:CheckBox ID="SEL203" runat="server" /><asp:TextBox ID="SELNM203" runat="server" /><asp:TextBox ID="HCD203" runat="server" /><asp:TextBox ID="HNM203" runat="server" /><br />
    <asp:CheckBox ID="SEL204" runat="server" /><asp:TextBox ID="SELNM204" runat="server" /><asp:TextBox ID="HCD204" runat="server" /><asp:TextBox ID="HNM204" runat="server" /><br />
    <asp:CheckBox ID="SEL205" runat="server" /><asp:TextBox ID="SELNM205" runat="server" /><asp:TextBox ID="HCD205" runat="server" /><asp:TextBox ID="HNM205" runat="server" /><br />
    <asp:CheckBox ID="SEL206" runat="server" /><asp:TextBox ID="SELNM206" runat="server" /><asp:TextBox ID="HCD206" runat="server" /><asp:TextBox ID="HNM206" runat="server" /><br />
    <asp:CheckBox ID="SEL207" runat="server" /><asp:TextBox ID="SELNM207" runat="server" /><asp:TextBox ID="HCD207" runat="server" /><asp:TextBox ID="HNM207" runat="server" /><br />
    <asp:CheckBox ID="SEL208" runat="server" /><asp:TextBox ID="SELNM208" runat="server" /><asp:TextBox ID="HCD208" runat="server" /><asp:TextBox ID="HNM208" runat="server" /><br />
    <asp:CheckBox ID="SEL209" runat="server" /><asp:TextBox ID="SELNM209" runat="server" /><asp:TextBox ID="HCD209" runat="server" /><asp:TextBox ID="HNM209" runat="server" /><br />
    <asp:CheckBox ID="SEL210" runat="server" /><asp:TextBox ID="SELNM210" runat="server" /><asp:TextBox ID="HCD210" runat="server" /><asp:TextBox ID="HNM210" runat="server" /><br />
    <asp:CheckBox ID="SEL211" runat="server" /><asp:TextBox ID="SELNM211" runat="server" /><asp:TextBox ID="HCD211" runat="server" /><asp:TextBox ID="HNM211" runat="server" /><br />
    <asp:CheckBox ID="SEL212" runat="server" /><asp:TextBox ID="SELNM212" runat="server" /><asp:TextBox ID="HCD212" runat="server" /><asp:TextBox ID="HNM212" runat="server" /><br />
    <asp:CheckBox ID="SEL213" runat="server" /><asp:TextBox ID="SELNM213" runat="server" /><asp:TextBox ID="HCD213" runat="server" /><asp:TextBox ID="HNM213" runat="server" /><br />
    <asp:CheckBox ID="SEL214" runat="server" /><asp:TextBox ID="SELNM214" runat="server" /><asp:TextBox ID="HCD214" runat="server" /><asp:TextBox ID="HNM214" runat="server" /><br />
    <asp:CheckBox ID="SEL215" runat="server" /><asp:TextBox ID="SELNM215" runat="server" /><asp:TextBox ID="HCD215" runat="server" /><asp:TextBox ID="HNM215" runat="server" /><br />
    <asp:CheckBox ID="SEL216" runat="server" /><asp:TextBox ID="SELNM216" runat="server" /><asp:TextBox ID="HCD216" runat="server" /><asp:TextBox ID="HNM216" runat="server" /><br />
    <asp:CheckBox ID="SEL217" runat="server" /><asp:TextBox ID="SELNM217" runat="server" /><asp:TextBox ID="HCD217" runat="server" /><asp:TextBox ID="HNM217" runat="server" /><br />
    <asp:CheckBox ID="SEL218" runat="server" /><asp:TextBox ID="SELNM218" runat="server" /><asp:TextBox ID="HCD218" runat="server" /><asp:TextBox ID="HNM218" runat="server" /><br />
    <asp:CheckBox ID="SEL219" runat="server" /><asp:TextBox ID="SELNM219" runat="server" /><asp:TextBox ID="HCD219" runat="server" /><asp:TextBox ID="HNM219" runat="server" /><br />
    <asp:CheckBox ID="SEL220" runat="server" /><asp:TextBox ID="SELNM220" runat="server" /><asp:TextBox ID="HCD220" runat="server" /><asp:TextBox ID="HNM220" runat="server" /><br />
    <asp:CheckBox ID="SEL301" runat="server" /><asp:TextBox ID="SELNM301" runat="server" /><asp:TextBox ID="HCD301" runat="server" /><asp:TextBox ID="HNM301" runat="server" /><br />
    <asp:CheckBox ID="SEL302" runat="server" /><asp:TextBox ID="SELNM302" runat="server" /><asp:TextBox ID="HCD302" runat="server" /><asp:TextBox ID="HNM302" runat="server" /><br />
    <asp:CheckBox ID="SEL303" runat="server" /><asp:TextBox ID="SELNM303" runat="server" /><asp:TextBox ID="HCD303" runat="server" /><asp:TextBox ID="HNM303" runat="server" /><br />
    <asp:CheckBox ID="SEL304" runat="server" /><asp:TextBox ID="SELNM304" runat="server" /><asp:TextBox ID="HCD304" runat="server" /><asp:TextBox ID="HNM304" runat="server" /><br />
    <asp:CheckBox ID="SEL305" runat="server" /><asp:TextBox ID="SELNM305" runat="server" /><asp:TextBox ID="HCD305" runat="server" /><asp:TextBox ID="HNM305" runat="server" /><br />
    <asp:CheckBox ID="SEL306" runat="server" /><asp:TextBox ID="SELNM306" runat="server" /><asp:TextBox ID="HCD306" runat="server" /><asp:TextBox ID="HNM306" runat="server" /><br />
    <asp:CheckBox ID="SEL307" runat="server" /><asp:TextBox ID="SELNM307" runat="server" /><asp:TextBox ID="HCD307" runat="server" /><asp:TextBox ID="HNM307" runat="server" /><br />
    <asp:CheckBox ID="SEL308" runat="server" /><asp:TextBox ID="SELNM308" runat="server" /><asp:TextBox ID="HCD308" runat="server" /><asp:TextBox ID="HNM308" runat="server" /><br />
    <asp:CheckBox ID="SEL309" runat="server" /><asp:TextBox ID="SELNM309" runat="server" /><asp:TextBox ID="HCD309" runat="server" /><asp:TextBox ID="HNM309" runat="server" /><br />
    <asp:CheckBox ID="SEL310" runat="server" /><asp:TextBox ID="SELNM310" runat="server" /><asp:TextBox ID="HCD310" runat="server" /><asp:TextBox ID="HNM310" runat="server" /><br />
    <asp:CheckBox ID="SEL311" runat="server" /><asp:TextBox ID="SELNM311" runat="server" /><asp:TextBox ID="HCD311" runat="server" /><asp:TextBox ID="HNM311" runat="server" /><br />
    <asp:CheckBox ID="SEL312" runat="server" /><asp:TextBox ID="SELNM312" runat="server" /><asp:TextBox ID="HCD312" runat="server" /><asp:TextBox ID="HNM312" runat="server" /><br />
    <asp:CheckBox ID="SEL313" runat="server" /><asp:TextBox ID="SELNM313" runat="server" /><asp:TextBox ID="HCD313" runat="server" /><asp:TextBox ID="HNM313" runat="server" /><br />
    <asp:CheckBox ID="SEL314" runat="server" /><asp:TextBox ID="SELNM314" runat="server" /><asp:TextBox ID="HCD314" runat="server" /><asp:TextBox ID="HNM314" runat="server" /><br />
    <asp:CheckBox ID="SEL315" runat="server" /><asp:TextBox ID="SELNM315" runat="server" /><asp:TextBox ID="HCD315" runat="server" /><asp:TextBox ID="HNM315" runat="server" /><br />
    <asp:CheckBox ID="SEL316" runat="server" /><asp:TextBox ID="SELNM316" runat="server" /><asp:TextBox ID="HCD316" runat="server" /><asp:TextBox ID="HNM316" runat="server" /><br />
    <asp:CheckBox ID="SEL317" runat="server" /><asp:TextBox ID="SELNM317" runat="server" /><asp:TextBox ID="HCD317" runat="server" /><asp:TextBox ID="HNM317" runat="server" /><br />
    <asp:CheckBox ID="SEL318" runat="server" /><asp:TextBox ID="SELNM318" runat="server" /><asp:TextBox ID="HCD318" runat="server" /><asp:TextBox ID="HNM318" runat="server" /><br />
    <asp:CheckBox ID="SEL319" runat="server" /><asp:TextBox ID="SELNM319" runat="server" /><asp:TextBox ID="HCD319" runat="server" /><asp:TextBox ID="HNM319" runat="server" /><br />
    <asp:CheckBox ID="SEL320" runat="server" /><asp:TextBox ID="SELNM320" runat="server" /><asp:TextBox ID="HCD320" runat="server" /><asp:TextBox ID="HNM320" runat="server" /><br />
    <asp:Button ID="読込開始" runat="server" Text="読込開始" />
    <asp:Button ID="前頁" runat="server" Text="前頁" />
    <asp:Button ID="次頁" runat="server" Text="次頁" />
    <asp:Button ID="全選択" runat="server" Text="全選択" />
    <asp:Button ID="選択解除" runat="server" Text="選択解除" />
    <asp:Button ID="読込中止" runat="server" Text="読込中止" />
    <asp:Label ID="TCD" runat="server" />
    <asp:Label ID="TNM" runat="server" />
    <asp:Label ID="Label319" runat="server" />
    <asp:Label ID="Label320" runat="server" />
    <asp:HiddenField ID="NENDO" runat="server" />
    <asp:HiddenField ID="TCD_INI" runat="server" />
    <asp:HiddenField ID="運用" runat="server" />
    <asp:HiddenField ID="userid" runat="server" />
    <asp:HiddenField ID="NOW_PAGE" runat="server" />
    <asp:HiddenField ID="TOP_HCD" runat="server" />
    <asp:HiddenField ID="LAST_HCD" runat="server" />
    <asp:HiddenField ID="MSG_STR" runat="server" />
    <asp:HiddenField ID="MSG_KBN" runat="server" />
  </form>
</body>
</html>
