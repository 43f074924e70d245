<%@ Page Language="C#" AutoEventWireup="false" Inherits="GALDATEC.算定省令" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <asp:Button ID="ButtonDefault" runat="server" Text="ButtonDefault" style="display:none" />
    <asp:Label ID="Label1" runat="server" />
    <asp:TextBox ID="NENDO" runat="server" />
    <asp:Label ID="Label3" runat="server" />
    <asp:Label ID="Label4" runat="server" />
    <asp:Label ID="前年度" runat="server" />
    <asp:Label ID="当年度" runat="server" />
    <asp:TextBox ID="追加前年" runat="server" />
    <asp:TextBox ID="追加交付" runat="server" />
    <asp:Label ID="Label9" runat="server" />
    <asp:TextBox ID="基盤前年" runat="server" />
    <asp:TextBox ID="保険基盤" runat="server" />
    <asp:Label ID="Label12" runat="server" />
    <asp:TextBox ID="事業前年" runat="server" />
    <asp:TextBox ID="保健事業" runat="server" />
    <asp:Label ID="Label15" runat="server" />
    <asp:TextBox ID="変更前年" runat="server" />
    <asp:TextBox ID="変更決定" runat="server" />
    <asp:Label ID="Label18" runat="server" />
    <asp:TextBox ID="未就前年" runat="server" />
    <asp:TextBox ID="未就学児" runat="server" />
    <asp:Label ID="Label22" runat="server" />
    <asp:TextBox ID="産前前年" runat="server" />
    <asp:TextBox ID="産前産後" runat="server" />
    <asp:Label ID="Label2" runat="server" />
    <asp:Button ID="登録ボタン" runat="server" Text="登録ボタン" />
    <asp:Button ID="戻るボタン" runat="server" Text="戻るボタン" />
    <asp:Label ID="TCD" runat="server" />
    <asp:Label ID="TNAME" runat="server" />
    <asp:Label ID="HCD" runat="server" />
    <asp:Label ID="HNAME" runat="server" />
    <asp:Label ID="Label25" runat="server" />
    <asp:Label ID="Label26" runat="server" />
  </form>
</body>
</html>
