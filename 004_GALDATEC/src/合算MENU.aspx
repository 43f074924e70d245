<%@ Page Language="C#" AutoEventWireup="false" Inherits="GALDATEC.合算MENU" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <asp:Button ID="ButtonDefault" runat="server" Text="ButtonDefault" style="display:none" />
    <asp:Label ID="Label1" runat="server" />
    <asp:Label ID="Label2" runat="server" />
    <asp:DropDownList ID="NenS" runat="server" />
    <asp:DropDownList ID="TukiS" runat="server" />
    <asp:DropDownList ID="NenE" runat="server" />
    <asp:DropDownList ID="TukiE" runat="server" />
    <asp:Label ID="Label15" runat="server" />
    <asp:Label ID="Label20" runat="server" />
    <asp:Label ID="Label27" runat="server" />
    <asp:Label ID="Label53" runat="server" />
    <asp:Label ID="Label54" runat="server" />
    <asp:Label ID="Label48" runat="server" />
    <asp:Label ID="Label52" runat="server" />
    <asp:Button ID="合算開始" runat="server" Text="合算開始" />
    <asp:Button ID="終了" runat="server" Text="終了" />
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <asp:UpdatePanel ID="UpdatePanel1" runat="server"><ContentTemplate></ContentTemplate></asp:UpdatePanel>
    <asp:TextBox ID="HCD" runat="server" AutoPostBack="true" />
    <asp:TextBox ID="HNM" runat="server" />
    <asp:TextBox ID="合算HCD01" runat="server" />
    <asp:TextBox ID="合算HCD02" runat="server" />
    <asp:TextBox ID="合算HCD03" runat="server" />
    <asp:TextBox ID="合算HCD04" runat="server" />
    <asp:TextBox ID="合算HCD05" runat="server" />
    <asp:TextBox ID="合算HCD06" runat="server" />
    <asp:TextBox ID="合算HCD07" runat="server" />
    <asp:TextBox ID="合算HCD08" runat="server" />
    <asp:TextBox ID="合算HCD09" runat="server" />
    <asp:TextBox ID="合算HCD10" runat="server" />
    <asp:TextBox ID="合算HCD11" runat="server" />
    <asp:TextBox ID="合算HCD12" runat="server" />
    <asp:TextBox ID="合算HCD13" runat="server" />
    <asp:TextBox ID="合算HCD14" runat="server" />
    <asp:TextBox ID="合算HCD15" runat="server" />
    <asp:TextBox ID="合算HCD16" runat="server" />
    <asp:TextBox ID="合算HCD17" runat="server" />
    <asp:TextBox ID="合算HCD18" runat="server" />
    <asp:TextBox ID="合算HCD19" runat="server" />
    <asp:TextBox ID="合算HCD20" runat="server" />
    <asp:TextBox ID="合算HNM01" runat="server" />
    <asp:TextBox ID="合算HNM02" runat="server" />
    <asp:TextBox ID="合算HNM03" runat="server" />
    <asp:TextBox ID="合算HNM04" runat="server" />
    <asp:TextBox ID="合算HNM05" runat="server" />
    <asp:TextBox ID="合算HNM06" runat="server" />
    <asp:TextBox ID="合算HNM07" runat="server" />
    <asp:TextBox ID="合算HNM08" runat="server" />
    <asp:TextBox ID="合算HNM09" runat="server" />
    <asp:TextBox ID="合算HNM10" runat="server" />
    <asp:TextBox ID="合算HNM11" runat="server" />
    <asp:TextBox ID="合算HNM12" runat="server" />
    <asp:TextBox ID="合算HNM13" runat="server" />
    <asp:TextBox ID="合算HNM14" runat="server" />
    <asp:TextBox ID="合算HNM15" runat="server" />
    <asp:TextBox ID="合算HNM16" runat="server" />
    <asp:TextBox ID="合算HNM17" runat="server" />
    <asp:TextBox ID="合算HNM18" runat="server" />
    <asp:TextBox ID="合算HNM19" runat="server" />
    <asp:TextBox ID="合算HNM20" runat="server" />
  </form>
</body>
</html>
