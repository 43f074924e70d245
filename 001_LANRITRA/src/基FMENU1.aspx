<%@ Page Language="C#" AutoEventWireup="false" Inherits="LANRITRA.基FMENU1" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title>
<script type="text/javascript">
  // The code's state in hidden fields: MSG_KBN "1" shows MSG_STR; 処理 "ダウンロード" (after Button2 made
  // the archive), "読込処理" (the YesNo popup's 「はい」, or the return from NET読選) and "読込後処理"
  // (after the unpacking) go on through the hidden Button3, a full postback; 処理 is cleared once the
  // click is made (the answer to the download is the file, not a new page, so the field would keep
  // its value and a later postback would send the file again).
  // YesNo (read): 「はい」 goes to NET読選 through Button4 where the network selection is on
  // (運用環境.NETSELECT "1"), else straight to the load; 「いいえ」 drops the uploaded file through Button5.
  // YesNo2 (create): 「はい」 runs the output through Button2; 「いいえ」 closes the popup.
  window.onload = function () {
    var kbn = document.getElementById("MSG_KBN");
    if (kbn && kbn.value === "1") {
      kbn.value = "";
      alert(document.getElementById("MSG_STR").value);
    }
    var shori = document.getElementById("処理");
    if (shori && (shori.value === "ダウンロード" || shori.value === "読込処理" || shori.value === "読込後処理")) {
      document.getElementById("Button3").click();
      shori.value = "";
    }
  };
  function 読込はい() {
    document.getElementById("pnlYesNo").style.display = "none";
    if (document.getElementById("ﾈｯﾄ選択").value === "1") {
      document.getElementById("Button4").click();
    } else {
      document.getElementById("処理").value = "読込処理";
      document.getElementById("実行中Dialog").style.display = "block";
      document.getElementById("Button3").click();
    }
    return false;
  }
  function 作成はい() {
    document.getElementById("pnlYesNo2").style.display = "none";
    document.getElementById("実行中Dialog").style.display = "block";
    document.getElementById("Button2").click();
    return false;
  }
