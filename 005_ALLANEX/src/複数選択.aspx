<%@ Page Language="C#" AutoEventWireup="false" Inherits="ALLANEX.複数選択" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>複数保険者選択</title></head>
<body>
  <form id="form1" runat="server">
    <%-- The code shows its messages through ScriptManager.RegisterStartupScript, which Mono renders
         only on a page that holds a ScriptManager. --%>
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <asp:Button ID="ButtonDefault" runat="server" Text="ButtonDefault" style="display:none" OnClientClick="return false;" />
    <asp:Label ID="Label1" runat="server" />
    <asp:Label ID="Label2" runat="server" />
    <asp:Label ID="Label3" runat="server" />
    <asp:Label ID="Label4" runat="server" />
    <asp:Label ID="Label5" runat="server" />
    <asp:Label ID="Label6" runat="server" />
    <asp:Label ID="Label7" runat="server" />
    <asp:Label ID="Label8" runat="server" />
    <asp:Label ID="Label9" runat="server" />
    <asp:Label ID="Label10" runat="server" />
    <asp:CheckBox ID="SEL01" runat="server" /><asp:TextBox ID="SEN01" runat="server" /><asp:TextBox ID="HCD01" runat="server" /><asp:TextBox ID="HNM01" runat="server" /><br />
    <asp:CheckBox ID="SEL02" runat="server" /><asp:TextBox ID="SEN02" runat="server" /><asp:TextBox ID="HCD02" runat="server" /><asp:TextBox ID="HNM02" runat="server" /><br />
    <asp:CheckBox ID="SEL03" runat="server" /><asp:TextBox ID="SEN03" runat="server" /><asp:TextBox ID="HCD03" runat="server" /><asp:TextBox ID="HNM03" runat="server" /><br />
    <asp:CheckBox ID="SEL04" runat="server" /><asp:TextBox ID="SEN04" runat="server" /><asp:TextBox ID="HCD04" runat="server" /><asp:TextBox ID="HNM04" runat="server" /><br />
    <asp:CheckBox ID="SEL05" runat="server" /><asp:TextBox ID="SEN05" runat="server" /><asp:TextBox ID="HCD05" runat="server" /><asp:TextBox ID="HNM05" runat="server" /><br />
    <asp:CheckBox ID="SEL06" runat="server" /><asp:TextBox ID="SEN06" runat="server" /><asp:TextBox ID="HCD06" runat="server" /><asp:TextBox ID="HNM06" runat="server" /><br />
    <asp:CheckBox ID="SEL07" runat="server" /><asp:TextBox ID="SEN07" runat="server" /><asp:TextBox ID="HCD07" runat="server" /><asp:TextBox ID="HNM07" runat="server" /><br />
    <asp:CheckBox ID="SEL08" runat="server" /><asp:TextBox ID="SEN08" runat="server" /><asp:TextBox ID="HCD08" runat="server" /><asp:TextBox ID="HNM08" runat="server" /><br />
    <asp:CheckBox ID="SEL09" runat="server" /><asp:TextBox ID="SEN09" runat="server" /><asp:TextBox ID="HCD09" runat="server" /><asp:TextBox ID="HNM09" runat="server" /><br />
    <asp:CheckBox ID="SEL10" runat="server" /><asp:TextBox ID="SEN10" runat="server" /><asp:TextBox ID="HCD10" runat="server" /><asp:TextBox ID="HNM10" runat="server" /><br />
    <asp:CheckBox ID="SEL11" runat="server" /><asp:TextBox ID="SEN11" runat="server" /><asp:TextBox ID="HCD11" runat="server" /><asp:TextBox ID="HNM11" runat="server" /><br />
    <asp:CheckBox ID="SEL12" runat="server" /><asp:TextBox ID="SEN12" runat="server" /><asp:TextBox ID="HCD12" runat="server" /><asp:TextBox ID="HNM12" runat="server" /><br />
    <asp:CheckBox ID="SEL13" runat="server" /><asp:TextBox ID="SEN13" runat="server" /><asp:TextBox ID="HCD13" runat="server" /><asp:TextBox ID="HNM13" runat="server" /><br />
    <asp:CheckBox ID="SEL14" runat="server" /><asp:TextBox ID="SEN14" runat="server" /><asp:TextBox ID="HCD14" runat="server" /><asp:TextBox ID="HNM14" runat="server" /><br />
    <asp:CheckBox ID="SEL15" runat="server" /><asp:TextBox ID="SEN15" runat="server" /><asp:TextBox ID="HCD15" runat="server" /><asp:TextBox ID="HNM15" runat="server" /><br />
    <asp:CheckBox ID="SEL16" runat="server" /><asp:TextBox ID="SEN16" runat="server" /><asp:TextBox ID="HCD16" runat="server" /><asp:TextBox ID="HNM16" runat="server" /><br />
    <asp:CheckBox ID="SEL17" runat="server" /><asp:TextBox ID="SEN17" runat="server" /><asp:TextBox ID="HCD17" runat="server" /><asp:TextBox ID="HNM17" runat="server" /><br />
    <asp:CheckBox ID="SEL18" runat="server" /><asp:TextBox ID="SEN18" runat="server" /><asp:TextBox ID="HCD18" runat="server" /><asp:TextBox ID="HNM18" runat="server" /><br />
    <asp:CheckBox ID="SEL19" runat="server" /><asp:TextBox ID="SEN19" runat="server" /><asp:TextBox ID="HCD19" runat="server" /><asp:TextBox ID="HNM19" runat="server" /><br />
    <asp:CheckBox ID="SEL20" runat="server" /><asp:TextBox ID="SEN20" runat="server" /><asp:TextBox ID="HCD20" runat="server" /><asp:TextBox ID="HNM20" runat="server" /><br />
    <asp:CheckBox ID="SEL21" runat="server" /><asp:TextBox ID="SEN21" runat="server" /><asp:TextBox ID="HCD21" runat="server" /><asp:TextBox ID="HNM21" runat="server" /><br />
    <asp:CheckBox ID="SEL22" runat="server" /><asp:TextBox ID="SEN22" runat="server" /><asp:TextBox ID="HCD22" runat="server" /><asp:TextBox ID="HNM22" runat="server" /><br />
    <asp:CheckBox ID="SEL23" runat="server" /><asp:TextBox ID="SEN23" runat="server" /><asp:TextBox ID="HCD23" runat="server" /><asp:TextBox ID="HNM23" runat="server" /><br />
    <asp:CheckBox ID="SEL24" runat="server" /><asp:TextBox ID="SEN24" runat="server" /><asp:TextBox ID="HCD24" runat="server" /><asp:TextBox ID="HNM24" runat="server" /><br />
    <asp:CheckBox ID="SEL25" runat="server" /><asp:TextBox ID="SEN25" runat="server" /><asp:TextBox ID="HCD25" runat="server" /><asp:TextBox ID="HNM25" runat="server" /><br />
    <asp:CheckBox ID="SEL26" runat="server" /><asp:TextBox ID="SEN26" runat="server" /><asp:TextBox ID="HCD26" runat="server" /><asp:TextBox ID="HNM26" runat="server" /><br />
    <asp:CheckBox ID="SEL27" runat="server" /><asp:TextBox ID="SEN27" runat="server" /><asp:TextBox ID="HCD27" runat="server" /><asp:TextBox ID="HNM27" runat="server" /><br />
    <asp:CheckBox ID="SEL28" runat="server" /><asp:TextBox ID="SEN28" runat="server" /><asp:TextBox ID="HCD28" runat="server" /><asp:TextBox ID="HNM28" runat="server" /><br />
    <asp:CheckBox ID="SEL29" runat="server" /><asp:TextBox ID="SEN29" runat="server" /><asp:TextBox ID="HCD29" runat="server" /><asp:TextBox ID="HNM29" runat="server" /><br />
    <asp:CheckBox ID="SEL30" runat="server" /><asp:TextBox ID="SEN30" runat="server" /><asp:TextBox ID="HCD30" runat="server" /><asp:TextBox ID="HNM30" runat="server" /><br />
    <asp:CheckBox ID="SEL31" runat="server" /><asp:TextBox ID="SEN31" runat="server" /><asp:TextBox ID="HCD31" runat="server" /><asp:TextBox ID="HNM31" runat="server" /><br />
    <asp:CheckBox ID="SEL32" runat="server" /><asp:TextBox ID="SEN32" runat="server" /><asp:TextBox ID="HCD32" runat="server" /><asp:TextBox ID="HNM32" runat="server" /><br />
    <asp:CheckBox ID="SEL33" runat="server" /><asp:TextBox ID="SEN33" runat="server" /><asp:TextBox ID="HCD33" runat="server" /><asp:TextBox ID="HNM33" runat="server" /><br />
    <asp:CheckBox ID="SEL34" runat="server" /><asp:TextBox ID="SEN34" runat="server" /><asp:TextBox ID="HCD34" runat="server" /><asp:TextBox ID="HNM34" runat="server" /><br />
    <asp:CheckBox ID="SEL35" runat="server" /><asp:TextBox ID="SEN35" runat="server" /><asp:TextBox ID="HCD35" runat="server" /><asp:TextBox ID="HNM35" runat="server" /><br />
    <asp:CheckBox ID="SEL36" runat="server" /><asp:TextBox ID="SEN36" runat="server" /><asp:TextBox ID="HCD36" runat="server" /><asp:TextBox ID="HNM36" runat="server" /><br />
    <asp:CheckBox ID="SEL37" runat="server" /><asp:TextBox ID="SEN37" runat="server" /><asp:TextBox ID="HCD37" runat="server" /><asp:TextBox ID="HNM37" runat="server" /><br />
    <asp:CheckBox ID="SEL38" runat="server" /><asp:TextBox ID="SEN38" runat="server" /><asp:TextBox ID="HCD38" runat="server" /><asp:TextBox ID="HNM38" runat="server" /><br />
    <asp:CheckBox ID="SEL39" runat="server" /><asp:TextBox ID="SEN39" runat="server" /><asp:TextBox ID="HCD39" runat="server" /><asp:TextBox ID="HNM39" runat="server" /><br />
    <asp:CheckBox ID="SEL40" runat="server" /><asp:TextBox ID="SEN40" runat="server" /><asp:TextBox ID="HCD40" runat="server" /><asp:TextBox ID="HNM40" runat="server" /><br />
    <asp:CheckBox ID="SEL41" runat="server" /><asp:TextBox ID="SEN41" runat="server" /><asp:TextBox ID="HCD41" runat="server" /><asp:TextBox ID="HNM41" runat="server" /><br />
    <asp:CheckBox ID="SEL42" runat="server" /><asp:TextBox ID="SEN42" runat="server" /><asp:TextBox ID="HCD42" runat="server" /><asp:TextBox ID="HNM42" runat="server" /><br />
    <asp:CheckBox ID="SEL43" runat="server" /><asp:TextBox ID="SEN43" runat="server" /><asp:TextBox ID="HCD43" runat="server" /><asp:TextBox ID="HNM43" runat="server" /><br />
    <asp:CheckBox ID="SEL44" runat="server" /><asp:TextBox ID="SEN44" runat="server" /><asp:TextBox ID="HCD44" runat="server" /><asp:TextBox ID="HNM44" runat="server" /><br />
    <asp:CheckBox ID="SEL45" runat="server" /><asp:TextBox ID="SEN45" runat="server" /><asp:TextBox ID="HCD45" runat="server" /><asp:TextBox ID="HNM45" runat="server" /><br />
    <asp:CheckBox ID="SEL46" runat="server" /><asp:TextBox ID="SEN46" runat="server" /><asp:TextBox ID="HCD46" runat="server" /><asp:TextBox ID="HNM46" runat="server" /><br />
    <asp:CheckBox ID="SEL47" runat="server" /><asp:TextBox ID="SEN47" runat="server" /><asp:TextBox ID="HCD47" runat="server" /><asp:TextBox ID="HNM47" runat="server" /><br />
    <asp:CheckBox ID="SEL48" runat="server" /><asp:TextBox ID="SEN48" runat="server" /><asp:TextBox ID="HCD48" runat="server" /><asp:TextBox ID="HNM48" runat="server" /><br />
    <asp:CheckBox ID="SEL49" runat="server" /><asp:TextBox ID="SEN49" runat="server" /><asp:TextBox ID="HCD49" runat="server" /><asp:TextBox ID="HNM49" runat="server" /><br />
    <asp:CheckBox ID="SEL50" runat="server" /><asp:TextBox ID="SEN50" runat="server" /><asp:TextBox ID="HCD50" runat="server" /><asp:TextBox ID="HNM50" runat="server" /><br />
    <asp:CheckBox ID="SEL51" runat="server" /><asp:TextBox ID="SEN51" runat="server" /><asp:TextBox ID="HCD51" runat="server" /><asp:TextBox ID="HNM51" runat="server" /><br />
    <asp:CheckBox ID="SEL52" runat="server" /><asp:TextBox ID="SEN52" runat="server" /><asp:TextBox ID="HCD52" runat="server" /><asp:TextBox ID="HNM52" runat="server" /><br />
    <asp:CheckBox ID="SEL53" runat="server" /><asp:TextBox ID="SEN53" runat="server" /><asp:TextBox ID="HCD53" runat="server" /><asp:TextBox ID="HNM53" runat="server" /><br />
    <asp:CheckBox ID="SEL54" runat="server" /><asp:TextBox ID="SEN54" runat="server" /><asp:TextBox ID="HCD54" runat="server" /><asp:TextBox ID="HNM54" runat="server" /><br />
    <asp:CheckBox ID="SEL55" runat="server" /><asp:TextBox ID="SEN55" runat="server" /><asp:TextBox ID="HCD55" runat="server" /><asp:TextBox ID="HNM55" runat="server" /><br />
    <asp:CheckBox ID="SEL56" runat="server" /><asp:TextBox ID="SEN56" runat="server" /><asp:TextBox ID="HCD56" runat="server" /><asp:TextBox ID="HNM56" runat="server" /><br />
    <asp:CheckBox ID="SEL57" runat="server" /><asp:TextBox ID="SEN57" runat="server" /><asp:TextBox ID="HCD57" runat="server" /><asp:TextBox ID="HNM57" runat="server" /><br />
    <asp:CheckBox ID="SEL58" runat="server" /><asp:TextBox ID="SEN58" runat="server" /><asp:TextBox ID="HCD58" runat="server" /><asp:TextBox ID="HNM58" runat="server" /><br />
    <asp:CheckBox ID="SEL59" runat="server" /><asp:TextBox ID="SEN59" runat="server" /><asp:TextBox ID="HCD59" runat="server" /><asp:TextBox ID="HNM59" runat="server" /><br />
    <asp:CheckBox ID="SEL60" runat="server" /><asp:TextBox ID="SEN60" runat="server" /><asp:TextBox ID="HCD60" runat="server" /><asp:TextBox ID="HNM60" runat="server" /><br />
    <asp:CheckBox ID="SEL61" runat="server" /><asp:TextBox ID="SEN61" runat="server" /><asp:TextBox ID="HCD61" runat="server" /><asp:TextBox ID="HNM61" runat="server" /><br />
    <asp:CheckBox ID="SEL62" runat="server" /><asp:TextBox ID="SEN62" runat="server" /><asp:TextBox ID="HCD62" runat="server" /><asp:TextBox ID="HNM62" runat="server" /><br />
    <asp:CheckBox ID="SEL63" runat="server" /><asp:TextBox ID="SEN63" runat="server" /><asp:TextBox ID="HCD63" runat="server" /><asp:TextBox ID="HNM63" runat="server" /><br />
    <asp:CheckBox ID="SEL64" runat="server" /><asp:TextBox ID="SEN64" runat="server" /><asp:TextBox ID="HCD64" runat="server" /><asp:TextBox ID="HNM64" runat="server" /><br />
    <asp:CheckBox ID="SEL65" runat="server" /><asp:TextBox ID="SEN65" runat="server" /><asp:TextBox ID="HCD65" runat="server" /><asp:TextBox ID="HNM65" runat="server" /><br />
    <asp:CheckBox ID="SEL66" runat="server" /><asp:TextBox ID="SEN66" runat="server" /><asp:TextBox ID="HCD66" runat="server" /><asp:TextBox ID="HNM66" runat="server" /><br />
    <asp:Button ID="終了" runat="server" Text="終了" />
    <asp:Button ID="前頁" runat="server" Text="前頁" />
    <asp:Button ID="次頁" runat="server" Text="次頁" />
    <asp:Button ID="選択" runat="server" Text="全選択" />
    <asp:Button ID="解除" runat="server" Text="全解除" />
    <asp:Label ID="TCD" runat="server" />
    <asp:Label ID="TNM" runat="server" />
    <asp:Label ID="Label345" runat="server" />
    <asp:Label ID="Label346" runat="server" />
  </form>
</body>
</html>
