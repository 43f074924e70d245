<%@ Page Language="C#" AutoEventWireup="false" Inherits="LANRITRA.KSUMM" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <asp:Label ID="lbMess" runat="server" Text="県集計処理実行中" />
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <asp:UpdatePanel ID="UpdatePanel1" runat="server"><ContentTemplate>
    <asp:Timer ID="Timer1" runat="server" Interval="1000" />
    <asp:Label ID="lbMess2" runat="server" />
    </ContentTemplate></asp:UpdatePanel>
  </form>
</body>
</html>
