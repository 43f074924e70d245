<%@ Page Language="C#" AutoEventWireup="false" Inherits="GALDATEC.事業削除" %>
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
    <div><asp:CheckBox ID="Y30_01" runat="server" AutoPostBack="true" Text="様式３０(その１)" /></div>
    <div><asp:CheckBox ID="Y30_02" runat="server" AutoPostBack="true" Text="様式３０(その２)" /></div>
    <div><asp:CheckBox ID="Y30_03" runat="server" AutoPostBack="true" Text="様式３０(その３)" /></div>
    <div><asp:CheckBox ID="Y30_04" runat="server" AutoPostBack="true" Text="様式３０(その４)" /></div>
    <div><asp:CheckBox ID="Y30_05" runat="server" AutoPostBack="true" Text="様式３０(その５)" /></div>
    <div><asp:CheckBox ID="Y30_06" runat="server" AutoPostBack="true" Text="様式３０(その６)" /></div>
    <div><asp:CheckBox ID="Y30_07" runat="server" AutoPostBack="true" Text="様式３０(その７)" /></div>
    <div><asp:CheckBox ID="Y30_08" runat="server" AutoPostBack="true" Text="様式３０(その８)" /></div>
    <div><asp:CheckBox ID="Y30_09" runat="server" AutoPostBack="true" Text="様式３０(その９)" /></div>
    <div><asp:CheckBox ID="Y30_10" runat="server" AutoPostBack="true" Text="様式３０(その10)" /></div>
    <div><asp:CheckBox ID="Y30_11" runat="server" AutoPostBack="true" Text="様式３０(その11)" /></div>
    <div><asp:CheckBox ID="Y30_12" runat="server" AutoPostBack="true" Text="様式３０(その12)" /></div>
    <div><asp:CheckBox ID="Y30_13" runat="server" AutoPostBack="true" Text="様式３０(その13)" /></div>
    <div><asp:CheckBox ID="Y30_14" runat="server" AutoPostBack="true" Text="様式３０(その14)" /></div>
    <div><asp:CheckBox ID="Y30_15" runat="server" AutoPostBack="true" Text="様式３０(その15)" /></div>
    <div><asp:CheckBox ID="Y30_16" runat="server" AutoPostBack="true" Text="様式３０(その16)" /></div>
    <div><asp:CheckBox ID="Y30_17" runat="server" AutoPostBack="true" Text="様式３０(その17)" /></div>
    <div><asp:CheckBox ID="Y30_18" runat="server" AutoPostBack="true" Text="様式３０(その18)" /></div>
    <div><asp:CheckBox ID="Y30_19" runat="server" AutoPostBack="true" Text="様式３０(その19)" /></div>
    <div><asp:CheckBox ID="Y30_20" runat="server" AutoPostBack="true" Text="様式３０(その20)" /></div>
    <div><asp:CheckBox ID="Y30_21" runat="server" AutoPostBack="true" Text="様式３０(その21)" /></div>
    <div><asp:CheckBox ID="Y30_22" runat="server" AutoPostBack="true" Text="様式３０(その22)" /></div>
    <div><asp:CheckBox ID="Y30_23" runat="server" AutoPostBack="true" Text="様式３０(その23)" /></div>
    <div><asp:CheckBox ID="Y30_24" runat="server" AutoPostBack="true" Text="様式３０(その24)" /></div>
    <div><asp:CheckBox ID="Y0J" runat="server" AutoPostBack="true" Text="様式Ｊ" /></div>
    <div><asp:CheckBox ID="Y0K_01" runat="server" AutoPostBack="true" Text="様式Ｋ(その１)" /></div>
    <div><asp:CheckBox ID="Y0K_02" runat="server" AutoPostBack="true" Text="様式Ｋ(その２)" /></div>
    <div><asp:CheckBox ID="Y0K_03" runat="server" AutoPostBack="true" Text="様式Ｋ(その３)" /></div>
    <div><asp:CheckBox ID="Y0K_04" runat="server" AutoPostBack="true" Text="様式Ｋ(その４)" /></div>
    <div><asp:CheckBox ID="Y0K_05" runat="server" AutoPostBack="true" Text="様式Ｋ(その５)" /></div>
    <div><asp:CheckBox ID="Y0K_06" runat="server" AutoPostBack="true" Text="様式Ｋ(その６)" /></div>
    <div><asp:CheckBox ID="Y0K_07" runat="server" AutoPostBack="true" Text="様式Ｋ(その７)" /></div>
    <div><asp:CheckBox ID="Y0K_08" runat="server" AutoPostBack="true" Text="様式Ｋ(その８)" /></div>
    <div><asp:CheckBox ID="Y0K_09" runat="server" AutoPostBack="true" Text="様式Ｋ(その９)" /></div>
    <div><asp:CheckBox ID="Y0K_10" runat="server" AutoPostBack="true" Text="様式Ｋ(その10)" /></div>
    <div><asp:CheckBox ID="Y0L" runat="server" AutoPostBack="true" Text="様式Ｌ" /></div>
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
