<%@ Page Language="C#" AutoEventWireup="false" Inherits="ELNORIX.未集計選択" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <asp:Button ID="ButtonDefault" runat="server" Text="ButtonDefault" style="display:none" />
    <asp:Label ID="Label1" runat="server" />
    <asp:Label ID="Label2" runat="server" />
    <asp:Label ID="Label3" runat="server" />
    <asp:Label ID="Label5" runat="server" />
    <asp:Label ID="Label6" runat="server" />
    <asp:Label ID="Label7" runat="server" />
    <asp:Label ID="Label8" runat="server" />
    <asp:Label ID="Label9" runat="server" />
    <asp:Label ID="Label10" runat="server" />
    <asp:Label ID="Label11" runat="server" />
    <asp:Label ID="Label12" runat="server" />
    <asp:Label ID="Label13" runat="server" />
    <asp:Label ID="Label14" runat="server" />
    <asp:Label ID="Label15" runat="server" />
    <asp:Label ID="Label16" runat="server" />
    <asp:Label ID="Label17" runat="server" />
    <asp:Label ID="Label18" runat="server" />
    <table>
    <tr><th>選択</th><th>保険者番号</th><th>保険者名</th><th>集計</th><th>状況</th></tr>
    <tr><td><asp:CheckBox ID="ADD01" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD01" runat="server" /></td><td><asp:TextBox ID="HNM01" runat="server" /></td><td><asp:Label ID="SEN01" runat="server" /></td><td><asp:Label ID="JOU01" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD02" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD02" runat="server" /></td><td><asp:TextBox ID="HNM02" runat="server" /></td><td><asp:Label ID="SEN02" runat="server" /></td><td><asp:Label ID="JOU02" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD03" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD03" runat="server" /></td><td><asp:TextBox ID="HNM03" runat="server" /></td><td><asp:Label ID="SEN03" runat="server" /></td><td><asp:Label ID="JOU03" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD04" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD04" runat="server" /></td><td><asp:TextBox ID="HNM04" runat="server" /></td><td><asp:Label ID="SEN04" runat="server" /></td><td><asp:Label ID="JOU04" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD05" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD05" runat="server" /></td><td><asp:TextBox ID="HNM05" runat="server" /></td><td><asp:Label ID="SEN05" runat="server" /></td><td><asp:Label ID="JOU05" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD06" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD06" runat="server" /></td><td><asp:TextBox ID="HNM06" runat="server" /></td><td><asp:Label ID="SEN06" runat="server" /></td><td><asp:Label ID="JOU06" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD07" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD07" runat="server" /></td><td><asp:TextBox ID="HNM07" runat="server" /></td><td><asp:Label ID="SEN07" runat="server" /></td><td><asp:Label ID="JOU07" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD08" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD08" runat="server" /></td><td><asp:TextBox ID="HNM08" runat="server" /></td><td><asp:Label ID="SEN08" runat="server" /></td><td><asp:Label ID="JOU08" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD09" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD09" runat="server" /></td><td><asp:TextBox ID="HNM09" runat="server" /></td><td><asp:Label ID="SEN09" runat="server" /></td><td><asp:Label ID="JOU09" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD10" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD10" runat="server" /></td><td><asp:TextBox ID="HNM10" runat="server" /></td><td><asp:Label ID="SEN10" runat="server" /></td><td><asp:Label ID="JOU10" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD11" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD11" runat="server" /></td><td><asp:TextBox ID="HNM11" runat="server" /></td><td><asp:Label ID="SEN11" runat="server" /></td><td><asp:Label ID="JOU11" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD12" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD12" runat="server" /></td><td><asp:TextBox ID="HNM12" runat="server" /></td><td><asp:Label ID="SEN12" runat="server" /></td><td><asp:Label ID="JOU12" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD13" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD13" runat="server" /></td><td><asp:TextBox ID="HNM13" runat="server" /></td><td><asp:Label ID="SEN13" runat="server" /></td><td><asp:Label ID="JOU13" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD14" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD14" runat="server" /></td><td><asp:TextBox ID="HNM14" runat="server" /></td><td><asp:Label ID="SEN14" runat="server" /></td><td><asp:Label ID="JOU14" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD15" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD15" runat="server" /></td><td><asp:TextBox ID="HNM15" runat="server" /></td><td><asp:Label ID="SEN15" runat="server" /></td><td><asp:Label ID="JOU15" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD16" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD16" runat="server" /></td><td><asp:TextBox ID="HNM16" runat="server" /></td><td><asp:Label ID="SEN16" runat="server" /></td><td><asp:Label ID="JOU16" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD17" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD17" runat="server" /></td><td><asp:TextBox ID="HNM17" runat="server" /></td><td><asp:Label ID="SEN17" runat="server" /></td><td><asp:Label ID="JOU17" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD18" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD18" runat="server" /></td><td><asp:TextBox ID="HNM18" runat="server" /></td><td><asp:Label ID="SEN18" runat="server" /></td><td><asp:Label ID="JOU18" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD19" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD19" runat="server" /></td><td><asp:TextBox ID="HNM19" runat="server" /></td><td><asp:Label ID="SEN19" runat="server" /></td><td><asp:Label ID="JOU19" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD20" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD20" runat="server" /></td><td><asp:TextBox ID="HNM20" runat="server" /></td><td><asp:Label ID="SEN20" runat="server" /></td><td><asp:Label ID="JOU20" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD21" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD21" runat="server" /></td><td><asp:TextBox ID="HNM21" runat="server" /></td><td><asp:Label ID="SEN21" runat="server" /></td><td><asp:Label ID="JOU21" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD22" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD22" runat="server" /></td><td><asp:TextBox ID="HNM22" runat="server" /></td><td><asp:Label ID="SEN22" runat="server" /></td><td><asp:Label ID="JOU22" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD23" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD23" runat="server" /></td><td><asp:TextBox ID="HNM23" runat="server" /></td><td><asp:Label ID="SEN23" runat="server" /></td><td><asp:Label ID="JOU23" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD24" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD24" runat="server" /></td><td><asp:TextBox ID="HNM24" runat="server" /></td><td><asp:Label ID="SEN24" runat="server" /></td><td><asp:Label ID="JOU24" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD25" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD25" runat="server" /></td><td><asp:TextBox ID="HNM25" runat="server" /></td><td><asp:Label ID="SEN25" runat="server" /></td><td><asp:Label ID="JOU25" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD26" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD26" runat="server" /></td><td><asp:TextBox ID="HNM26" runat="server" /></td><td><asp:Label ID="SEN26" runat="server" /></td><td><asp:Label ID="JOU26" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD27" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD27" runat="server" /></td><td><asp:TextBox ID="HNM27" runat="server" /></td><td><asp:Label ID="SEN27" runat="server" /></td><td><asp:Label ID="JOU27" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD28" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD28" runat="server" /></td><td><asp:TextBox ID="HNM28" runat="server" /></td><td><asp:Label ID="SEN28" runat="server" /></td><td><asp:Label ID="JOU28" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD29" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD29" runat="server" /></td><td><asp:TextBox ID="HNM29" runat="server" /></td><td><asp:Label ID="SEN29" runat="server" /></td><td><asp:Label ID="JOU29" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD30" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD30" runat="server" /></td><td><asp:TextBox ID="HNM30" runat="server" /></td><td><asp:Label ID="SEN30" runat="server" /></td><td><asp:Label ID="JOU30" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD31" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD31" runat="server" /></td><td><asp:TextBox ID="HNM31" runat="server" /></td><td><asp:Label ID="SEN31" runat="server" /></td><td><asp:Label ID="JOU31" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD32" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD32" runat="server" /></td><td><asp:TextBox ID="HNM32" runat="server" /></td><td><asp:Label ID="SEN32" runat="server" /></td><td><asp:Label ID="JOU32" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD33" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD33" runat="server" /></td><td><asp:TextBox ID="HNM33" runat="server" /></td><td><asp:Label ID="SEN33" runat="server" /></td><td><asp:Label ID="JOU33" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD34" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD34" runat="server" /></td><td><asp:TextBox ID="HNM34" runat="server" /></td><td><asp:Label ID="SEN34" runat="server" /></td><td><asp:Label ID="JOU34" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD35" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD35" runat="server" /></td><td><asp:TextBox ID="HNM35" runat="server" /></td><td><asp:Label ID="SEN35" runat="server" /></td><td><asp:Label ID="JOU35" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD36" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD36" runat="server" /></td><td><asp:TextBox ID="HNM36" runat="server" /></td><td><asp:Label ID="SEN36" runat="server" /></td><td><asp:Label ID="JOU36" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD37" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD37" runat="server" /></td><td><asp:TextBox ID="HNM37" runat="server" /></td><td><asp:Label ID="SEN37" runat="server" /></td><td><asp:Label ID="JOU37" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD38" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD38" runat="server" /></td><td><asp:TextBox ID="HNM38" runat="server" /></td><td><asp:Label ID="SEN38" runat="server" /></td><td><asp:Label ID="JOU38" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD39" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD39" runat="server" /></td><td><asp:TextBox ID="HNM39" runat="server" /></td><td><asp:Label ID="SEN39" runat="server" /></td><td><asp:Label ID="JOU39" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD40" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD40" runat="server" /></td><td><asp:TextBox ID="HNM40" runat="server" /></td><td><asp:Label ID="SEN40" runat="server" /></td><td><asp:Label ID="JOU40" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD41" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD41" runat="server" /></td><td><asp:TextBox ID="HNM41" runat="server" /></td><td><asp:Label ID="SEN41" runat="server" /></td><td><asp:Label ID="JOU41" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD42" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD42" runat="server" /></td><td><asp:TextBox ID="HNM42" runat="server" /></td><td><asp:Label ID="SEN42" runat="server" /></td><td><asp:Label ID="JOU42" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD43" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD43" runat="server" /></td><td><asp:TextBox ID="HNM43" runat="server" /></td><td><asp:Label ID="SEN43" runat="server" /></td><td><asp:Label ID="JOU43" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD44" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD44" runat="server" /></td><td><asp:TextBox ID="HNM44" runat="server" /></td><td><asp:Label ID="SEN44" runat="server" /></td><td><asp:Label ID="JOU44" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD45" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD45" runat="server" /></td><td><asp:TextBox ID="HNM45" runat="server" /></td><td><asp:Label ID="SEN45" runat="server" /></td><td><asp:Label ID="JOU45" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD46" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD46" runat="server" /></td><td><asp:TextBox ID="HNM46" runat="server" /></td><td><asp:Label ID="SEN46" runat="server" /></td><td><asp:Label ID="JOU46" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD47" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD47" runat="server" /></td><td><asp:TextBox ID="HNM47" runat="server" /></td><td><asp:Label ID="SEN47" runat="server" /></td><td><asp:Label ID="JOU47" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD48" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD48" runat="server" /></td><td><asp:TextBox ID="HNM48" runat="server" /></td><td><asp:Label ID="SEN48" runat="server" /></td><td><asp:Label ID="JOU48" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD49" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD49" runat="server" /></td><td><asp:TextBox ID="HNM49" runat="server" /></td><td><asp:Label ID="SEN49" runat="server" /></td><td><asp:Label ID="JOU49" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD50" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD50" runat="server" /></td><td><asp:TextBox ID="HNM50" runat="server" /></td><td><asp:Label ID="SEN50" runat="server" /></td><td><asp:Label ID="JOU50" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD51" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD51" runat="server" /></td><td><asp:TextBox ID="HNM51" runat="server" /></td><td><asp:Label ID="SEN51" runat="server" /></td><td><asp:Label ID="JOU51" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD52" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD52" runat="server" /></td><td><asp:TextBox ID="HNM52" runat="server" /></td><td><asp:Label ID="SEN52" runat="server" /></td><td><asp:Label ID="JOU52" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD53" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD53" runat="server" /></td><td><asp:TextBox ID="HNM53" runat="server" /></td><td><asp:Label ID="SEN53" runat="server" /></td><td><asp:Label ID="JOU53" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD54" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD54" runat="server" /></td><td><asp:TextBox ID="HNM54" runat="server" /></td><td><asp:Label ID="SEN54" runat="server" /></td><td><asp:Label ID="JOU54" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD55" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD55" runat="server" /></td><td><asp:TextBox ID="HNM55" runat="server" /></td><td><asp:Label ID="SEN55" runat="server" /></td><td><asp:Label ID="JOU55" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD56" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD56" runat="server" /></td><td><asp:TextBox ID="HNM56" runat="server" /></td><td><asp:Label ID="SEN56" runat="server" /></td><td><asp:Label ID="JOU56" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD57" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD57" runat="server" /></td><td><asp:TextBox ID="HNM57" runat="server" /></td><td><asp:Label ID="SEN57" runat="server" /></td><td><asp:Label ID="JOU57" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD58" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD58" runat="server" /></td><td><asp:TextBox ID="HNM58" runat="server" /></td><td><asp:Label ID="SEN58" runat="server" /></td><td><asp:Label ID="JOU58" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD59" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD59" runat="server" /></td><td><asp:TextBox ID="HNM59" runat="server" /></td><td><asp:Label ID="SEN59" runat="server" /></td><td><asp:Label ID="JOU59" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD60" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD60" runat="server" /></td><td><asp:TextBox ID="HNM60" runat="server" /></td><td><asp:Label ID="SEN60" runat="server" /></td><td><asp:Label ID="JOU60" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD61" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD61" runat="server" /></td><td><asp:TextBox ID="HNM61" runat="server" /></td><td><asp:Label ID="SEN61" runat="server" /></td><td><asp:Label ID="JOU61" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD62" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD62" runat="server" /></td><td><asp:TextBox ID="HNM62" runat="server" /></td><td><asp:Label ID="SEN62" runat="server" /></td><td><asp:Label ID="JOU62" runat="server" /></td></tr>
    <tr><td><asp:CheckBox ID="ADD63" runat="server" AutoPostBack="true" /></td><td><asp:TextBox ID="HCD63" runat="server" /></td><td><asp:TextBox ID="HNM63" runat="server" /></td><td><asp:Label ID="SEN63" runat="server" /></td><td><asp:Label ID="JOU63" runat="server" /></td></tr>
    </table>
    <asp:Button ID="前頁" runat="server" Text="前頁" />
    <asp:Button ID="次頁" runat="server" Text="次頁" />
    <asp:Button ID="全選択" runat="server" Text="全選択" />
    <asp:Button ID="選択解除" runat="server" Text="選択解除" />
    <asp:Label ID="TCD" runat="server" />
    <asp:Label ID="TNM" runat="server" />
    <asp:Label ID="Label348" runat="server" />
    <asp:Label ID="Label349" runat="server" />
    <asp:Button ID="実行" runat="server" Text="実行" />
  </form>
</body>
</html>
