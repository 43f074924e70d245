<%@ Page Language="C#" AutoEventWireup="false" Inherits="ALLANEX.Login2" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>パスワード変更</title></head>
<body>
<form id="frmLogin" runat="server" defaultbutton="DummySubmitButton">
  <asp:Label ID="lblTitle" runat="server" Text="パスワード変更" /><br />
  ユーザＩＤ <asp:TextBox ID="txtUser" runat="server" ReadOnly="true" /><br />
  新パスワード <asp:TextBox ID="txtPswd1" runat="server" TextMode="Password" MaxLength="20" /><br />
  新パスワード（確認） <asp:TextBox ID="txtPswd2" runat="server" TextMode="Password" MaxLength="20" /><br />
  <asp:Button ID="btnUpdate" runat="server" Text="更新" />
  <asp:Button ID="BtnBack" runat="server" Text="戻る" /><br />
  <asp:Label ID="lblMess" runat="server" />
  <asp:Button ID="DummySubmitButton" runat="server" Text="" style="display:none" OnClientClick="return false;" />
</form>
</body>
</html>
