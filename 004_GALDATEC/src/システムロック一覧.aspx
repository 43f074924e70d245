<%@ Page Language="C#" AutoEventWireup="false" Inherits="GALDATEC.システムロック一覧" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body id="bodyid" runat="server">
  <form id="form1" runat="server">
    <%-- The code shows its messages through ScriptManager.RegisterStartupScript, which Mono renders
         only on a page that holds a ScriptManager. --%>
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <asp:Button ID="ButtonDefault" runat="server" Text="ButtonDefault" style="display:none" />
    <asp:Label ID="Label1" runat="server" />
    <asp:Table ID="tblData1" runat="server" />
  </form>
</body>
</html>
