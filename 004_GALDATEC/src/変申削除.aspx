<%@ Page Language="C#" AutoEventWireup="false" Inherits="GALDATEC.変申削除" %>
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
    <asp:Button ID="ButtonDefault" runat="server" Text="ButtonDefault" style="display:none" />
    <asp:Label ID="Label1" runat="server" />
    <asp:Label ID="年度" runat="server" />
    <asp:Label ID="Label8" runat="server" />
    <asp:Label ID="Label9" runat="server" />
    <asp:Label ID="TCD" runat="server" />
    <asp:Label ID="TNM" runat="server" />
    <asp:Label ID="HCD" runat="server" />
    <asp:Label ID="HNM" runat="server" />
    <asp:Label ID="Label15" runat="server" />
    <div><asp:CheckBox ID="CHK_Y01" runat="server" AutoPostBack="true" Text="様式第２" /></div>
    <div><asp:CheckBox ID="CHK_Y02" runat="server" AutoPostBack="true" Text="様式第４" /></div>
    <div><asp:CheckBox ID="CHK_Y03" runat="server" AutoPostBack="true" Text="様式第５" /></div>
    <div><asp:CheckBox ID="CHK_Y04" runat="server" AutoPostBack="true" Text="様式第６" /></div>
    <div><asp:CheckBox ID="CHK_Y05" runat="server" AutoPostBack="true" Text="様式第６－１" /></div>
    <div><asp:CheckBox ID="CHK_Y06" runat="server" AutoPostBack="true" Text="様式第６－２" /></div>
    <div><asp:CheckBox ID="CHK_Y07" runat="server" AutoPostBack="true" Text="様式第８－１附表" /></div>
    <div><asp:CheckBox ID="CHK_Y44" runat="server" AutoPostBack="true" Text="様式第８－１附表（続紙）" /></div>
    <div><asp:CheckBox ID="CHK_Y08" runat="server" AutoPostBack="true" Text="様式第８－１" /></div>
    <div><asp:CheckBox ID="CHK_Y09" runat="server" AutoPostBack="true" Text="様式第８－２附表" /></div>
    <div><asp:CheckBox ID="CHK_Y10" runat="server" AutoPostBack="true" Text="様式第８－２附表（続紙）" /></div>
    <div><asp:CheckBox ID="CHK_Y11" runat="server" AutoPostBack="true" Text="様式第８－２" /></div>
    <div><asp:CheckBox ID="CHK_Y12" runat="server" AutoPostBack="true" Text="様式第８－３附表" /></div>
    <div><asp:CheckBox ID="CHK_Y13" runat="server" AutoPostBack="true" Text="様式第８－３" /></div>
    <div><asp:CheckBox ID="CHK_Y14" runat="server" AutoPostBack="true" Text="様式第８－４附表" /></div>
    <div><asp:CheckBox ID="CHK_Y15" runat="server" AutoPostBack="true" Text="様式第８－４" /></div>
    <div><asp:CheckBox ID="CHK_Y16" runat="server" AutoPostBack="true" Text="様式第９－１附表" /></div>
    <div><asp:CheckBox ID="CHK_Y17" runat="server" AutoPostBack="true" Text="様式第９－１" /></div>
    <div><asp:CheckBox ID="CHK_Y18" runat="server" AutoPostBack="true" Text="様式第９－２附表" /></div>
    <div><asp:CheckBox ID="CHK_Y19" runat="server" AutoPostBack="true" Text="様式第９－２附表（続紙）" /></div>
    <div><asp:CheckBox ID="CHK_Y20" runat="server" AutoPostBack="true" Text="様式第９－２" /></div>
    <div><asp:CheckBox ID="CHK_Y21" runat="server" AutoPostBack="true" Text="様式第９－３附表" /></div>
    <div><asp:CheckBox ID="CHK_Y22" runat="server" AutoPostBack="true" Text="様式第９－３" /></div>
    <div><asp:CheckBox ID="CHK_Y23" runat="server" AutoPostBack="true" Text="様式第９－４附表" /></div>
    <div><asp:CheckBox ID="CHK_Y24" runat="server" AutoPostBack="true" Text="様式第９－４" /></div>
    <div><asp:CheckBox ID="CHK_Y25" runat="server" AutoPostBack="true" Text="様式第７－Ａ／７－Ｂ" /></div>
    <div><asp:CheckBox ID="CHK_Y26" runat="server" AutoPostBack="true" Text="様式第７－Ａ（続紙）" /></div>
    <div><asp:CheckBox ID="CHK_Y27" runat="server" AutoPostBack="true" Text="様式第７－１" /></div>
    <div><asp:CheckBox ID="CHK_Y28" runat="server" AutoPostBack="true" Text="様式第７－１（続紙）" /></div>
    <div><asp:CheckBox ID="CHK_Y29" runat="server" AutoPostBack="true" Text="様式第７－２" /></div>
    <div><asp:CheckBox ID="CHK_Y30" runat="server" AutoPostBack="true" Text="様式第７－２（続紙）" /></div>
    <div><asp:CheckBox ID="CHK_Y31" runat="server" AutoPostBack="true" Text="様式第７－３／７－４" /></div>
    <div><asp:CheckBox ID="CHK_Y32" runat="server" AutoPostBack="true" Text="様式第７－３（続紙）" /></div>
    <div><asp:CheckBox ID="CHK_Y33" runat="server" AutoPostBack="true" Text="様式第１０" /></div>
    <div><asp:CheckBox ID="CHK_Y34" runat="server" AutoPostBack="true" Text="様式第１０－１" /></div>
    <div><asp:CheckBox ID="CHK_Y35" runat="server" AutoPostBack="true" Text="様式第１０－２" /></div>
    <div><asp:CheckBox ID="CHK_Y36" runat="server" AutoPostBack="true" Text="様式第１１" /></div>
    <div><asp:CheckBox ID="CHK_Y37" runat="server" AutoPostBack="true" Text="様式第１２" /></div>
    <div><asp:CheckBox ID="CHK_Y38" runat="server" AutoPostBack="true" Text="様式第１" /></div>
    <div><asp:CheckBox ID="CHK_Y39" runat="server" AutoPostBack="true" Text="様式第１－２" /></div>
    <div><asp:CheckBox ID="CHK_Y40" runat="server" AutoPostBack="true" Text="交付要綱様式第３－４" /></div>
    <div><asp:CheckBox ID="CHK_Y41" runat="server" AutoPostBack="true" Text="交付要綱様式第３－４別紙" /></div>
    <div><asp:CheckBox ID="CHK_Y42" runat="server" AutoPostBack="true" Text="交付要綱様式第３－５" /></div>
    <div><asp:CheckBox ID="CHK_Y43" runat="server" AutoPostBack="true" Text="交付要綱様式第３－５別紙" /></div>
    <asp:Label ID="Label10" runat="server" />
    <asp:CheckBox ID="複保" runat="server" AutoPostBack="true" Text="複保" />
    <asp:Button ID="削除実行" runat="server" Text="削除実行" />
    <asp:Button ID="全選択" runat="server" Text="全選択" />
    <asp:Button ID="全解除" runat="server" Text="全解除" />
    <asp:Button ID="複数保険者" runat="server" Text="複数保険者" />
    <asp:Button ID="状況有無" runat="server" Text="状況有無" />
    <asp:Button ID="終了" runat="server" Text="終了" />
    <asp:HiddenField ID="SYSTEM1" runat="server" />
    <asp:HiddenField ID="KBN" runat="server" />
    <asp:HiddenField ID="INP" runat="server" />
    <asp:HiddenField ID="DIVX" runat="server" />
    <asp:HiddenField ID="USERID" runat="server" />
    <asp:HiddenField ID="MENU" runat="server" />
    <asp:HiddenField ID="TCD_INI" runat="server" />
    <asp:HiddenField ID="HCD_INI" runat="server" />
    <asp:HiddenField ID="HNM_INI" runat="server" />
    <asp:HiddenField ID="TUKIS" runat="server" />
    <asp:HiddenField ID="TUKIE" runat="server" />
    <asp:HiddenField ID="NENDOS" runat="server" />
    <asp:HiddenField ID="NENDOE" runat="server" />
    <asp:HiddenField ID="MSG_STR" runat="server" />
    <asp:HiddenField ID="MSG_KBN" runat="server" />
  </form>
</body>
</html>
