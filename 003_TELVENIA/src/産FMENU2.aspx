<%@ Page Language="C#" AutoEventWireup="false" Inherits="TELVENIA.産FMENU2" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <asp:Label ID="年度" runat="server" />
    <asp:Label ID="TCD" runat="server" />
    <asp:TextBox ID="TNAME" runat="server" ReadOnly="true" />
    <div>
      <asp:RadioButton ID="入出1" runat="server" Text="国への提出データの作成" GroupName="入出" />
      <asp:RadioButton ID="入出2" runat="server" Text="国への提出データの復元" GroupName="入出" />
    </div>
    <asp:FileUpload ID="FileUp県" runat="server" />
    <asp:Button ID="事業月報保険者" runat="server" Text="実行" />
    <asp:Button ID="終了" runat="server" Text="終了" />
    <asp:HiddenField ID="MSG_STR" runat="server" />
  </form>
</body>
</html>
