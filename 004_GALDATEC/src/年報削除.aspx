<%@ Page Language="C#" AutoEventWireup="false" Inherits="GALDATEC.年報削除" %>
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
    <asp:Label ID="Label8" runat="server" />
    <asp:Label ID="年度" runat="server" />
    <asp:Label ID="Label9" runat="server" />
    <asp:Label ID="TCD" runat="server" />
    <asp:Label ID="TNM" runat="server" />
    <asp:Label ID="Label15" runat="server" />
    <asp:Label ID="HCD" runat="server" />
    <asp:Label ID="HNM" runat="server" />
    <div><asp:CheckBox ID="CHK_Y01" runat="server" AutoPostBack="true" Text="Ａ表" /></div>
    <div><asp:CheckBox ID="CHK_Y02" runat="server" AutoPostBack="true" Text="Ｂ表（１）" /></div>
    <div><asp:CheckBox ID="CHK_Y03" runat="server" AutoPostBack="true" Text="Ｂ表（２）" /></div>
    <div><asp:CheckBox ID="CHK_Y04" runat="server" AutoPostBack="true" Text="Ｂ表（３）" /></div>
    <div><asp:CheckBox ID="CHK_Y05" runat="server" AutoPostBack="true" Text="Ｂ表（４）" /></div>
    <div><asp:CheckBox ID="CHK_Y06" runat="server" AutoPostBack="true" Text="Ｃ表" /></div>
    <div><asp:CheckBox ID="CHK_Y07" runat="server" AutoPostBack="true" Text="Ｄ表" /></div>
    <div><asp:CheckBox ID="CHK_Y08" runat="server" AutoPostBack="true" Text="Ｅ表（１）" /></div>
    <div><asp:CheckBox ID="CHK_Y09" runat="server" AutoPostBack="true" Text="Ｅ表（２）" /></div>
    <div><asp:CheckBox ID="CHK_Y10" runat="server" AutoPostBack="true" Text="Ｅ表（３）" /></div>
    <div><asp:CheckBox ID="CHK_Y11" runat="server" AutoPostBack="true" Text="Ｆ表" /></div>
    <div><asp:CheckBox ID="CHK_Y12" runat="server" AutoPostBack="true" Text="Ｇ表" /></div>
    <div><asp:CheckBox ID="CHK_Y13" runat="server" AutoPostBack="true" Text="Ｂ表（１）（都道府県）" /></div>
    <div><asp:CheckBox ID="CHK_Y14" runat="server" AutoPostBack="true" Text="Ｅ表（１）（都道府県）" /></div>
    <asp:Label ID="Label28" runat="server" />
    <asp:Label ID="Label29" runat="server" />
    <asp:Label ID="Label32" runat="server" />
    <asp:TextBox ID="SYYYY" runat="server" />
    <asp:Label ID="Label33" runat="server" />
    <asp:TextBox ID="EYYYY" runat="server" />
    <asp:Label ID="Label34" runat="server" />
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
    <asp:HiddenField ID="NENDOS" runat="server" />
    <asp:HiddenField ID="NENDOE" runat="server" />
    <asp:HiddenField ID="MSG_STR" runat="server" />
    <asp:HiddenField ID="MSG_KBN" runat="server" />
  </form>
</body>
</html>