</script>
</head>
<body id="bodyid" runat="server">
  <form id="form1" runat="server">
    <asp:Label ID="Label1" runat="server" Text="保険基盤安定 データ入出力" />
    <asp:Label ID="Label5" runat="server" Text="年度" />
    <asp:Label ID="年度" runat="server" />
    <asp:Label ID="Label6" runat="server" Text="都道府県" />
    <asp:Label ID="TCD" runat="server" />
    <asp:TextBox ID="TNAME" runat="server" />
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <asp:UpdatePanel ID="UpdatePanel1" runat="server"><ContentTemplate></ContentTemplate></asp:UpdatePanel>
    <asp:Label ID="Label20" runat="server" Text="入力ファイル" />
    <asp:FileUpload ID="FileUp市" runat="server" />
    <asp:FileUpload ID="FileUp県" runat="server" />
    <asp:UpdatePanel ID="UpdatePanel3" runat="server"><ContentTemplate></ContentTemplate></asp:UpdatePanel>
    <asp:Label ID="Label9" runat="server" Text="保険者" />
    <asp:Label ID="HCD" runat="server" />
    <asp:TextBox ID="HNAME" runat="server" />
    <asp:Label ID="Label12" runat="server" />
    <asp:CheckBox ID="圧縮ファイル" runat="server" Text="圧縮ファイル" />
    <asp:CheckBox ID="ﾈｯﾄﾜｰｸ報告" runat="server" Text="ネットワーク報告" />
    <asp:Label ID="Label4" runat="server" />
    <asp:Label ID="Label7" runat="server" />
    <asp:Label ID="処理1" runat="server" />
    <asp:Label ID="Label13" runat="server" Text="入出力" />
    <asp:RadioButton ID="入出1" runat="server" GroupName="入出" Text="出力" AutoPostBack="true" />
    <asp:RadioButton ID="入出2" runat="server" GroupName="入出" Text="入力" AutoPostBack="true" />
    <asp:Label ID="Label26" runat="server" Text="種別" />
    <asp:RadioButton ID="種別1" runat="server" GroupName="種別" Text="種別1" />
    <asp:RadioButton ID="種別2" runat="server" GroupName="種別" Text="種別2" />
    <asp:Label ID="Label37" runat="server" Text="出力先" />
    <asp:RadioButton ID="出力先1" runat="server" GroupName="出力先" Text="都道府県へ報告" />
    <asp:RadioButton ID="出力先2" runat="server" GroupName="出力先" Text="ダウンロード" />
    <asp:Button ID="事業月報保険者" runat="server" Text="実行" />
    <asp:Button ID="報告ボタン" runat="server" Text="報告" />
    <asp:Button ID="条件ボタン" runat="server" Text="条件" />
    <asp:Button ID="終了" runat="server" Text="終了" />
    <asp:UpdatePanel ID="UpdatePanel2" runat="server"><ContentTemplate></ContentTemplate></asp:UpdatePanel>
    <asp:Button ID="DummyButton" runat="server" Text="DummyButton" style="display:none" OnClientClick="return false;" />
    <ajaxToolkit:ModalPopupExtender ID="YesNo" runat="server" TargetControlID="DummyButton" PopupControlID="pnlYesNo" />
    <ajaxToolkit:ModalPopupExtender ID="YesNo2" runat="server" TargetControlID="DummyButton" PopupControlID="pnlYesNo2" />
    <ajaxToolkit:ModalPopupExtender ID="実行中" runat="server" TargetControlID="DummyButton" PopupControlID="実行中Dialog" />
    <asp:Panel ID="pnlYesNo" runat="server">
    <asp:Panel ID="pnlY" runat="server">
    <asp:Panel ID="Panel6" runat="server">
    <asp:Label ID="Label14" runat="server" Text="確認" /></asp:Panel>
    <asp:Panel ID="Panel8" runat="server">
    <asp:Label ID="YesNoMes" runat="server" />
    <asp:Label ID="YesNoMes2" runat="server" /></asp:Panel>
    <asp:Button ID="btnYes" runat="server" Text="はい" OnClientClick="return 読込はい();" />
    <asp:Button ID="btnNo" runat="server" Text="いいえ" OnClientClick="document.getElementById('Button5').click(); return false;" />
    </asp:Panel></asp:Panel>
    <asp:Panel ID="pnlYesNo2" runat="server">
    <asp:Panel ID="pnlY2" runat="server">
    <asp:Panel ID="Panel3" runat="server">
    <asp:Label ID="Label2" runat="server" Text="確認" /></asp:Panel>
    <asp:Panel ID="Panel4" runat="server">
    <asp:Label ID="YesNoMes21" runat="server" />
    <asp:Label ID="YesNoMes22" runat="server" /></asp:Panel>
    <asp:Button ID="btnYes2" runat="server" Text="はい" OnClientClick="return 作成はい();" />
    <asp:Button ID="btnNo2" runat="server" Text="いいえ" OnClientClick="document.getElementById('pnlYesNo2').style.display = 'none'; return false;" />
    </asp:Panel></asp:Panel>
    <asp:Panel ID="実行中Dialog" runat="server">
    <asp:Panel ID="panel99" runat="server">
    <asp:Image ID="Image2" runat="server" AlternateText="実行中" /></asp:Panel></asp:Panel>
    <asp:Button ID="Button2" runat="server" Text="Button2" style="display:none" />
    <asp:Button ID="Button3" runat="server" Text="Button3" style="display:none" />
    <asp:Button ID="Button4" runat="server" Text="Button4" style="display:none" />
    <asp:Button ID="Button5" runat="server" Text="Button5" style="display:none" />
    <asp:Button ID="市町村読込実行" runat="server" Text="市町村読込実行" style="display:none" />
    <asp:HiddenField ID="userid" runat="server" />
    <asp:HiddenField ID="menu" runat="server" />
    <asp:HiddenField ID="年度_SV" runat="server" />
    <asp:HiddenField ID="TCD_SV" runat="server" />
    <asp:HiddenField ID="HCD_SV" runat="server" />
    <asp:HiddenField ID="HNM_SV" runat="server" />
    <asp:HiddenField ID="opt2" runat="server" />
    <asp:HiddenField ID="opt3" runat="server" />
    <asp:HiddenField ID="運用" runat="server" />
    <asp:HiddenField ID="RITU2" runat="server" />
    <asp:HiddenField ID="DWNAME" runat="server" />
    <asp:HiddenField ID="DWPATH" runat="server" />
    <asp:HiddenField ID="処理" runat="server" />
    <asp:HiddenField ID="YES処理" runat="server" />
    <asp:HiddenField ID="NO処理" runat="server" />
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
