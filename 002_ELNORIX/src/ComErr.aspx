<%@ Page Language="C#" AutoEventWireup="false" Inherits="ELNORIX.ComErr" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <asp:Label ID="lblTitle" runat="server" />
    <asp:Label ID="lblMess1" runat="server" />
    <asp:Label ID="lblMess2" runat="server" />
    <asp:Button ID="戻るボタン" runat="server" Text="戻るボタン" />
    <asp:Button ID="DummySubmitButton" runat="server" Text="DummySubmitButton" style="display:none" />
  </form>
</body>
</html>
