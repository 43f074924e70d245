<%@ Page Language="C#" AutoEventWireup="false" Inherits="GALDATEC.補助MENU" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <%-- The code shows its messages through ScriptManager.RegisterStartupScript, which Mono renders
         only on a page that holds a ScriptManager. --%>
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <asp:Button ID="ButtonDefault" runat="server" Text="ButtonDefault" style="display:none" />
    <asp:Label ID="Label1" runat="server" />
    <asp:Label ID="NENDO" runat="server" />
    <asp:Label ID="TUKI" runat="server" />
    <asp:Label ID="TCD" runat="server" />
    <asp:Label ID="TNM" runat="server" />
    <asp:Label ID="HCD" runat="server" />
    <asp:Label ID="HNM" runat="server" />
    <asp:Label ID="Label5" runat="server" />
    <asp:Label ID="Label6" runat="server" />
    <asp:Label ID="Label10" runat="server" />
    <asp:Label ID="Label11" runat="server" />
    <asp:Button ID="運用環境" runat="server" Text="運用環境" />
    <asp:Button ID="保険者マスタ" runat="server" Text="保険者マスタ" />
    <asp:Button ID="報告マスタ" runat="server" Text="報告マスタ" />
    <asp:Button ID="作成者" runat="server" Text="作成者" />
    <asp:Button ID="賦課限度額" runat="server" Text="賦課限度額" />
    <asp:Button ID="補正係数_変更申請" runat="server" Text="補正係数_変更申請" />
    <asp:Button ID="補正係数_実績報告" runat="server" Text="補正係数_実績報告" />
    <asp:Button ID="給付率" runat="server" Text="給付率" />
    <asp:Button ID="算定省令マスタ" runat="server" Text="算定省令マスタ" />
    <asp:Button ID="提出データ有無一覧" runat="server" Text="提出データ有無一覧" />
    <asp:Button ID="所属" runat="server" Text="所属" />
    <asp:Button ID="保険者ロック" runat="server" Text="保険者ロック" />
    <asp:Button ID="事業月報削除" runat="server" Text="事業月報削除" />
    <asp:Button ID="事業年報削除" runat="server" Text="事業年報削除" />
    <asp:Button ID="変更申請削除" runat="server" Text="変更申請削除" />
    <asp:Button ID="実績報告削除" runat="server" Text="実績報告削除" />
    <asp:Button ID="別添１削除" runat="server" Text="別添１削除" />
    <asp:Button ID="別添２削除" runat="server" Text="別添２削除" />
    <asp:Button ID="実態調査削除" runat="server" Text="実態調査削除" />
    <asp:Button ID="月報基礎削除" runat="server" Text="月報基礎削除" />
    <asp:Button ID="保険基盤削除" runat="server" Text="保険基盤削除" />
    <asp:Button ID="保健事業削除" runat="server" Text="保健事業削除" />
    <asp:Button ID="変更決定削除" runat="server" Text="変更決定削除" />
    <asp:Button ID="未就学児削除" runat="server" Text="未就学児削除" />
    <asp:Button ID="産前産後削除" runat="server" Text="産前産後削除" />
    <asp:Button ID="動作ログ" runat="server" Text="動作ログ" />
    <asp:Button ID="調動作ログ" runat="server" Text="調動作ログ" />
    <asp:Button ID="様式選択ログ_保険基盤" runat="server" Text="様式選択ログ_保険基盤" />
    <asp:Button ID="様式選択ログ_保健事業" runat="server" Text="様式選択ログ_保健事業" />
    <asp:Button ID="様式選択ログ_特々調" runat="server" Text="様式選択ログ_特々調" />
    <asp:Button ID="様式選択ログ_普調特調" runat="server" Text="様式選択ログ_普調特調" />
    <asp:Button ID="様式選択ログ_未就学児" runat="server" Text="様式選択ログ_未就学児" />
    <asp:Button ID="様式選択ログ_産前産後" runat="server" Text="様式選択ログ_産前産後" />
    <asp:Button ID="入力制御療給" runat="server" Text="入力制御療給" />
    <asp:Button ID="入力制御調交" runat="server" Text="入力制御調交" />
    <asp:Button ID="合併処理" runat="server" Text="合併処理" />
    <asp:Button ID="終了" runat="server" Text="終了" />
  </form>
</body>
</html>
