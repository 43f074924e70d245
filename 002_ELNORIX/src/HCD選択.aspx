<%@ Page Language="C#" AutoEventWireup="false" Inherits="GALDATEC.HCD選択" %>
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
    <asp:Label ID="Label2" runat="server" />
    <asp:Label ID="Label3" runat="server" />
    <asp:Label ID="Label4" runat="server" />
    <asp:Label ID="Label5" runat="server" />
    <asp:Label ID="Label6" runat="server" />
    <asp:Label ID="Label7" runat="server" />
    <asp:Label ID="Label8" runat="server" />
    <asp:Label ID="Label9" runat="server" />
    <%-- One insurer a row: its button, code, name and check result. --%>
    <table>
      <tr><td><asp:Button ID="確認01" runat="server" Text="確認01" /></td><td><asp:TextBox ID="HCD01" runat="server" /></td><td><asp:TextBox ID="HNM01" runat="server" /></td><td><asp:TextBox ID="ERR01" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認02" runat="server" Text="確認02" /></td><td><asp:TextBox ID="HCD02" runat="server" /></td><td><asp:TextBox ID="HNM02" runat="server" /></td><td><asp:TextBox ID="ERR02" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認03" runat="server" Text="確認03" /></td><td><asp:TextBox ID="HCD03" runat="server" /></td><td><asp:TextBox ID="HNM03" runat="server" /></td><td><asp:TextBox ID="ERR03" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認04" runat="server" Text="確認04" /></td><td><asp:TextBox ID="HCD04" runat="server" /></td><td><asp:TextBox ID="HNM04" runat="server" /></td><td><asp:TextBox ID="ERR04" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認05" runat="server" Text="確認05" /></td><td><asp:TextBox ID="HCD05" runat="server" /></td><td><asp:TextBox ID="HNM05" runat="server" /></td><td><asp:TextBox ID="ERR05" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認06" runat="server" Text="確認06" /></td><td><asp:TextBox ID="HCD06" runat="server" /></td><td><asp:TextBox ID="HNM06" runat="server" /></td><td><asp:TextBox ID="ERR06" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認07" runat="server" Text="確認07" /></td><td><asp:TextBox ID="HCD07" runat="server" /></td><td><asp:TextBox ID="HNM07" runat="server" /></td><td><asp:TextBox ID="ERR07" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認08" runat="server" Text="確認08" /></td><td><asp:TextBox ID="HCD08" runat="server" /></td><td><asp:TextBox ID="HNM08" runat="server" /></td><td><asp:TextBox ID="ERR08" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認09" runat="server" Text="確認09" /></td><td><asp:TextBox ID="HCD09" runat="server" /></td><td><asp:TextBox ID="HNM09" runat="server" /></td><td><asp:TextBox ID="ERR09" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認10" runat="server" Text="確認10" /></td><td><asp:TextBox ID="HCD10" runat="server" /></td><td><asp:TextBox ID="HNM10" runat="server" /></td><td><asp:TextBox ID="ERR10" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認11" runat="server" Text="確認11" /></td><td><asp:TextBox ID="HCD11" runat="server" /></td><td><asp:TextBox ID="HNM11" runat="server" /></td><td><asp:TextBox ID="ERR11" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認12" runat="server" Text="確認12" /></td><td><asp:TextBox ID="HCD12" runat="server" /></td><td><asp:TextBox ID="HNM12" runat="server" /></td><td><asp:TextBox ID="ERR12" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認13" runat="server" Text="確認13" /></td><td><asp:TextBox ID="HCD13" runat="server" /></td><td><asp:TextBox ID="HNM13" runat="server" /></td><td><asp:TextBox ID="ERR13" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認14" runat="server" Text="確認14" /></td><td><asp:TextBox ID="HCD14" runat="server" /></td><td><asp:TextBox ID="HNM14" runat="server" /></td><td><asp:TextBox ID="ERR14" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認15" runat="server" Text="確認15" /></td><td><asp:TextBox ID="HCD15" runat="server" /></td><td><asp:TextBox ID="HNM15" runat="server" /></td><td><asp:TextBox ID="ERR15" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認16" runat="server" Text="確認16" /></td><td><asp:TextBox ID="HCD16" runat="server" /></td><td><asp:TextBox ID="HNM16" runat="server" /></td><td><asp:TextBox ID="ERR16" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認17" runat="server" Text="確認17" /></td><td><asp:TextBox ID="HCD17" runat="server" /></td><td><asp:TextBox ID="HNM17" runat="server" /></td><td><asp:TextBox ID="ERR17" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認18" runat="server" Text="確認18" /></td><td><asp:TextBox ID="HCD18" runat="server" /></td><td><asp:TextBox ID="HNM18" runat="server" /></td><td><asp:TextBox ID="ERR18" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認19" runat="server" Text="確認19" /></td><td><asp:TextBox ID="HCD19" runat="server" /></td><td><asp:TextBox ID="HNM19" runat="server" /></td><td><asp:TextBox ID="ERR19" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認20" runat="server" Text="確認20" /></td><td><asp:TextBox ID="HCD20" runat="server" /></td><td><asp:TextBox ID="HNM20" runat="server" /></td><td><asp:TextBox ID="ERR20" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認21" runat="server" Text="確認21" /></td><td><asp:TextBox ID="HCD21" runat="server" /></td><td><asp:TextBox ID="HNM21" runat="server" /></td><td><asp:TextBox ID="ERR21" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認22" runat="server" Text="確認22" /></td><td><asp:TextBox ID="HCD22" runat="server" /></td><td><asp:TextBox ID="HNM22" runat="server" /></td><td><asp:TextBox ID="ERR22" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認23" runat="server" Text="確認23" /></td><td><asp:TextBox ID="HCD23" runat="server" /></td><td><asp:TextBox ID="HNM23" runat="server" /></td><td><asp:TextBox ID="ERR23" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認24" runat="server" Text="確認24" /></td><td><asp:TextBox ID="HCD24" runat="server" /></td><td><asp:TextBox ID="HNM24" runat="server" /></td><td><asp:TextBox ID="ERR24" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認25" runat="server" Text="確認25" /></td><td><asp:TextBox ID="HCD25" runat="server" /></td><td><asp:TextBox ID="HNM25" runat="server" /></td><td><asp:TextBox ID="ERR25" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認26" runat="server" Text="確認26" /></td><td><asp:TextBox ID="HCD26" runat="server" /></td><td><asp:TextBox ID="HNM26" runat="server" /></td><td><asp:TextBox ID="ERR26" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認27" runat="server" Text="確認27" /></td><td><asp:TextBox ID="HCD27" runat="server" /></td><td><asp:TextBox ID="HNM27" runat="server" /></td><td><asp:TextBox ID="ERR27" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認28" runat="server" Text="確認28" /></td><td><asp:TextBox ID="HCD28" runat="server" /></td><td><asp:TextBox ID="HNM28" runat="server" /></td><td><asp:TextBox ID="ERR28" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認29" runat="server" Text="確認29" /></td><td><asp:TextBox ID="HCD29" runat="server" /></td><td><asp:TextBox ID="HNM29" runat="server" /></td><td><asp:TextBox ID="ERR29" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認30" runat="server" Text="確認30" /></td><td><asp:TextBox ID="HCD30" runat="server" /></td><td><asp:TextBox ID="HNM30" runat="server" /></td><td><asp:TextBox ID="ERR30" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認31" runat="server" Text="確認31" /></td><td><asp:TextBox ID="HCD31" runat="server" /></td><td><asp:TextBox ID="HNM31" runat="server" /></td><td><asp:TextBox ID="ERR31" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認32" runat="server" Text="確認32" /></td><td><asp:TextBox ID="HCD32" runat="server" /></td><td><asp:TextBox ID="HNM32" runat="server" /></td><td><asp:TextBox ID="ERR32" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認33" runat="server" Text="確認33" /></td><td><asp:TextBox ID="HCD33" runat="server" /></td><td><asp:TextBox ID="HNM33" runat="server" /></td><td><asp:TextBox ID="ERR33" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認34" runat="server" Text="確認34" /></td><td><asp:TextBox ID="HCD34" runat="server" /></td><td><asp:TextBox ID="HNM34" runat="server" /></td><td><asp:TextBox ID="ERR34" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認35" runat="server" Text="確認35" /></td><td><asp:TextBox ID="HCD35" runat="server" /></td><td><asp:TextBox ID="HNM35" runat="server" /></td><td><asp:TextBox ID="ERR35" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認36" runat="server" Text="確認36" /></td><td><asp:TextBox ID="HCD36" runat="server" /></td><td><asp:TextBox ID="HNM36" runat="server" /></td><td><asp:TextBox ID="ERR36" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認37" runat="server" Text="確認37" /></td><td><asp:TextBox ID="HCD37" runat="server" /></td><td><asp:TextBox ID="HNM37" runat="server" /></td><td><asp:TextBox ID="ERR37" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認38" runat="server" Text="確認38" /></td><td><asp:TextBox ID="HCD38" runat="server" /></td><td><asp:TextBox ID="HNM38" runat="server" /></td><td><asp:TextBox ID="ERR38" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認39" runat="server" Text="確認39" /></td><td><asp:TextBox ID="HCD39" runat="server" /></td><td><asp:TextBox ID="HNM39" runat="server" /></td><td><asp:TextBox ID="ERR39" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認40" runat="server" Text="確認40" /></td><td><asp:TextBox ID="HCD40" runat="server" /></td><td><asp:TextBox ID="HNM40" runat="server" /></td><td><asp:TextBox ID="ERR40" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認41" runat="server" Text="確認41" /></td><td><asp:TextBox ID="HCD41" runat="server" /></td><td><asp:TextBox ID="HNM41" runat="server" /></td><td><asp:TextBox ID="ERR41" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認42" runat="server" Text="確認42" /></td><td><asp:TextBox ID="HCD42" runat="server" /></td><td><asp:TextBox ID="HNM42" runat="server" /></td><td><asp:TextBox ID="ERR42" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認43" runat="server" Text="確認43" /></td><td><asp:TextBox ID="HCD43" runat="server" /></td><td><asp:TextBox ID="HNM43" runat="server" /></td><td><asp:TextBox ID="ERR43" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認44" runat="server" Text="確認44" /></td><td><asp:TextBox ID="HCD44" runat="server" /></td><td><asp:TextBox ID="HNM44" runat="server" /></td><td><asp:TextBox ID="ERR44" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認45" runat="server" Text="確認45" /></td><td><asp:TextBox ID="HCD45" runat="server" /></td><td><asp:TextBox ID="HNM45" runat="server" /></td><td><asp:TextBox ID="ERR45" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認46" runat="server" Text="確認46" /></td><td><asp:TextBox ID="HCD46" runat="server" /></td><td><asp:TextBox ID="HNM46" runat="server" /></td><td><asp:TextBox ID="ERR46" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認47" runat="server" Text="確認47" /></td><td><asp:TextBox ID="HCD47" runat="server" /></td><td><asp:TextBox ID="HNM47" runat="server" /></td><td><asp:TextBox ID="ERR47" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認48" runat="server" Text="確認48" /></td><td><asp:TextBox ID="HCD48" runat="server" /></td><td><asp:TextBox ID="HNM48" runat="server" /></td><td><asp:TextBox ID="ERR48" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認49" runat="server" Text="確認49" /></td><td><asp:TextBox ID="HCD49" runat="server" /></td><td><asp:TextBox ID="HNM49" runat="server" /></td><td><asp:TextBox ID="ERR49" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認50" runat="server" Text="確認50" /></td><td><asp:TextBox ID="HCD50" runat="server" /></td><td><asp:TextBox ID="HNM50" runat="server" /></td><td><asp:TextBox ID="ERR50" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認51" runat="server" Text="確認51" /></td><td><asp:TextBox ID="HCD51" runat="server" /></td><td><asp:TextBox ID="HNM51" runat="server" /></td><td><asp:TextBox ID="ERR51" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認52" runat="server" Text="確認52" /></td><td><asp:TextBox ID="HCD52" runat="server" /></td><td><asp:TextBox ID="HNM52" runat="server" /></td><td><asp:TextBox ID="ERR52" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認53" runat="server" Text="確認53" /></td><td><asp:TextBox ID="HCD53" runat="server" /></td><td><asp:TextBox ID="HNM53" runat="server" /></td><td><asp:TextBox ID="ERR53" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認54" runat="server" Text="確認54" /></td><td><asp:TextBox ID="HCD54" runat="server" /></td><td><asp:TextBox ID="HNM54" runat="server" /></td><td><asp:TextBox ID="ERR54" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認55" runat="server" Text="確認55" /></td><td><asp:TextBox ID="HCD55" runat="server" /></td><td><asp:TextBox ID="HNM55" runat="server" /></td><td><asp:TextBox ID="ERR55" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認56" runat="server" Text="確認56" /></td><td><asp:TextBox ID="HCD56" runat="server" /></td><td><asp:TextBox ID="HNM56" runat="server" /></td><td><asp:TextBox ID="ERR56" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認57" runat="server" Text="確認57" /></td><td><asp:TextBox ID="HCD57" runat="server" /></td><td><asp:TextBox ID="HNM57" runat="server" /></td><td><asp:TextBox ID="ERR57" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認58" runat="server" Text="確認58" /></td><td><asp:TextBox ID="HCD58" runat="server" /></td><td><asp:TextBox ID="HNM58" runat="server" /></td><td><asp:TextBox ID="ERR58" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認59" runat="server" Text="確認59" /></td><td><asp:TextBox ID="HCD59" runat="server" /></td><td><asp:TextBox ID="HNM59" runat="server" /></td><td><asp:TextBox ID="ERR59" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認60" runat="server" Text="確認60" /></td><td><asp:TextBox ID="HCD60" runat="server" /></td><td><asp:TextBox ID="HNM60" runat="server" /></td><td><asp:TextBox ID="ERR60" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認61" runat="server" Text="確認61" /></td><td><asp:TextBox ID="HCD61" runat="server" /></td><td><asp:TextBox ID="HNM61" runat="server" /></td><td><asp:TextBox ID="ERR61" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認62" runat="server" Text="確認62" /></td><td><asp:TextBox ID="HCD62" runat="server" /></td><td><asp:TextBox ID="HNM62" runat="server" /></td><td><asp:TextBox ID="ERR62" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認63" runat="server" Text="確認63" /></td><td><asp:TextBox ID="HCD63" runat="server" /></td><td><asp:TextBox ID="HNM63" runat="server" /></td><td><asp:TextBox ID="ERR63" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認64" runat="server" Text="確認64" /></td><td><asp:TextBox ID="HCD64" runat="server" /></td><td><asp:TextBox ID="HNM64" runat="server" /></td><td><asp:TextBox ID="ERR64" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認65" runat="server" Text="確認65" /></td><td><asp:TextBox ID="HCD65" runat="server" /></td><td><asp:TextBox ID="HNM65" runat="server" /></td><td><asp:TextBox ID="ERR65" runat="server" /></td></tr>
      <tr><td><asp:Button ID="確認66" runat="server" Text="確認66" /></td><td><asp:TextBox ID="HCD66" runat="server" /></td><td><asp:TextBox ID="HNM66" runat="server" /></td><td><asp:TextBox ID="ERR66" runat="server" /></td></tr>
    </table>
    <asp:Button ID="終了" runat="server" Text="終了" />
    <asp:Button ID="前頁" runat="server" Text="前頁" />
    <asp:Button ID="次頁" runat="server" Text="次頁" />
    <asp:Label ID="TCD" runat="server" />
    <asp:Label ID="TNM" runat="server" />
    <asp:Label ID="Label345" runat="server" />
    <asp:Label ID="Label346" runat="server" />
  </form>
</body>
</html>
