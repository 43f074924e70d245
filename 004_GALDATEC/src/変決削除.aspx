<%@ Page Language="C#" AutoEventWireup="false" Inherits="GALDATEC.変決削除" %>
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
    <asp:CheckBox ID="CHK_Y101" runat="server" AutoPostBack="true" Text="連動基礎表（その１）" />
    <asp:CheckBox ID="CHK_Y102" runat="server" AutoPostBack="true" Text="連動基礎表（その２）" />
    <asp:CheckBox ID="CHK_Y103" runat="server" AutoPostBack="true" Text="連動基礎表（その３）" />
    <asp:CheckBox ID="CHK_Y104" runat="server" AutoPostBack="true" Text="様式Ｍ５" />
    <asp:CheckBox ID="CHK_Y105" runat="server" AutoPostBack="true" Text="様式Ｍ３" />
    <asp:CheckBox ID="CHK_Y106" runat="server" AutoPostBack="true" Text="様式Ｍ４" />
    <asp:CheckBox ID="CHK_Y107" runat="server" AutoPostBack="true" Text="基礎表Ｘ（その１）" />
    <asp:CheckBox ID="CHK_Y108" runat="server" AutoPostBack="true" Text="基礎表Ｘ（その２）" />
    <asp:CheckBox ID="CHK_Y109" runat="server" AutoPostBack="true" Text="基礎表Ｘ（その３）" />
    <asp:CheckBox ID="CHK_Y110" runat="server" AutoPostBack="true" Text="基礎表Ｘ（その４）" />
    <asp:CheckBox ID="CHK_Y111" runat="server" AutoPostBack="true" Text="様式Ｙ（その１）" />
    <asp:CheckBox ID="CHK_Y112" runat="server" AutoPostBack="true" Text="様式Ｙ（その２）" />
    <asp:CheckBox ID="CHK_Y113" runat="server" AutoPostBack="true" Text="様式Ｙ（その３）" />
    <asp:CheckBox ID="CHK_Y114" runat="server" AutoPostBack="true" Text="" />
    <asp:CheckBox ID="CHK_Y115" runat="server" AutoPostBack="true" Text="" />
    <asp:CheckBox ID="CHK_Y116" runat="server" AutoPostBack="true" Text="" />
    <asp:CheckBox ID="CHK_Y201" runat="server" AutoPostBack="true" Text="様式 ＯＦ" />
    <asp:CheckBox ID="CHK_Y202" runat="server" AutoPostBack="true" Text="様式第２４" />
    <asp:CheckBox ID="CHK_Y203" runat="server" AutoPostBack="true" Text="様式第２６" />
    <asp:CheckBox ID="CHK_Y204" runat="server" AutoPostBack="true" Text="様式第３１" />
    <asp:CheckBox ID="CHK_Y205" runat="server" AutoPostBack="true" Text="様式第２７" />
    <asp:CheckBox ID="CHK_Y206" runat="server" AutoPostBack="true" Text="様式第３" />
    <asp:CheckBox ID="CHK_Y207" runat="server" AutoPostBack="true" Text="様式第３２" />
    <asp:CheckBox ID="CHK_Y208" runat="server" AutoPostBack="true" Text="様式第４" />
    <asp:CheckBox ID="CHK_Y209" runat="server" AutoPostBack="true" Text="様式第４２" />
    <asp:CheckBox ID="CHK_Y210" runat="server" AutoPostBack="true" Text="様式第５" />
    <asp:CheckBox ID="CHK_Y211" runat="server" AutoPostBack="true" Text="様式第２" />
    <asp:CheckBox ID="CHK_Y212" runat="server" AutoPostBack="true" Text="様式第２１" />
    <asp:CheckBox ID="CHK_Y213" runat="server" AutoPostBack="true" Text="様式第０３２" />
    <asp:CheckBox ID="CHK_Y214" runat="server" AutoPostBack="true" Text="様式第３３" />
    <asp:CheckBox ID="CHK_Y215" runat="server" AutoPostBack="true" Text="様式第２２" />
    <asp:CheckBox ID="CHK_Y216" runat="server" AutoPostBack="true" Text="様式 ＤＥ" />
    <asp:CheckBox ID="CHK_Y301" runat="server" AutoPostBack="true" Text="様式 Ｑ" />
    <asp:CheckBox ID="CHK_Y302" runat="server" AutoPostBack="true" Text="様式 Ｔ" />
    <asp:CheckBox ID="CHK_Y303" runat="server" AutoPostBack="true" Text="様式 Ｕ" />
    <asp:CheckBox ID="CHK_Y304" runat="server" AutoPostBack="true" Text="様式 ＡＣ" />
    <asp:CheckBox ID="CHK_Y305" runat="server" AutoPostBack="true" Text="様式 ＡＤ" />
    <asp:CheckBox ID="CHK_Y306" runat="server" AutoPostBack="true" Text="様式 ＡＥ" />
    <asp:CheckBox ID="CHK_Y307" runat="server" AutoPostBack="true" Text="様式 ＡＦ" />
    <asp:CheckBox ID="CHK_Y308" runat="server" AutoPostBack="true" Text="様式 ＡＧ" />
    <asp:CheckBox ID="CHK_Y309" runat="server" AutoPostBack="true" Text="様式 ＡＩ" />
    <asp:CheckBox ID="CHK_Y310" runat="server" AutoPostBack="true" Text="様式 ＡＪ" />
    <asp:CheckBox ID="CHK_Y311" runat="server" AutoPostBack="true" Text="様式 ＡＬ" />
    <asp:CheckBox ID="CHK_Y312" runat="server" AutoPostBack="true" Text="様式 ＡＭ" />
    <asp:CheckBox ID="CHK_Y313" runat="server" AutoPostBack="true" Text="様式 ＡＭ－２" />
    <asp:CheckBox ID="CHK_Y314" runat="server" AutoPostBack="true" Text="様式 ＡＮ" />
    <asp:CheckBox ID="CHK_Y315" runat="server" AutoPostBack="true" Text="様式 ＡＰ" />
    <asp:CheckBox ID="CHK_Y316" runat="server" AutoPostBack="true" Text="様式 ＡＰ－２" />
    <asp:CheckBox ID="CHK_Y401" runat="server" AutoPostBack="true" Text="様式 ＡＰ－３" />
    <asp:CheckBox ID="CHK_Y402" runat="server" AutoPostBack="true" Text="様式 ＡＲ" />
    <asp:CheckBox ID="CHK_Y403" runat="server" AutoPostBack="true" Text="様式 ＡＲ－２" />
    <asp:CheckBox ID="CHK_Y509" runat="server" AutoPostBack="true" Text="様式 ＡＲ－３" />
    <asp:CheckBox ID="CHK_Y404" runat="server" AutoPostBack="true" Text="様式 ＡＳ" />
    <asp:CheckBox ID="CHK_Y405" runat="server" AutoPostBack="true" Text="様式 ＡＴ" />
    <asp:CheckBox ID="CHK_Y406" runat="server" AutoPostBack="true" Text="様式 ＡＵ" />
    <asp:CheckBox ID="CHK_Y407" runat="server" AutoPostBack="true" Text="様式 ＡＶ" />
    <asp:CheckBox ID="CHK_Y408" runat="server" AutoPostBack="true" Text="様式 ＡＷ" />
    <asp:CheckBox ID="CHK_Y409" runat="server" AutoPostBack="true" Text="様式 ＡＹ" />
    <asp:CheckBox ID="CHK_Y410" runat="server" AutoPostBack="true" Text="様式 ＡＺ" />
    <asp:CheckBox ID="CHK_Y411" runat="server" AutoPostBack="true" Text="様式 ＢＡ" />
    <asp:CheckBox ID="CHK_Y412" runat="server" AutoPostBack="true" Text="様式 ＢＢ" />
    <asp:CheckBox ID="CHK_Y413" runat="server" AutoPostBack="true" Text="様式 ＢＣ" />
    <asp:CheckBox ID="CHK_Y414" runat="server" AutoPostBack="true" Text="様式 ＢＤ" />
    <asp:CheckBox ID="CHK_Y415" runat="server" AutoPostBack="true" Text="様式 ＢＥ" />
    <asp:CheckBox ID="CHK_Y416" runat="server" AutoPostBack="true" Text="様式 ＢＦ" />
    <asp:CheckBox ID="CHK_Y501" runat="server" AutoPostBack="true" Text="様式 ＢＧ" />
    <asp:CheckBox ID="CHK_Y502" runat="server" AutoPostBack="true" Text="様式 ＢＨ" />
    <asp:CheckBox ID="CHK_Y505" runat="server" AutoPostBack="true" Text="様式 ＢＩ" />
    <asp:CheckBox ID="CHK_Y506" runat="server" AutoPostBack="true" Text="様式 ＢＪ" />
    <asp:CheckBox ID="CHK_Y507" runat="server" AutoPostBack="true" Text="様式 ＢＫ" />
    <asp:CheckBox ID="CHK_Y508" runat="server" AutoPostBack="true" Text="様式 ＢＬ" />
    <asp:CheckBox ID="CHK_Y510" runat="server" AutoPostBack="true" Text="様式 ＢＭ" />
    <asp:CheckBox ID="CHK_Y511" runat="server" AutoPostBack="true" Text="様式 ＢＮ" />
    <asp:CheckBox ID="CHK_Y512" runat="server" AutoPostBack="true" Text="様式 ＢＯ" />
    <asp:CheckBox ID="CHK_Y513" runat="server" AutoPostBack="true" Text="様式 ＢＰ" />
    <asp:CheckBox ID="CHK_Y514" runat="server" AutoPostBack="true" Text="様式 ＢＱ" />
    <asp:CheckBox ID="CHK_Y515" runat="server" AutoPostBack="true" Text="様式 ＢＲ" />
    <asp:CheckBox ID="CHK_Y503" runat="server" AutoPostBack="true" Text="様式 Ｚ" />
    <asp:CheckBox ID="CHK_Y504" runat="server" AutoPostBack="true" Text="様式第１" />
    <asp:CheckBox ID="CHK_Y516" runat="server" AutoPostBack="true" Text="" />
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
