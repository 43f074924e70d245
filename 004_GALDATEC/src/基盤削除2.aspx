<%@ Page Language="C#" AutoEventWireup="false" Inherits="GALDATEC.基盤削除2" %>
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
    <asp:CheckBox ID="Y0211F" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0211FN" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0212F" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0212FN" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0213F" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0213FN" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0214F" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0214FN" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0221F" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0221FN" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0222F" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0222FN" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0223F" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0223FN" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0224F" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0224FN" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0231F" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0231FN" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0232F" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0232FN" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0233F" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0233FN" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0234F" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0234FN" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0241F" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0241FN" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0242F" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0242FN" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0243F" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0243FN" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0244F" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0244FN" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0251F" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0251FN" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y0252F" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y02" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y022" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y023" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y024" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y025" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y01" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="Y03" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="複保" runat="server" AutoPostBack="true" />
    <asp:Button ID="削除実行" runat="server" Text="削除実行" />
    <asp:Button ID="全選択" runat="server" Text="全選択" />
    <asp:Button ID="全解除" runat="server" Text="全解除" />
    <asp:Button ID="複数保険者" runat="server" Text="複数保険者" />
    <asp:Button ID="状況有無" runat="server" Text="状況有無" />
    <asp:Button ID="終了" runat="server" Text="終了" />
  </form>
</body>
</html>
