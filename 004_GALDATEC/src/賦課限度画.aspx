<%@ Page Language="C#" AutoEventWireup="false" Inherits="GALDATEC.賦課限度画" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <asp:Button ID="ButtonDefault" runat="server" Text="ButtonDefault" style="display:none" />
    <asp:Label ID="Label1" runat="server" />
    <asp:Label ID="NENDO" runat="server" />
    <asp:Label ID="Label3" runat="server" />
    <asp:Label ID="Label4" runat="server" />
    <asp:Label ID="Label5" runat="server" />
    <asp:TextBox ID="DIV01" runat="server" />
    <asp:Label ID="KBN01" runat="server" />
    <asp:TextBox ID="限度額01" runat="server" />
    <asp:TextBox ID="DIV02" runat="server" />
    <asp:Label ID="KBN02" runat="server" />
    <asp:TextBox ID="限度額02" runat="server" />
    <asp:TextBox ID="DIV03" runat="server" />
    <asp:Label ID="KBN03" runat="server" />
    <asp:TextBox ID="限度額03" runat="server" />
    <asp:TextBox ID="DIV04" runat="server" />
    <asp:Label ID="KBN04" runat="server" />
    <asp:TextBox ID="限度額04" runat="server" />
    <asp:TextBox ID="DIV05" runat="server" />
    <asp:Label ID="KBN05" runat="server" />
    <asp:TextBox ID="限度額05" runat="server" />
    <asp:Button ID="登録終了" runat="server" Text="登録終了" />
    <asp:Button ID="キャンセル" runat="server" Text="キャンセル" />
  </form>
</body>
</html>
