<%@ Page Language="C#" AutoEventWireup="false" Inherits="GALDATEC.基礎削除" %>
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
    <asp:Label ID="年月" runat="server" />
    <asp:Label ID="Label8" runat="server" />
    <asp:Label ID="Label9" runat="server" />
    <asp:Label ID="TCD" runat="server" />
    <asp:Label ID="TNM" runat="server" />
    <asp:Label ID="HCD" runat="server" />
    <asp:Label ID="HNM" runat="server" />
    <asp:Label ID="Label14" runat="server" />
    <asp:Label ID="Label15" runat="server" />
    <div><asp:CheckBox ID="CHK_Y01" runat="server" AutoPostBack="true" Text="KISOC01～KISOC03（DIV 1）" /></div>
    <div><asp:CheckBox ID="CHK_Y02" runat="server" AutoPostBack="true" Text="KISOC01～KISOC03（DIV 2）" /></div>
    <div><asp:CheckBox ID="CHK_Y03" runat="server" AutoPostBack="true" Text="KISOC01～KISOC03（DIV 3）" /></div>
    <div><asp:CheckBox ID="CHK_Y04" runat="server" AutoPostBack="true" Text="KISOC01～KISOC03（DIV 4）" /></div>
    <div><asp:CheckBox ID="CHK_Y05" runat="server" AutoPostBack="true" Text="KISOC01～KISOC03（DIV 5）" /></div>
    <div><asp:CheckBox ID="CHK_Y06" runat="server" AutoPostBack="true" Text="KISOF01～KISOF03（DIV 1）" /></div>
    <div><asp:CheckBox ID="CHK_Y07" runat="server" AutoPostBack="true" Text="KISOF01～KISOF03（DIV 2）" /></div>
    <div><asp:CheckBox ID="CHK_Y08" runat="server" AutoPostBack="true" Text="KISOF01～KISOF03（DIV 3）" /></div>
    <div><asp:CheckBox ID="CHK_Y09" runat="server" AutoPostBack="true" Text="KISOF04～KISOF06（DIV 5）" /></div>
    <div><asp:CheckBox ID="CHK_Y10" runat="server" AutoPostBack="true" Text="KISOF04～KISOF06（DIV 8）" /></div>
    <div><asp:CheckBox ID="CHK_Y11" runat="server" AutoPostBack="true" Text="CHOC41～CHOC48（DIV 1）" /></div>
    <div><asp:CheckBox ID="CHK_Y12" runat="server" AutoPostBack="true" Text="CHOC41～CHOC48（DIV 2）" /></div>
    <div><asp:CheckBox ID="CHK_Y13" runat="server" AutoPostBack="true" Text="CHOC41～CHOC48（DIV 3）" /></div>
    <div><asp:CheckBox ID="CHK_Y14" runat="server" AutoPostBack="true" Text="CHOC41～CHOC48（DIV 4）" /></div>
    <div><asp:CheckBox ID="CHK_Y15" runat="server" AutoPostBack="true" Text="CHOC49～CHOC57（DIV 1）" /></div>
    <div><asp:CheckBox ID="CHK_Y16" runat="server" AutoPostBack="true" Text="CHOC49～CHOC57（DIV 2）" /></div>
    <div><asp:CheckBox ID="CHK_Y17" runat="server" AutoPostBack="true" Text="CHOC49～CHOC57（DIV 3）" /></div>
    <div><asp:CheckBox ID="CHK_Y18" runat="server" AutoPostBack="true" Text="CHOC49～CHOC57（DIV 4）" /></div>
    <div><asp:CheckBox ID="CHK_Y19" runat="server" AutoPostBack="true" Text="CHOC41～CHOC48（DIV 5）" /></div>
    <div><asp:CheckBox ID="CHK_Y20" runat="server" AutoPostBack="true" Text="CHOC49～CHOC57（DIV 5）" /></div>
    <div><asp:CheckBox ID="CHK_Y21" runat="server" AutoPostBack="true" Text="CHOF61～CHOF68（DIV 1）" /></div>
    <div><asp:CheckBox ID="CHK_Y22" runat="server" AutoPostBack="true" Text="CHOF61～CHOF68（DIV 2）" /></div>
    <div><asp:CheckBox ID="CHK_Y23" runat="server" AutoPostBack="true" Text="CHOF61～CHOF68（DIV 3）" /></div>
    <div><asp:CheckBox ID="CHK_Y24" runat="server" AutoPostBack="true" Text="CHOF61～CHOF68（DIV 5）" /></div>
    <div><asp:CheckBox ID="CHK_Y25" runat="server" AutoPostBack="true" Text="CHOF61～CHOF68（DIV 8）" /></div>
    <div><asp:CheckBox ID="CHK_Y26" runat="server" AutoPostBack="true" Text="CHOF69～CHOF77（DIV 1）" /></div>
    <div><asp:CheckBox ID="CHK_Y27" runat="server" AutoPostBack="true" Text="CHOF69～CHOF77（DIV 2）" /></div>
    <div><asp:CheckBox ID="CHK_Y28" runat="server" AutoPostBack="true" Text="CHOF69～CHOF77（DIV 3）" /></div>
    <div><asp:CheckBox ID="CHK_Y29" runat="server" AutoPostBack="true" Text="CHOF69～CHOF77（DIV 5）" /></div>
    <div><asp:CheckBox ID="CHK_Y30" runat="server" AutoPostBack="true" Text="CHOF69～CHOF77（DIV 8）" /></div>
    <asp:Label ID="Label25" runat="server" />
    <asp:Label ID="Label26" runat="server" />
    <asp:TextBox ID="SYM" runat="server" />
    <asp:TextBox ID="EYM" runat="server" />
    <asp:Label ID="Label29" runat="server" />
    <asp:Label ID="Label30" runat="server" />
    <asp:Label ID="Label35" runat="server" />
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
    <asp:HiddenField ID="MSG_STR" runat="server" />
    <asp:HiddenField ID="MSG_KBN" runat="server" />
  </form>
</body>
</html>
