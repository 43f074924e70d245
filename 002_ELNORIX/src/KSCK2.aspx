<%@ Page Language="C#" AutoEventWireup="false" Inherits="ELNORIX.KSCK1" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <%-- KSCK1's page again, for the check of several insurers (HCD選択's 終了, gskbn2 F). --%>
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <asp:Button ID="ButtonDefault" runat="server" Text="ButtonDefault" style="display:none" />
    <asp:Label ID="Label1" runat="server" />
    <asp:Label ID="Label2" runat="server" />
    <asp:CheckBox ID="チェック完了" runat="server" Text="チェック完了" />
    <asp:Button ID="終了" runat="server" Text="終了" />
  </form>
</body>
</html>
