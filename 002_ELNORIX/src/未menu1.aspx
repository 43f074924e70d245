<%@ Page Language="C#" AutoEventWireup="false" Inherits="ELNORIX.未menu1" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title>
<script type="text/javascript">
  // Hidden fields the code fills on a postback: MSG_KBN "1" shows MSG_STR; 処理 "出力処理" asks for
  // the CSV to be built and "ダウンロード" for it to be sent, both through the hidden Button3.
  window.onload = function () {
    var kbn = document.getElementById("MSG_KBN");
    if (kbn && kbn.value === "1") {
      kbn.value = "";
      alert(document.getElementById("MSG_STR").value);
    }
    var shori = document.getElementById("処理");
    if (shori && (shori.value === "出力処理" || shori.value === "ダウンロード")) {
      document.getElementById("Button3").click();
      shori.value = "";
    }
  };
</script>
</head>
<body>
  <form id="form1" runat="server">
    <asp:Button ID="ButtonDefault" runat="server" Text="ButtonDefault" style="display:none" />
    <asp:Label ID="Label1" runat="server" />
    <asp:Label ID="Label6" runat="server" />
    <asp:Label ID="Label8" runat="server" />
    <asp:Label ID="Label13" runat="server" />
    <asp:Label ID="Label7" runat="server" />
    <asp:Label ID="Label12" runat="server" />
    <asp:Label ID="Label14" runat="server" />
    <asp:Label ID="Label17" runat="server" />
    <asp:Label ID="Label16" runat="server" />
    <asp:Label ID="留意1" runat="server" />
    <asp:Label ID="留意2" runat="server" />
    <asp:TextBox ID="NENDO" runat="server" />
    <asp:TextBox ID="TCD" runat="server" />
    <asp:TextBox ID="TNM" runat="server" />
    <asp:Button ID="ヘルプ" runat="server" Text="ヘルプ" />
    <asp:Button ID="データ入出力" runat="server" Text="データ入出力" />
    <asp:Button ID="進行状況一覧" runat="server" Text="進行状況一覧" />
    <asp:Button ID="終了" runat="server" Text="終了" />
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <asp:UpdatePanel ID="UpdatePanel1" runat="server"><ContentTemplate></ContentTemplate></asp:UpdatePanel>
    <asp:TextBox ID="HCD" runat="server" AutoPostBack="true" />
    <asp:TextBox ID="HNM" runat="server" />
    <asp:Label ID="ﾁｪｯｸ日時" runat="server" />
    <asp:Label ID="印刷日時" runat="server" />
    <asp:Label ID="lbl報告" runat="server" />
    <asp:Button ID="様式選択一覧" runat="server" Text="様式選択一覧" />
    <asp:RadioButton ID="処理1" runat="server" AutoPostBack="true" GroupName="処理区分" Text="様式選択" />
    <asp:RadioButton ID="処理2" runat="server" AutoPostBack="true" GroupName="処理区分" Text="入力" />
    <asp:RadioButton ID="処理3" runat="server" AutoPostBack="true" GroupName="処理区分" Text="チェック" />
    <asp:RadioButton ID="処理4" runat="server" AutoPostBack="true" GroupName="処理区分" Text="印刷" />
    <asp:RadioButton ID="処理5" runat="server" AutoPostBack="true" GroupName="処理区分" Text="ＣＳＶ出力" />
    <asp:RadioButton ID="処理6" runat="server" AutoPostBack="true" GroupName="処理区分" Text="計算式表示" />
    <asp:TextBox ID="状況1" runat="server" />
    <asp:TextBox ID="状況2" runat="server" />
    <asp:TextBox ID="状況3" runat="server" />
    <asp:TextBox ID="状況4" runat="server" />
    <asp:TextBox ID="状況5" runat="server" />
    <asp:TextBox ID="矢1" runat="server" />
    <asp:TextBox ID="矢2" runat="server" />
    <asp:TextBox ID="矢3" runat="server" />
    <asp:TextBox ID="矢4" runat="server" />
    <asp:Button ID="様繰入" runat="server" Text="様繰入" />
    <asp:Button ID="様02" runat="server" Text="様02" />
    <asp:Button ID="様07" runat="server" Text="様07" />
    <asp:Label ID="有無繰入" runat="server" />
    <asp:Label ID="有無Y02" runat="server" />
    <asp:Label ID="有無Y07" runat="server" />
    <asp:CheckBox ID="SEL_001" runat="server" AutoPostBack="true" Text="繰入金額" />
    <asp:CheckBox ID="SEL_002" runat="server" AutoPostBack="true" Text="様式第２" />
    <asp:CheckBox ID="SEL_003" runat="server" AutoPostBack="true" Text="様式第７" />
    <asp:Button ID="様式選択" runat="server" Text="様式選択" />
    <asp:CheckBox ID="複保" runat="server" AutoPostBack="true" Text="複数保険者" />
    <asp:Button ID="複数保険者設定" runat="server" Text="複数保険者設定" />
    <asp:Button ID="一括処理" runat="server" Text="一括処理" />
    <asp:UpdatePanel ID="UpdatePanel2" runat="server"><ContentTemplate></ContentTemplate></asp:UpdatePanel>
    <asp:Button ID="DummyButton" runat="server" Text="DummyButton" style="display:none" OnClientClick="return false;" />
    <ajaxToolkit:ModalPopupExtender ID="実行中" runat="server" TargetControlID="DummyButton" PopupControlID="実行中Dialog" />
    <asp:Panel ID="実行中Dialog" runat="server"></asp:Panel>
    <asp:Panel ID="panel99" runat="server"></asp:Panel>
    <asp:Image ID="Image2" runat="server" />
    <asp:Button ID="Button3" runat="server" Text="Button3" style="display:none" />
    <asp:HiddenField ID="userid" runat="server" />
    <asp:HiddenField ID="menu" runat="server" />
    <asp:HiddenField ID="年度_SV" runat="server" />
    <asp:HiddenField ID="TCD_SV" runat="server" />
    <asp:HiddenField ID="HCD_SV" runat="server" />
    <asp:HiddenField ID="HNM_SV" runat="server" />
    <asp:HiddenField ID="処理" runat="server" />
    <asp:HiddenField ID="DWNAME" runat="server" />
    <asp:HiddenField ID="DWPATH" runat="server" />
    <asp:HiddenField ID="様式" runat="server" />
    <asp:HiddenField ID="CSV" runat="server" />
    <asp:HiddenField ID="MSG_STR" runat="server" />
    <asp:HiddenField ID="MSG_KBN" runat="server" />
    <asp:HiddenField ID="様式名称" runat="server" />
  </form>
</body>
</html>
