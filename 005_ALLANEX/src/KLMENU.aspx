<%@ Page Language="C#" AutoEventWireup="false" Inherits="ALLANEX.KLMENU" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>メニュー</title><style>.aspNetDisabled { opacity: .35; pointer-events: none; }</style></head>
<body>
<form id="form1" runat="server">
  <asp:Label ID="lbTodoufuken" runat="server" Text="" />
  <asp:Label ID="LlbNen1" runat="server" Text="請求年月" />
  <asp:Label ID="LlbNen1MSG" runat="server" Text="" />
  <asp:Label ID="LlbNen2" runat="server" Text="年度" />
  <asp:Label ID="LlbHokensya" runat="server" Text="保険者" />
  <asp:DropDownList ID="dlNen" runat="server" AutoPostBack="true" />
  <asp:DropDownList ID="dlHokensya" runat="server" />
  <asp:DropDownList ID="dlTuki" runat="server" AutoPostBack="true" />
  <asp:DropDownList ID="dlNendo" runat="server" AutoPostBack="true" />
  <asp:Image ID="Image1" runat="server" ImageUrl="~/Images/blank.gif" AlternateText="" /><br />
  <asp:ImageButton ID="btnGetu" runat="server" ImageUrl="~/Images/btnGetu.svg" AlternateText="給付" /><br />
  <asp:Label ID="lbGetu" runat="server" Text="" />
  <asp:ImageButton ID="btnNen" runat="server" ImageUrl="~/Images/btnNen.svg" AlternateText="年報" /><br />
  <asp:Label ID="lbNen" runat="server" Text="" />
  <asp:ImageButton ID="btnHen" runat="server" ImageUrl="~/Images/btnHen.svg" AlternateText="集計" /><br />
  <asp:Label ID="lbHen" runat="server" Text="" />
  <asp:ImageButton ID="btnJis" runat="server" ImageUrl="~/Images/btnJis.svg" AlternateText="時系列" /><br />
  <asp:Label ID="lbJis" runat="server" Text="" />
  <asp:ImageButton ID="btnBt2" runat="server" ImageUrl="~/Images/btnBt2.svg" AlternateText="縦覧" /><br />
  <asp:Label ID="lbBt2" runat="server" Text="" />
  <asp:ImageButton ID="btnJit" runat="server" ImageUrl="~/Images/btnJit.svg" AlternateText="総括" /><br />
  <asp:Label ID="lbJit" runat="server" Text="" />
  <asp:ImageButton ID="btnKis" runat="server" ImageUrl="~/Images/btnKis.svg" AlternateText="撮影記録" /><br />
  <asp:Label ID="lbKis" runat="server" Text="" />
  <asp:ImageButton ID="btnGyomu" runat="server" ImageUrl="~/Images/btnGyomu.svg" AlternateText="業務関連" /><br />
  <asp:Label ID="lbGyomu" runat="server" Text="" />
  <asp:ImageButton ID="btnKof" runat="server" ImageUrl="~/Images/btnKof.svg" AlternateText="交付" /><br />
  <asp:Label ID="lbKof" runat="server" Text="" />
  <asp:ImageButton ID="btnKiban" runat="server" ImageUrl="~/Images/btnKiban.svg" AlternateText="保険基盤安定" /><br />
  <asp:Label ID="lbKiban" runat="server" Text="" />
  <asp:ImageButton ID="btnMishu" runat="server" ImageUrl="~/Images/btnMishu.svg" AlternateText="未就学児" /><br />
  <asp:Label ID="lbMishu" runat="server" Text="" />
  <asp:ImageButton ID="btnSanzen" runat="server" ImageUrl="~/Images/btnSanzen.svg" AlternateText="産前産後" /><br />
  <asp:Label ID="lbSanzen" runat="server" Text="" />
  <asp:ImageButton ID="btnJigyo" runat="server" ImageUrl="~/Images/btnJigyo.svg" AlternateText="点検事業" /><br />
  <asp:Label ID="lbJigyo" runat="server" Text="" />
  <asp:ImageButton ID="btnHenk" runat="server" ImageUrl="~/Images/btnHenk.svg" AlternateText="変更申請" /><br />
  <asp:Label ID="lbHenk" runat="server" Text="" />
  <asp:ImageButton ID="btnGyomu2" runat="server" ImageUrl="~/Images/btnGyomu2.svg" AlternateText="業務関連2" /><br />
  <asp:Label ID="lbGyomu2" runat="server" Text="" />
  <asp:ImageButton ID="btnTan" runat="server" ImageUrl="~/Images/btnTan.svg" AlternateText="単価マスタ" /><br />
  <asp:Label ID="lbTan" runat="server" Text="" />
  <asp:ImageButton ID="btnRyo" runat="server" ImageUrl="~/Images/btnRyo.svg" AlternateText="療養費" /><br />
  <asp:Label ID="lbRyo0" runat="server" Text="" />
  <asp:ImageButton ID="btnHojyo" runat="server" ImageUrl="~/Images/btnHojyo.svg" AlternateText="補助" /><br />
  <asp:Label ID="lbRyo" runat="server" Text="" />
  <asp:ImageButton ID="btnKog" runat="server" ImageUrl="~/Images/btnKog.svg" AlternateText="高額" /><br />
  <asp:Label ID="lblKog" runat="server" Text="" />
  <asp:ImageButton ID="btnRys" runat="server" ImageUrl="~/Images/btnRys.svg" AlternateText="療養費支給" /><br />
  <asp:Label ID="lbRys" runat="server" Text="" />
  <asp:ImageButton ID="btnTai" runat="server" ImageUrl="~/Images/btnTai.svg" AlternateText="退職" /><br />
  <asp:Label ID="lbTai" runat="server" Text="" />
  <asp:ImageButton ID="btnNou" runat="server" ImageUrl="~/Images/btnNou.svg" AlternateText="納付" /><br />
  <asp:Label ID="lbNou" runat="server" Text="" />
  <asp:ImageButton ID="btnMani" runat="server" ImageUrl="~/Images/btnMani.svg" AlternateText="点検マニュアル" /><br />
  <asp:Label ID="lbMani" runat="server" Text="" />
  <asp:ImageButton ID="btnHlp" runat="server" ImageUrl="~/Images/btnHlp.svg" AlternateText="ヘルプ" /><br />
  <asp:Label ID="lbHlp" runat="server" Text="" />
  <asp:ImageButton ID="btnEnd" runat="server" ImageUrl="~/Images/btnEnd.svg" AlternateText="終了" /><br />
  <asp:Label ID="lbEnd" runat="server" Text="" />
  <asp:Image ID="imgLogo" runat="server" ImageUrl="~/Images/blank.gif" AlternateText="" />
</form>
</body>
</html>
