<%@ Page Language="C#" AutoEventWireup="false" Inherits="GALDATEC.別添2削除" %>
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
    <div><asp:CheckBox ID="CHK_JISB2" runat="server" AutoPostBack="true" Text="別添２" />
    <asp:CheckBox ID="CHK_B2DEL_H" runat="server" AutoPostBack="true" Text="変更申請" />
    <asp:CheckBox ID="CHK_B2DEL_J" runat="server" AutoPostBack="true" Text="実績報告" /></div>
    <asp:Label ID="Label16" runat="server" />
    <asp:Label ID="Label17" runat="server" />
    <div><asp:CheckBox ID="CHK_JISB22" runat="server" AutoPostBack="true" Text="別添２－２" />
    <asp:CheckBox ID="CHK_B22DEL_H" runat="server" AutoPostBack="true" Text="変更申請" />
    <asp:CheckBox ID="CHK_B22DEL_J" runat="server" AutoPostBack="true" Text="実績報告" /></div>
    <asp:Label ID="Label2" runat="server" />
    <asp:Label ID="Label3" runat="server" />
    <asp:Label ID="Label25" runat="server" />
    <asp:Label ID="Label26" runat="server" />
    <asp:TextBox ID="SYY" runat="server" AutoPostBack="true" />
    <asp:TextBox ID="EYY" runat="server" AutoPostBack="true" />
    <asp:Label ID="Label33" runat="server" />
    <asp:Label ID="Label34" runat="server" />
    <asp:CheckBox ID="複保" runat="server" AutoPostBack="true" Text="複保" />
    <asp:Button ID="削除実行" runat="server" Text="削除実行" />
    <asp:Button ID="全選択" runat="server" Text="全選択" />
    <asp:Button ID="全解除" runat="server" Text="全解除" />
    <asp:Button ID="複数保険者" runat="server" Text="複数保険者" />
    <asp:Button ID="状況有無H" runat="server" Text="状況有無（変更申請）" />
    <asp:Button ID="状況有無J" runat="server" Text="状況有無（実績報告）" />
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
