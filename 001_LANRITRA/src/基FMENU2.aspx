<%@ Page Language="C#" AutoEventWireup="false" Inherits="LANRITRA.基FMENU2" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title>
<script type="text/javascript">
  // The code's state in hidden fields: MSG_KBN "1" shows MSG_STR; a step left in 処理 (チェック処理,
  // チェック表示, ERR確認処理, 出力処理, ダウンロード, 読込処理) goes on through the hidden Button3, a full
  // postback; 処理 is cleared once the click is made (the answer to the download is the file, not a new
  // page, so the field would keep its value and a later postback would send the file again). The
  // 確認YesNo popup's 「はい」 posts Button2, 「いいえ」 Button4 (both read 確認番号).
  window.onload = function () {
    var kbn = document.getElementById("MSG_KBN");
    if (kbn && kbn.value === "1") {
      kbn.value = "";
      alert(document.getElementById("MSG_STR").value);
    }
    var shori = document.getElementById("処理");
    if (shori && shori.value !== "") {
      if (shori.value === "出力処理" || shori.value === "読込処理") {
        document.getElementById("実行中Dialog").style.display = "block";
      }
      document.getElementById("Button3").click();
      shori.value = "";
    }
  };
</script>
</head>
<body id="bodyid" runat="server">
  <form id="form1" runat="server">
    <asp:Label ID="Label1" runat="server" Text="保険基盤安定 データ入出力（都道府県）" />
    <asp:Label ID="Label5" runat="server" Text="年度" />
    <asp:Label ID="年度" runat="server" />
    <asp:Label ID="Label6" runat="server" Text="都道府県" />
    <asp:Label ID="TCD" runat="server" />
    <asp:TextBox ID="TNAME" runat="server" />
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <asp:UpdatePanel ID="UpdatePanel1" runat="server"><ContentTemplate></ContentTemplate></asp:UpdatePanel>
    <asp:Label ID="Label20" runat="server" Text="入力ファイル" />
    <asp:FileUpload ID="FileUp市" runat="server" Visible="false" />
    <asp:FileUpload ID="FileUp県" runat="server" />
    <asp:UpdatePanel ID="UpdatePanel3" runat="server"><ContentTemplate></ContentTemplate></asp:UpdatePanel>
    <asp:Label ID="Label12" runat="server" />
    <asp:CheckBox ID="圧縮ファイル" runat="server" Text="圧縮ファイル" />
    <asp:CheckBox ID="ﾈｯﾄﾜｰｸ報告" runat="server" Text="ネットワーク報告" />
    <asp:Label ID="Label4" runat="server" />
    <asp:Label ID="Label7" runat="server" />
    <asp:Label ID="処理1" runat="server" />
    <asp:Label ID="Label13" runat="server" Text="入出力" />
    <asp:RadioButton ID="入出1" runat="server" GroupName="入出" Text="出力" AutoPostBack="true" />
    <asp:RadioButton ID="入出2" runat="server" GroupName="入出" Text="入力" AutoPostBack="true" />
    <asp:Button ID="事業月報保険者" runat="server" Text="実行" />
    <asp:Button ID="終了" runat="server" Text="終了" />
    <asp:UpdatePanel ID="UpdatePanel2" runat="server"><ContentTemplate></ContentTemplate></asp:UpdatePanel>
    <asp:Button ID="DummyButton" runat="server" Text="DummyButton" style="display:none" OnClientClick="return false;" />
    <ajaxToolkit:ModalPopupExtender ID="確認YesNo" runat="server" TargetControlID="DummyButton" PopupControlID="pnl確認YesNo" />
    <ajaxToolkit:ModalPopupExtender ID="実行中" runat="server" TargetControlID="DummyButton" PopupControlID="実行中Dialog" />
    <asp:Panel ID="pnl確認YesNo" runat="server">
    <asp:Panel ID="Panel9" runat="server">
    <asp:Panel ID="Panel5" runat="server">
    <asp:Label ID="Label3" runat="server" Text="確認" /></asp:Panel>
    <asp:Panel ID="Panel7" runat="server">
    <asp:Label ID="確認MES1" runat="server" />
    <asp:Label ID="確認MES2" runat="server" /></asp:Panel>
    <asp:Button ID="確認YES" runat="server" Text="はい" OnClientClick="document.getElementById('pnl確認YesNo').style.display = 'none'; document.getElementById('Button2').click(); return false;" />
    <asp:Button ID="確認NO" runat="server" Text="いいえ" OnClientClick="document.getElementById('pnl確認YesNo').style.display = 'none'; document.getElementById('Button4').click(); return false;" />
    </asp:Panel></asp:Panel>
    <asp:Panel ID="実行中Dialog" runat="server">
    <asp:Panel ID="panel99" runat="server">
    <asp:Image ID="Image2" runat="server" AlternateText="実行中" />
    <asp:Label ID="Label2" runat="server" Text="実行中" />
    <asp:Label ID="Label8" runat="server" />
    <asp:Label ID="実行MES" runat="server" /></asp:Panel></asp:Panel>
    <asp:Button ID="Button2" runat="server" Text="Button2" style="display:none" />
    <asp:Button ID="Button3" runat="server" Text="Button3" style="display:none" />
    <asp:Button ID="Button4" runat="server" Text="Button4" style="display:none" />
    <asp:HiddenField ID="userid" runat="server" />
    <asp:HiddenField ID="menu" runat="server" />
    <asp:HiddenField ID="年度_SV" runat="server" />
    <asp:HiddenField ID="TCD_SV" runat="server" />
    <asp:HiddenField ID="opt3" runat="server" />
    <asp:HiddenField ID="運用" runat="server" />
    <asp:HiddenField ID="LV" runat="server" />
    <asp:HiddenField ID="DWNAME" runat="server" />
    <asp:HiddenField ID="DWPATH" runat="server" />
    <asp:HiddenField ID="処理" runat="server" />
    <asp:HiddenField ID="確認番号" runat="server" />
    <asp:HiddenField ID="YES処理" runat="server" />
    <asp:HiddenField ID="NO処理" runat="server" />
    <asp:HiddenField ID="継続番号" runat="server" />
    <asp:HiddenField ID="upPATH" runat="server" />
    <asp:HiddenField ID="upNAME" runat="server" />
    <asp:HiddenField ID="ﾈｯﾄ選択" runat="server" />
    <asp:HiddenField ID="NETWORK" runat="server" />
    <asp:HiddenField ID="NETREPORT" runat="server" />
    <asp:HiddenField ID="MSG_STR" runat="server" />
    <asp:HiddenField ID="MSG_KBN" runat="server" />
  </form>
</body>
</html>
