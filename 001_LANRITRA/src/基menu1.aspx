<%@ Page Language="C#" AutoEventWireup="false" Inherits="LANRITRA.基menu1" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title>
<script type="text/javascript">
  // Hidden fields the code fills on a postback: MSG_KBN "1" shows MSG_STR; 処理 "出力処理" asks for
  // the CSV to be built and "ダウンロード" for it to be sent, both through the hidden Button3. 処理 is
  // cleared once the click is made: the answer to the download is the file, not a new page, so the
  // field would keep its value and a later postback would send the file again.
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
    <asp:TextBox ID="HCD" runat="server" />
    <asp:TextBox ID="HNM" runat="server" />
    <asp:Label ID="ﾁｪｯｸ日時" runat="server" />
    <asp:Label ID="印刷日時" runat="server" />
    <asp:Label ID="lbl報告" runat="server" />
    <asp:Button ID="様式選択一覧" runat="server" Text="様式選択一覧" />
    <asp:RadioButton ID="処理1" runat="server" Text="様式選択" GroupName="処理区分" />
    <asp:RadioButton ID="処理2" runat="server" Text="入力処理" GroupName="処理区分" />
    <asp:RadioButton ID="処理3" runat="server" Text="チェック処理" GroupName="処理区分" />
    <asp:RadioButton ID="処理4" runat="server" Text="印刷処理" GroupName="処理区分" />
    <asp:RadioButton ID="処理5" runat="server" Text="ＣＳＶ出力" GroupName="処理区分" />
    <asp:RadioButton ID="処理6" runat="server" Text="計算式表示" GroupName="処理区分" />
    <asp:TextBox ID="状況1" runat="server" />
    <asp:TextBox ID="状況2" runat="server" />
    <asp:TextBox ID="状況3" runat="server" />
    <asp:TextBox ID="状況4" runat="server" />
    <asp:TextBox ID="状況5" runat="server" />
    <asp:TextBox ID="矢1" runat="server" />
    <asp:TextBox ID="矢2" runat="server" />
    <asp:TextBox ID="矢3" runat="server" />
    <asp:TextBox ID="矢4" runat="server" />
    <asp:Button ID="様02_1F2" runat="server" Text="様式第２－１号附表（その２）" />
    <asp:Button ID="様02_1F2N" runat="server" Text="様式第２－１号附表（その２）続き" />
    <asp:Button ID="様02_1F1" runat="server" Text="様式第２－１号附表（その１）" />
    <asp:Button ID="様02_1F1N" runat="server" Text="様式第２－１号附表（その１）続き" />
    <asp:Button ID="様02_1F3" runat="server" Text="様式第２－１号附表（その３）" />
    <asp:Button ID="様02_1F3N" runat="server" Text="様式第２－１号附表（その３）続き" />
    <asp:Button ID="様02_1F4" runat="server" Text="様式第２－１号附表（その４）" />
    <asp:Button ID="様02_1F4N" runat="server" Text="様式第２－１号附表（その４）続き" />
    <asp:Button ID="様02_2F2" runat="server" Text="様式第２－２号附表（その２）" />
    <asp:Button ID="様02_2F2N" runat="server" Text="様式第２－２号附表（その２）続き" />
    <asp:Button ID="様02_2F1" runat="server" Text="様式第２－２号附表（その１）" />
    <asp:Button ID="様02_2F1N" runat="server" Text="様式第２－２号附表（その１）続き" />
    <asp:Button ID="様02_2F3" runat="server" Text="様式第２－２号附表（その３）" />
    <asp:Button ID="様02_2F3N" runat="server" Text="様式第２－２号附表（その３）続き" />
    <asp:Button ID="様02_2F4" runat="server" Text="様式第２－２号附表（その４）" />
    <asp:Button ID="様02_2F4N" runat="server" Text="様式第２－２号附表（その４）続き" />
    <asp:Button ID="様02_3F2" runat="server" Text="様式第２－３号附表（その２）" />
    <asp:Button ID="様02_3F2N" runat="server" Text="様式第２－３号附表（その２）続き" />
    <asp:Button ID="様02_3F1" runat="server" Text="様式第２－３号附表（その１）" />
    <asp:Button ID="様02_3F1N" runat="server" Text="様式第２－３号附表（その１）続き" />
    <asp:Button ID="様02_3F3" runat="server" Text="様式第２－３号附表（その３）" />
    <asp:Button ID="様02_3F3N" runat="server" Text="様式第２－３号附表（その３）続き" />
    <asp:Button ID="様02_3F4" runat="server" Text="様式第２－３号附表（その４）" />
    <asp:Button ID="様02_3F4N" runat="server" Text="様式第２－３号附表（その４）続き" />
    <asp:Button ID="様02_4F2" runat="server" Text="様式第２－４号附表（その２）" />
    <asp:Button ID="様02_4F2N" runat="server" Text="様式第２－４号附表（その２）続き" />
    <asp:Button ID="様02_4F1" runat="server" Text="様式第２－４号附表（その１）" />
    <asp:Button ID="様02_4F1N" runat="server" Text="様式第２－４号附表（その１）続き" />
    <asp:Button ID="様02_4F3" runat="server" Text="様式第２－４号附表（その３）" />
    <asp:Button ID="様02_4F3N" runat="server" Text="様式第２－４号附表（その３）続き" />
    <asp:Button ID="様02_4F4" runat="server" Text="様式第２－４号附表（その４）" />
    <asp:Button ID="様02_4F4N" runat="server" Text="様式第２－４号附表（その４）続き" />
    <asp:Button ID="様02_5F1" runat="server" Text="様式第２－５号附表（その１）" />
    <asp:Button ID="様02_5F1N" runat="server" Text="様式第２－５号附表（その１）続き" />
    <asp:Button ID="様02_5F2" runat="server" Text="様式第２－５号附表（その２）" />
    <asp:Button ID="様02_1" runat="server" Text="様式第２－１号" />
    <asp:Button ID="様02_2" runat="server" Text="様式第２－２号" />
    <asp:Button ID="様02_3" runat="server" Text="様式第２－３号" />
    <asp:Button ID="様02_4" runat="server" Text="様式第２－４号" />
    <asp:Button ID="様02_5" runat="server" Text="様式第２－５号" />
    <asp:Button ID="様01" runat="server" Text="様式第２" />
    <asp:Button ID="様03" runat="server" Text="様式第７" />
    <asp:Label ID="有無Y02_1F2" runat="server" />
    <asp:Label ID="有無Y02_1F2N" runat="server" />
    <asp:Label ID="有無Y02_1F1" runat="server" />
    <asp:Label ID="有無Y02_1F1N" runat="server" />
    <asp:Label ID="有無Y02_1F3" runat="server" />
    <asp:Label ID="有無Y02_1F3N" runat="server" />
    <asp:Label ID="有無Y02_1F4" runat="server" />
    <asp:Label ID="有無Y02_1F4N" runat="server" />
    <asp:Label ID="有無Y02_2F2" runat="server" />
    <asp:Label ID="有無Y02_2F2N" runat="server" />
    <asp:Label ID="有無Y02_2F1" runat="server" />
    <asp:Label ID="有無Y02_2F1N" runat="server" />
    <asp:Label ID="有無Y02_2F3" runat="server" />
    <asp:Label ID="有無Y02_2F3N" runat="server" />
    <asp:Label ID="有無Y02_2F4" runat="server" />
    <asp:Label ID="有無Y02_2F4N" runat="server" />
    <asp:Label ID="有無Y02_3F2" runat="server" />
    <asp:Label ID="有無Y02_3F2N" runat="server" />
    <asp:Label ID="有無Y02_3F1" runat="server" />
    <asp:Label ID="有無Y02_3F1N" runat="server" />
    <asp:Label ID="有無Y02_3F3" runat="server" />
    <asp:Label ID="有無Y02_3F3N" runat="server" />
    <asp:Label ID="有無Y02_3F4" runat="server" />
    <asp:Label ID="有無Y02_3F4N" runat="server" />
    <asp:Label ID="有無Y02_4F2" runat="server" />
    <asp:Label ID="有無Y02_4F2N" runat="server" />
    <asp:Label ID="有無Y02_4F1" runat="server" />
    <asp:Label ID="有無Y02_4F1N" runat="server" />
    <asp:Label ID="有無Y02_4F3" runat="server" />
    <asp:Label ID="有無Y02_4F3N" runat="server" />
    <asp:Label ID="有無Y02_4F4" runat="server" />
    <asp:Label ID="有無Y02_4F4N" runat="server" />
    <asp:Label ID="有無Y02_5F1" runat="server" />
    <asp:Label ID="有無Y02_5F1N" runat="server" />
    <asp:Label ID="有無Y02_5F2" runat="server" />
    <asp:Label ID="有無Y02_1" runat="server" />
    <asp:Label ID="有無Y02_2" runat="server" />
    <asp:Label ID="有無Y02_3" runat="server" />
    <asp:Label ID="有無Y02_4" runat="server" />
    <asp:Label ID="有無Y02_5" runat="server" />
    <asp:Label ID="有無Y01" runat="server" />
    <asp:Label ID="有無Y03" runat="server" /><br />
    <asp:CheckBox ID="SEL_001" runat="server" AutoPostBack="true" Text="様式第２－１号附表（その２）" /><br />
    <asp:CheckBox ID="SEL_002" runat="server" AutoPostBack="true" Text="様式第２－１号附表（その２）続き" /><br />
    <asp:CheckBox ID="SEL_003" runat="server" AutoPostBack="true" Text="様式第２－１号附表（その１）" /><br />
    <asp:CheckBox ID="SEL_004" runat="server" AutoPostBack="true" Text="様式第２－１号附表（その１）続き" /><br />
    <asp:CheckBox ID="SEL_005" runat="server" AutoPostBack="true" Text="様式第２－１号附表（その３）" /><br />
    <asp:CheckBox ID="SEL_006" runat="server" AutoPostBack="true" Text="様式第２－１号附表（その３）続き" /><br />
    <asp:CheckBox ID="SEL_007" runat="server" AutoPostBack="true" Text="様式第２－１号附表（その４）" /><br />
    <asp:CheckBox ID="SEL_008" runat="server" AutoPostBack="true" Text="様式第２－１号附表（その４）続き" /><br />
    <asp:CheckBox ID="SEL_009" runat="server" AutoPostBack="true" Text="様式第２－２号附表（その２）" /><br />
    <asp:CheckBox ID="SEL_010" runat="server" AutoPostBack="true" Text="様式第２－２号附表（その２）続き" /><br />
    <asp:CheckBox ID="SEL_011" runat="server" AutoPostBack="true" Text="様式第２－２号附表（その１）" /><br />
    <asp:CheckBox ID="SEL_012" runat="server" AutoPostBack="true" Text="様式第２－２号附表（その１）続き" /><br />
    <asp:CheckBox ID="SEL_013" runat="server" AutoPostBack="true" Text="様式第２－２号附表（その３）" /><br />
    <asp:CheckBox ID="SEL_014" runat="server" AutoPostBack="true" Text="様式第２－２号附表（その３）続き" /><br />
    <asp:CheckBox ID="SEL_015" runat="server" AutoPostBack="true" Text="様式第２－２号附表（その４）" /><br />
    <asp:CheckBox ID="SEL_016" runat="server" AutoPostBack="true" Text="様式第２－２号附表（その４）続き" /><br />
    <asp:CheckBox ID="SEL_017" runat="server" AutoPostBack="true" Text="様式第２－３号附表（その２）" /><br />
    <asp:CheckBox ID="SEL_018" runat="server" AutoPostBack="true" Text="様式第２－３号附表（その２）続き" /><br />
    <asp:CheckBox ID="SEL_019" runat="server" AutoPostBack="true" Text="様式第２－３号附表（その１）" /><br />
    <asp:CheckBox ID="SEL_020" runat="server" AutoPostBack="true" Text="様式第２－３号附表（その１）続き" /><br />
    <asp:CheckBox ID="SEL_021" runat="server" AutoPostBack="true" Text="様式第２－３号附表（その３）" /><br />
    <asp:CheckBox ID="SEL_022" runat="server" AutoPostBack="true" Text="様式第２－３号附表（その３）続き" /><br />
    <asp:CheckBox ID="SEL_023" runat="server" AutoPostBack="true" Text="様式第２－３号附表（その４）" /><br />
    <asp:CheckBox ID="SEL_024" runat="server" AutoPostBack="true" Text="様式第２－３号附表（その４）続き" /><br />
    <asp:CheckBox ID="SEL_034" runat="server" AutoPostBack="true" Text="様式第２－４号附表（その２）" /><br />
    <asp:CheckBox ID="SEL_035" runat="server" AutoPostBack="true" Text="様式第２－４号附表（その２）続き" /><br />
    <asp:CheckBox ID="SEL_036" runat="server" AutoPostBack="true" Text="様式第２－４号附表（その１）" /><br />
    <asp:CheckBox ID="SEL_037" runat="server" AutoPostBack="true" Text="様式第２－４号附表（その１）続き" /><br />
    <asp:CheckBox ID="SEL_038" runat="server" AutoPostBack="true" Text="様式第２－４号附表（その３）" /><br />
    <asp:CheckBox ID="SEL_039" runat="server" AutoPostBack="true" Text="様式第２－４号附表（その３）続き" /><br />
    <asp:CheckBox ID="SEL_040" runat="server" AutoPostBack="true" Text="様式第２－４号附表（その４）" /><br />
    <asp:CheckBox ID="SEL_041" runat="server" AutoPostBack="true" Text="様式第２－４号附表（その４）続き" /><br />
    <asp:CheckBox ID="SEL_025" runat="server" AutoPostBack="true" Text="様式第２－５号附表（その１）" /><br />
    <asp:CheckBox ID="SEL_026" runat="server" AutoPostBack="true" Text="様式第２－５号附表（その１）続き" /><br />
    <asp:CheckBox ID="SEL_027" runat="server" AutoPostBack="true" Text="様式第２－５号附表（その２）" /><br />
    <asp:CheckBox ID="SEL_028" runat="server" AutoPostBack="true" Text="様式第２－１号" /><br />
    <asp:CheckBox ID="SEL_029" runat="server" AutoPostBack="true" Text="様式第２－２号" /><br />
    <asp:CheckBox ID="SEL_030" runat="server" AutoPostBack="true" Text="様式第２－３号" /><br />
    <asp:CheckBox ID="SEL_042" runat="server" AutoPostBack="true" Text="様式第２－４号" /><br />
    <asp:CheckBox ID="SEL_031" runat="server" AutoPostBack="true" Text="様式第２－５号" /><br />
    <asp:CheckBox ID="SEL_032" runat="server" AutoPostBack="true" Text="様式第２" /><br />
    <asp:CheckBox ID="SEL_033" runat="server" AutoPostBack="true" Text="様式第７" /><br />
    <asp:Button ID="様式選択" runat="server" Text="様式選択" />
    <asp:CheckBox ID="複保" runat="server" AutoPostBack="true" Text="複数保険者処理" />
    <asp:Button ID="複数保険者設定" runat="server" Text="複数保険者設定" />
    <asp:Button ID="一括処理" runat="server" Text="一括処理" />
    <asp:UpdatePanel ID="UpdatePanel2" runat="server"><ContentTemplate></ContentTemplate></asp:UpdatePanel>
    <asp:Button ID="DummyButton" runat="server" Text="DummyButton" style="display:none" />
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
