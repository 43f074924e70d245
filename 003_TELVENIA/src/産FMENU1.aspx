<%@ Page Language="C#" AutoEventWireup="false" Inherits="TELVENIA.産FMENU1" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title>
<script type="text/javascript">
  // From 001's 基FMENU1: MSG_KBN "1" shows MSG_STR; 処理 "ダウンロード" (after Button2 made the archive) or
  // "読込処理" (the return from NET読選) goes on through the hidden Button3, and is cleared once clicked (the
  // answer to a download is the file, so the page stays). YesNo2 (output): 「はい」 runs the output through Button2.
  window.onload = function () {
    var kbn = document.getElementById("MSG_KBN");
    if (kbn && kbn.value === "1") {
      kbn.value = "";
      alert(document.getElementById("MSG_STR").value);
    }
    var shori = document.getElementById("処理");
    if (shori && (shori.value === "ダウンロード" || shori.value === "読込処理")) {
      document.getElementById("Button3").click();
      shori.value = "";
    }
  };
  function 作成はい() {
    document.getElementById("pnlYesNo2").style.display = "none";
    document.getElementById("Button2").click();
    return false;
  }
</script>
</head>
<body>
  <form id="form1" runat="server">
    <asp:Label ID="年度" runat="server" />
    <asp:Label ID="TCD" runat="server" />
    <asp:TextBox ID="TNAME" runat="server" />
    <asp:Label ID="HCD" runat="server" />
    <asp:TextBox ID="HNAME" runat="server" />
    <asp:FileUpload ID="FileUp市" runat="server" />
    <asp:Button ID="市町村読込実行" runat="server" Text="読込" />
    <asp:RadioButton ID="出力先1" runat="server" GroupName="出力先" Text="都道府県へ報告" />
    <asp:RadioButton ID="出力先2" runat="server" GroupName="出力先" Text="ダウンロード" />
    <asp:Button ID="事業月報保険者" runat="server" Text="出力" />
    <asp:Button ID="終了" runat="server" Text="終了" />
    <asp:Button ID="DummyButton" runat="server" Text="DummyButton" style="display:none" OnClientClick="return false;" />
    <ajaxToolkit:ModalPopupExtender ID="YesNo2" runat="server" TargetControlID="DummyButton" PopupControlID="pnlYesNo2" />
    <asp:Panel ID="pnlYesNo2" runat="server">
    <asp:Label ID="YesNoMes21" runat="server" />
    <asp:Label ID="YesNoMes22" runat="server" />
    <asp:Button ID="btnYes2" runat="server" Text="はい" OnClientClick="return 作成はい();" />
    <asp:Button ID="btnNo2" runat="server" Text="いいえ" OnClientClick="document.getElementById('pnlYesNo2').style.display = 'none'; return false;" />
    </asp:Panel>
    <asp:Button ID="Button2" runat="server" Text="Button2" style="display:none" />
    <asp:Button ID="Button3" runat="server" Text="Button3" style="display:none" />
    <asp:HiddenField ID="処理" runat="server" />
    <asp:HiddenField ID="MSG_STR" runat="server" />
    <asp:HiddenField ID="MSG_KBN" runat="server" />
    <asp:HiddenField ID="運用" runat="server" />
  </form>
</body>
</html>
