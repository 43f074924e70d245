<%@ Page Language="C#" AutoEventWireup="false" Inherits="GALDATEC.システムロック" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <%-- The code shows its messages through ScriptManager.RegisterStartupScript, which Mono renders
         only on a page that holds a ScriptManager. --%>
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <asp:Label ID="Label1" runat="server" />
    <asp:Label ID="Label2" runat="server" />
    <asp:Label ID="Label3" runat="server" />
    <asp:Label ID="Label4" runat="server" />
    <asp:Label ID="Label16" runat="server" />
    <asp:Label ID="Label17" runat="server" />
    <asp:CheckBox ID="SEL_KLGET" runat="server" />
    <asp:CheckBox ID="SEL_KLNEN" runat="server" />
    <asp:CheckBox ID="SEL_KLHEN" runat="server" />
    <asp:CheckBox ID="SEL_KLJIS" runat="server" />
    <asp:CheckBox ID="SEL_ALLANEX" runat="server" />
    <asp:CheckBox ID="SEL_CHKIB" runat="server" />
    <asp:CheckBox ID="SEL_ELNORIX" runat="server" />
    <asp:CheckBox ID="SEL_TELVENIA" runat="server" />
    <asp:CheckBox ID="SEL_CHJIG" runat="server" />
    <asp:CheckBox ID="SEL_CHHEN" runat="server" />
    <asp:TextBox ID="KLGET_YM" runat="server" />
    <asp:TextBox ID="KLNEN_YM" runat="server" />
    <asp:TextBox ID="KLHEN_YM" runat="server" />
    <asp:TextBox ID="KLJIS_YM" runat="server" />
    <asp:TextBox ID="ALLANEX_YM" runat="server" />
    <asp:TextBox ID="CHKIB_YM" runat="server" />
    <asp:TextBox ID="ELNORIX_YM" runat="server" />
    <asp:TextBox ID="TELVENIA_YM" runat="server" />
    <asp:TextBox ID="CHJIG_YM" runat="server" />
    <asp:TextBox ID="CHHEN_YM" runat="server" />
    <asp:Label ID="Label7" runat="server" />
    <asp:Label ID="Label8" runat="server" />
    <asp:Label ID="Label9" runat="server" />
    <asp:Label ID="Label10" runat="server" />
    <asp:Label ID="Label11" runat="server" />
    <asp:Label ID="Label12" runat="server" />
    <asp:Label ID="Label13" runat="server" />
    <asp:Label ID="Label14" runat="server" />
    <asp:Label ID="Label15" runat="server" />
    <asp:Label ID="Label18" runat="server" />
    <asp:CheckBox ID="KLGET" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="KLNEN" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="KLHEN" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="KLJIS" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="ALLANEX" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="CHKIB" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="ELNORIX" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="TELVENIA" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="CHJIG" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="CHHEN" runat="server" AutoPostBack="true" />
    <asp:Label ID="lbl_KLGET" runat="server" />
    <asp:Label ID="lbl_KLNEN" runat="server" />
    <asp:Label ID="lbl_KLHEN" runat="server" />
    <asp:Label ID="lbl_KLJIS" runat="server" />
    <asp:Label ID="lbl_ALLANEX" runat="server" />
    <asp:Label ID="lbl_CHKIB" runat="server" />
    <asp:Label ID="lbl_ELNORIX" runat="server" />
    <asp:Label ID="lbl_TELVENIA" runat="server" />
    <asp:Label ID="lbl_CHJIG" runat="server" />
    <asp:Label ID="lbl_CHHEN" runat="server" />
    <asp:Button ID="ヘルプ" runat="server" Text="ヘルプ" />
    <asp:Button ID="一括設定" runat="server" Text="一括設定" />
    <asp:Button ID="個別設定" runat="server" Text="個別設定" />
    <asp:Label ID="Label5" runat="server" />
    <asp:Label ID="Label6" runat="server" />
    <asp:Button ID="終了" runat="server" Text="終了" />
  </form>
</body>
</html>
