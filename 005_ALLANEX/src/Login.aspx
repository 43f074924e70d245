<%@ Page Language="C#" AutoEventWireup="false" Inherits="ALLANEX.Login" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>ログイン</title></head>
<body>
<form id="frmLogin" runat="server" defaultbutton="DummySubmitButton">
  <asp:Label ID="lblTitle" runat="server" Text="国保 業務システム ログイン" /><br />
  ユーザＩＤ <asp:TextBox ID="txtUser" runat="server" MaxLength="20" /><br />
  パスワード <asp:TextBox ID="txtPswd" runat="server" TextMode="Password" MaxLength="20" /><br />
  <asp:Button ID="btnLogin" runat="server" Text="ログイン" />
  <asp:Button ID="btnUpdate" runat="server" Text="パスワード変更" />
  <asp:Button ID="btnEnd" runat="server" Text="終了" /><br />
  <asp:Label ID="lblMess" runat="server" />
  <asp:Button ID="DummySubmitButton" runat="server" Text="" style="display:none" OnClientClick="return false;" />
</form>
</body>
</html>
