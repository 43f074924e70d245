<%@ Page Language="C#" AutoEventWireup="false" Inherits="GALDATEC.clsHMNT" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title>
<script type="text/javascript">
  // MSG_KBN "1" (set by the code with its result or error) shows MSG_STR, as 001's 基menu1 does.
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
    <asp:Label ID="頁" runat="server" />
    <asp:Label ID="Label3" runat="server" />
    <asp:Label ID="Label11" runat="server" />
    <asp:Label ID="Label5" runat="server" />
    <asp:Label ID="Label6" runat="server" />
    <asp:TextBox ID="TCD" runat="server" />
    <asp:Label ID="TNM" runat="server" />
    <asp:Label ID="Label9" runat="server" />
    <asp:Label ID="Label10" runat="server" />
    <asp:Label ID="Label12" runat="server" />
    <asp:Label ID="Label13" runat="server" />
    <asp:Label ID="Label14" runat="server" />
    <asp:Label ID="Label15" runat="server" />
    <asp:Label ID="Label16" runat="server" />
    <asp:Label ID="Label17" runat="server" />
    <asp:Label ID="Label18" runat="server" />
    <asp:Label ID="Label19" runat="server" />
    <asp:Label ID="Label22" runat="server" />
    <asp:Label ID="Label23" runat="server" />
    <asp:Label ID="Label24" runat="server" />
    <asp:Label ID="Label25" runat="server" />
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <asp:UpdatePanel ID="UpdatePanel1" runat="server"><ContentTemplate></ContentTemplate></asp:UpdatePanel>
    <asp:Button ID="ButtonDefault" runat="server" Text="ButtonDefault" style="display:none" />
    <%-- One insurer a row, under the names the code gives its columns. --%>
    <table>
      <tr><th>DEL</th><th>HCD</th><th>HNM</th><th>DIVA</th><th>KOUKBN</th><th>ZKM</th><th>HCD8</th><th>ZIP</th><th>ADD1</th><th>ADD2</th><th>OLDKBN</th><th>OLDHCD</th><th>NEWHCD</th></tr>
      <tr><td><asp:CheckBox ID="DEL01" runat="server" /></td><td><asp:TextBox ID="HCD01" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HNM01" runat="server" /></td><td><asp:DropDownList ID="DIVA01" runat="server" /></td><td><asp:CheckBox ID="KOUKBN01" runat="server" /></td><td><asp:CheckBox ID="ZKM01" runat="server" /></td><td><asp:TextBox ID="HCD801" runat="server" /></td><td><asp:TextBox ID="ZIP01" runat="server" /></td><td><asp:TextBox ID="ADD101" runat="server" /></td><td><asp:TextBox ID="ADD201" runat="server" /></td><td><asp:CheckBox ID="OLDKBN01" runat="server" /></td><td><asp:TextBox ID="OLDHCD01" runat="server" /></td><td><asp:TextBox ID="NEWHCD01" runat="server" AutoPostBack="true" /></td></tr>
      <tr><td><asp:CheckBox ID="DEL02" runat="server" /></td><td><asp:TextBox ID="HCD02" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HNM02" runat="server" /></td><td><asp:DropDownList ID="DIVA02" runat="server" /></td><td><asp:CheckBox ID="KOUKBN02" runat="server" /></td><td><asp:CheckBox ID="ZKM02" runat="server" /></td><td><asp:TextBox ID="HCD802" runat="server" /></td><td><asp:TextBox ID="ZIP02" runat="server" /></td><td><asp:TextBox ID="ADD102" runat="server" /></td><td><asp:TextBox ID="ADD202" runat="server" /></td><td><asp:CheckBox ID="OLDKBN02" runat="server" /></td><td><asp:TextBox ID="OLDHCD02" runat="server" /></td><td><asp:TextBox ID="NEWHCD02" runat="server" AutoPostBack="true" /></td></tr>
      <tr><td><asp:CheckBox ID="DEL03" runat="server" /></td><td><asp:TextBox ID="HCD03" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HNM03" runat="server" /></td><td><asp:DropDownList ID="DIVA03" runat="server" /></td><td><asp:CheckBox ID="KOUKBN03" runat="server" /></td><td><asp:CheckBox ID="ZKM03" runat="server" /></td><td><asp:TextBox ID="HCD803" runat="server" /></td><td><asp:TextBox ID="ZIP03" runat="server" /></td><td><asp:TextBox ID="ADD103" runat="server" /></td><td><asp:TextBox ID="ADD203" runat="server" /></td><td><asp:CheckBox ID="OLDKBN03" runat="server" /></td><td><asp:TextBox ID="OLDHCD03" runat="server" /></td><td><asp:TextBox ID="NEWHCD03" runat="server" AutoPostBack="true" /></td></tr>
      <tr><td><asp:CheckBox ID="DEL04" runat="server" /></td><td><asp:TextBox ID="HCD04" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HNM04" runat="server" /></td><td><asp:DropDownList ID="DIVA04" runat="server" /></td><td><asp:CheckBox ID="KOUKBN04" runat="server" /></td><td><asp:CheckBox ID="ZKM04" runat="server" /></td><td><asp:TextBox ID="HCD804" runat="server" /></td><td><asp:TextBox ID="ZIP04" runat="server" /></td><td><asp:TextBox ID="ADD104" runat="server" /></td><td><asp:TextBox ID="ADD204" runat="server" /></td><td><asp:CheckBox ID="OLDKBN04" runat="server" /></td><td><asp:TextBox ID="OLDHCD04" runat="server" /></td><td><asp:TextBox ID="NEWHCD04" runat="server" AutoPostBack="true" /></td></tr>
      <tr><td><asp:CheckBox ID="DEL05" runat="server" /></td><td><asp:TextBox ID="HCD05" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HNM05" runat="server" /></td><td><asp:DropDownList ID="DIVA05" runat="server" /></td><td><asp:CheckBox ID="KOUKBN05" runat="server" /></td><td><asp:CheckBox ID="ZKM05" runat="server" /></td><td><asp:TextBox ID="HCD805" runat="server" /></td><td><asp:TextBox ID="ZIP05" runat="server" /></td><td><asp:TextBox ID="ADD105" runat="server" /></td><td><asp:TextBox ID="ADD205" runat="server" /></td><td><asp:CheckBox ID="OLDKBN05" runat="server" /></td><td><asp:TextBox ID="OLDHCD05" runat="server" /></td><td><asp:TextBox ID="NEWHCD05" runat="server" AutoPostBack="true" /></td></tr>
      <tr><td><asp:CheckBox ID="DEL06" runat="server" /></td><td><asp:TextBox ID="HCD06" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HNM06" runat="server" /></td><td><asp:DropDownList ID="DIVA06" runat="server" /></td><td><asp:CheckBox ID="KOUKBN06" runat="server" /></td><td><asp:CheckBox ID="ZKM06" runat="server" /></td><td><asp:TextBox ID="HCD806" runat="server" /></td><td><asp:TextBox ID="ZIP06" runat="server" /></td><td><asp:TextBox ID="ADD106" runat="server" /></td><td><asp:TextBox ID="ADD206" runat="server" /></td><td><asp:CheckBox ID="OLDKBN06" runat="server" /></td><td><asp:TextBox ID="OLDHCD06" runat="server" /></td><td><asp:TextBox ID="NEWHCD06" runat="server" AutoPostBack="true" /></td></tr>
      <tr><td><asp:CheckBox ID="DEL07" runat="server" /></td><td><asp:TextBox ID="HCD07" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HNM07" runat="server" /></td><td><asp:DropDownList ID="DIVA07" runat="server" /></td><td><asp:CheckBox ID="KOUKBN07" runat="server" /></td><td><asp:CheckBox ID="ZKM07" runat="server" /></td><td><asp:TextBox ID="HCD807" runat="server" /></td><td><asp:TextBox ID="ZIP07" runat="server" /></td><td><asp:TextBox ID="ADD107" runat="server" /></td><td><asp:TextBox ID="ADD207" runat="server" /></td><td><asp:CheckBox ID="OLDKBN07" runat="server" /></td><td><asp:TextBox ID="OLDHCD07" runat="server" /></td><td><asp:TextBox ID="NEWHCD07" runat="server" AutoPostBack="true" /></td></tr>
      <tr><td><asp:CheckBox ID="DEL08" runat="server" /></td><td><asp:TextBox ID="HCD08" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HNM08" runat="server" /></td><td><asp:DropDownList ID="DIVA08" runat="server" /></td><td><asp:CheckBox ID="KOUKBN08" runat="server" /></td><td><asp:CheckBox ID="ZKM08" runat="server" /></td><td><asp:TextBox ID="HCD808" runat="server" /></td><td><asp:TextBox ID="ZIP08" runat="server" /></td><td><asp:TextBox ID="ADD108" runat="server" /></td><td><asp:TextBox ID="ADD208" runat="server" /></td><td><asp:CheckBox ID="OLDKBN08" runat="server" /></td><td><asp:TextBox ID="OLDHCD08" runat="server" /></td><td><asp:TextBox ID="NEWHCD08" runat="server" AutoPostBack="true" /></td></tr>
      <tr><td><asp:CheckBox ID="DEL09" runat="server" /></td><td><asp:TextBox ID="HCD09" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HNM09" runat="server" /></td><td><asp:DropDownList ID="DIVA09" runat="server" /></td><td><asp:CheckBox ID="KOUKBN09" runat="server" /></td><td><asp:CheckBox ID="ZKM09" runat="server" /></td><td><asp:TextBox ID="HCD809" runat="server" /></td><td><asp:TextBox ID="ZIP09" runat="server" /></td><td><asp:TextBox ID="ADD109" runat="server" /></td><td><asp:TextBox ID="ADD209" runat="server" /></td><td><asp:CheckBox ID="OLDKBN09" runat="server" /></td><td><asp:TextBox ID="OLDHCD09" runat="server" /></td><td><asp:TextBox ID="NEWHCD09" runat="server" AutoPostBack="true" /></td></tr>
      <tr><td><asp:CheckBox ID="DEL10" runat="server" /></td><td><asp:TextBox ID="HCD10" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HNM10" runat="server" /></td><td><asp:DropDownList ID="DIVA10" runat="server" /></td><td><asp:CheckBox ID="KOUKBN10" runat="server" /></td><td><asp:CheckBox ID="ZKM10" runat="server" /></td><td><asp:TextBox ID="HCD810" runat="server" /></td><td><asp:TextBox ID="ZIP10" runat="server" /></td><td><asp:TextBox ID="ADD110" runat="server" /></td><td><asp:TextBox ID="ADD210" runat="server" /></td><td><asp:CheckBox ID="OLDKBN10" runat="server" /></td><td><asp:TextBox ID="OLDHCD10" runat="server" /></td><td><asp:TextBox ID="NEWHCD10" runat="server" AutoPostBack="true" /></td></tr>
      <tr><td><asp:CheckBox ID="DEL11" runat="server" /></td><td><asp:TextBox ID="HCD11" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HNM11" runat="server" /></td><td><asp:DropDownList ID="DIVA11" runat="server" /></td><td><asp:CheckBox ID="KOUKBN11" runat="server" /></td><td><asp:CheckBox ID="ZKM11" runat="server" /></td><td><asp:TextBox ID="HCD811" runat="server" /></td><td><asp:TextBox ID="ZIP11" runat="server" /></td><td><asp:TextBox ID="ADD111" runat="server" /></td><td><asp:TextBox ID="ADD211" runat="server" /></td><td><asp:CheckBox ID="OLDKBN11" runat="server" /></td><td><asp:TextBox ID="OLDHCD11" runat="server" /></td><td><asp:TextBox ID="NEWHCD11" runat="server" AutoPostBack="true" /></td></tr>
      <tr><td><asp:CheckBox ID="DEL12" runat="server" /></td><td><asp:TextBox ID="HCD12" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HNM12" runat="server" /></td><td><asp:DropDownList ID="DIVA12" runat="server" /></td><td><asp:CheckBox ID="KOUKBN12" runat="server" /></td><td><asp:CheckBox ID="ZKM12" runat="server" /></td><td><asp:TextBox ID="HCD812" runat="server" /></td><td><asp:TextBox ID="ZIP12" runat="server" /></td><td><asp:TextBox ID="ADD112" runat="server" /></td><td><asp:TextBox ID="ADD212" runat="server" /></td><td><asp:CheckBox ID="OLDKBN12" runat="server" /></td><td><asp:TextBox ID="OLDHCD12" runat="server" /></td><td><asp:TextBox ID="NEWHCD12" runat="server" AutoPostBack="true" /></td></tr>
    </table>
    <asp:Label ID="NHNM01" runat="server" />
    <asp:Label ID="NHNM02" runat="server" />
    <asp:Label ID="NHNM03" runat="server" />
    <asp:Label ID="NHNM04" runat="server" />
    <asp:Label ID="NHNM05" runat="server" />
    <asp:Label ID="NHNM06" runat="server" />
    <asp:Label ID="NHNM07" runat="server" />
    <asp:Label ID="NHNM08" runat="server" />
    <asp:Label ID="NHNM09" runat="server" />
    <asp:Label ID="NHNM10" runat="server" />
    <asp:Label ID="NHNM11" runat="server" />
    <asp:Label ID="NHNM12" runat="server" />
    <asp:Button ID="登録ボタン" runat="server" Text="登録ボタン" />
    <asp:Button ID="戻るボタン" runat="server" Text="戻るボタン" />
    <asp:Button ID="前頁" runat="server" Text="前頁" />
    <asp:Button ID="次頁" runat="server" Text="次頁" />
    <asp:Button ID="行複写" runat="server" Text="行複写" />
    <asp:Button ID="行挿入" runat="server" Text="行挿入" />
    <asp:Button ID="行削除" runat="server" Text="行削除" />
    <asp:HiddenField ID="SYS" runat="server" />
    <asp:HiddenField ID="TCD_INI" runat="server" />
    <asp:HiddenField ID="menu" runat="server" />
    <asp:HiddenField ID="NOW_PAGE" runat="server" />
    <asp:HiddenField ID="MSG_STR" runat="server" />
    <asp:HiddenField ID="MSG_KBN" runat="server" />
  </form>
</body>
</html>
