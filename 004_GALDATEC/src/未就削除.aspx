<%@ Page Language="C#" AutoEventWireup="false" Inherits="GALDATEC.未就削除" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <%-- The code shows its messages through ScriptManager.RegisterStartupScript, which Mono renders
         only on a page that holds a ScriptManager. --%>
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <asp:Button ID="ButtonDefault" runat="server" Text="ButtonDefault" style="display:none" />
    <asp:Label ID="Label1" runat="server" />
    <asp:Label ID="Label5" runat="server" />
    <asp:Label ID="Label6" runat="server" />
    <asp:Label ID="Label9" runat="server" />
    <asp:Label ID="Label10" runat="server" />
    <asp:TextBox ID="NENDO" runat="server" />
    <asp:TextBox ID="TCD" runat="server" />
    <asp:TextBox ID="TNM" runat="server" />
    <asp:TextBox ID="HCD" runat="server" />
    <asp:TextBox ID="HNM" runat="server" />
    <div><asp:CheckBox ID="Y繰入" runat="server" AutoPostBack="true" Text="繰入金額算出基礎表" /></div>
    <div><asp:CheckBox ID="Y02" runat="server" AutoPostBack="true" Text="様式第２" /></div>
    <div><asp:CheckBox ID="Y07" runat="server" AutoPostBack="true" Text="様式第７" /></div>
    <asp:CheckBox ID="複保" runat="server" AutoPostBack="true" Text="複保" />
    <asp:Button ID="削除実行" runat="server" Text="削除実行" />
    <asp:Button ID="全選択" runat="server" Text="全選択" />
    <asp:Button ID="全解除" runat="server" Text="全解除" />
    <asp:Button ID="複数保険者" runat="server" Text="複数保険者" />
    <asp:Button ID="状況有無" runat="server" Text="状況有無" />
    <asp:Button ID="終了" runat="server" Text="終了" />
  </form>
</body>
</html>
