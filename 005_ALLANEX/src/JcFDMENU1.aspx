<%@ Page Language="C#" AutoEventWireup="false" Inherits="ALLANEX.JcFDMENU1" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>データ入出力</title>
<script type="text/javascript">
  // The code's state in hidden fields: MSG_KBN "1" shows MSG_STR; 処理 "読込処理" (set on the return
  // from 態読込選) starts the load through the hidden Button3. The YesNo popup's 「はい」 goes on
  // through Button4 (to 態読込選), 「いいえ」 through Button5 (drops the uploaded files).
  window.onload = function () {
    var kbn = document.getElementById("MSG_KBN");
    if (kbn && kbn.value === "1") {
      kbn.value = "";
      alert(document.getElementById("MSG_STR").value);
    }
    var shori = document.getElementById("処理");
    if (shori && shori.value === "読込処理") {
      document.getElementById("Button3").click();
    }
  };
</script>
</head>
<body id="bodyid" runat="server">
  <form id="form1" runat="server">
    <asp:Label ID="Label1" runat="server" />
    <asp:Label ID="Label5" runat="server" />
    <asp:Label ID="年度" runat="server" />
    <asp:Label ID="Label6" runat="server" />
    <asp:Label ID="TCD" runat="server" />
    <asp:TextBox ID="TNAME" runat="server" />
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <asp:UpdatePanel ID="UpdatePanel1" runat="server"><ContentTemplate></ContentTemplate></asp:UpdatePanel>
    <asp:Label ID="Label20" runat="server" />
    <asp:FileUpload ID="FileUp県" runat="server" multiple="multiple" />
    <asp:UpdatePanel ID="UpdatePanel3" runat="server"><ContentTemplate></ContentTemplate></asp:UpdatePanel>
    <asp:Label ID="Label9" runat="server" />
    <asp:Label ID="HCD" runat="server" />
    <asp:TextBox ID="HNAME" runat="server" />
    <asp:Label ID="Label12" runat="server" />
    <asp:Label ID="処理1" runat="server" />
    <asp:Label ID="Label13" runat="server" />
    <asp:RadioButton ID="入出1" runat="server" GroupName="入出" />
    <asp:RadioButton ID="入出2" runat="server" GroupName="入出" />
    <asp:Label ID="Label26" runat="server" />
    <asp:RadioButton ID="様式1" runat="server" GroupName="様式" />
    <asp:RadioButton ID="様式2" runat="server" GroupName="様式" />
    <asp:Button ID="事業月報保険者" runat="server" Text="実行" />
    <asp:Button ID="終了" runat="server" Text="終了" />
    <asp:UpdatePanel ID="UpdatePanel2" runat="server"><ContentTemplate></ContentTemplate></asp:UpdatePanel>
    <asp:Button ID="DummyButton" runat="server" Text="DummyButton" style="display:none" OnClientClick="return false;" />
    <ajaxToolkit:ModalPopupExtender ID="YesNo" runat="server" TargetControlID="DummyButton" PopupControlID="pnlYesNo" />
    <ajaxToolkit:ModalPopupExtender ID="実行中" runat="server" TargetControlID="DummyButton" PopupControlID="実行中Dialog" />
    <asp:Panel ID="pnlYesNo" runat="server">
    <asp:Panel ID="pnlY" runat="server">
    <asp:Panel ID="Panel6" runat="server">
    <asp:Label ID="Label14" runat="server" Text="確認" /></asp:Panel>
    <asp:Panel ID="Panel8" runat="server">
    <asp:Label ID="YesNoMes" runat="server" /></asp:Panel>
    <asp:Button ID="btnYes" runat="server" Text="はい" OnClientClick="document.getElementById('Button4').click(); return false;" />
    <asp:Button ID="btnNo" runat="server" Text="いいえ" OnClientClick="document.getElementById('Button5').click(); return false;" />
    </asp:Panel></asp:Panel>
    <asp:Panel ID="実行中Dialog" runat="server">
    <asp:Panel ID="panel99" runat="server">
    <asp:Image ID="Image2" runat="server" ImageUrl="~/Images/blank.gif" AlternateText="" /></asp:Panel></asp:Panel>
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
    <asp:HiddenField ID="運用" runat="server" />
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
