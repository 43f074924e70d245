<%@ Page Language="C#" AutoEventWireup="false" Inherits="LANRITRA.基022F2画" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <asp:Button ID="ButtonDefault" runat="server" Text="ButtonDefault" style="display:none" />
    <asp:Label ID="Label1" runat="server" />
    <asp:Label ID="NENDO見出し" runat="server" />
    <asp:Label ID="NENDO" runat="server" />
    <asp:Label ID="Label4" runat="server" />
    <asp:Label ID="Label5" runat="server" />
    <asp:Label ID="Label6" runat="server" />
    <asp:Label ID="K001MK" runat="server" />
    <asp:TextBox ID="H001" runat="server" />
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
    <asp:Label ID="Label19" runat="server" />
    <asp:Label ID="Label20" runat="server" />
    <asp:Label ID="Label21" runat="server" />
    <asp:Label ID="Label22" runat="server" />
    <asp:Label ID="Label23" runat="server" />
    <asp:Label ID="Label24" runat="server" />
    <asp:Label ID="Label25" runat="server" />
    <asp:Label ID="Label26" runat="server" />
    <asp:Label ID="Label27" runat="server" />
    <asp:TextBox ID="H01001" runat="server" />
    <asp:TextBox ID="H05601" runat="server" />
    <asp:TextBox ID="H05701" runat="server" />
    <asp:TextBox ID="H05801" runat="server" />
    <asp:TextBox ID="H05901" runat="server" />
    <asp:TextBox ID="H06001" runat="server" />
    <asp:Label ID="Label34" runat="server" />
    <asp:Label ID="Label35" runat="server" />
    <asp:Label ID="Label36" runat="server" />
    <asp:Label ID="Label37" runat="server" />
    <asp:Label ID="Label38" runat="server" />
    <asp:Label ID="Label39" runat="server" />
    <asp:Label ID="Label40" runat="server" />
    <asp:TextBox ID="H01002" runat="server" />
    <asp:TextBox ID="H05602" runat="server" />
    <asp:TextBox ID="H05702" runat="server" />
    <asp:TextBox ID="H05802" runat="server" />
    <asp:TextBox ID="H05902" runat="server" />
    <asp:TextBox ID="H06002" runat="server" />
    <asp:Label ID="Label47" runat="server" />
    <asp:Label ID="Label48" runat="server" />
    <asp:Label ID="Label49" runat="server" />
    <asp:Label ID="Label50" runat="server" />
    <asp:Label ID="Label51" runat="server" />
    <asp:Label ID="Label52" runat="server" />
    <asp:Label ID="Label53" runat="server" />
    <asp:TextBox ID="H01003" runat="server" />
    <asp:TextBox ID="H05603" runat="server" />
    <asp:TextBox ID="H05703" runat="server" />
    <asp:TextBox ID="H05803" runat="server" />
    <asp:TextBox ID="H05903" runat="server" />
    <asp:TextBox ID="H06003" runat="server" />
    <asp:Label ID="Label60" runat="server" />
    <asp:Label ID="Label61" runat="server" />
    <asp:Label ID="Label62" runat="server" />
    <asp:Label ID="Label63" runat="server" />
    <asp:Label ID="Label64" runat="server" />
    <asp:Label ID="Label65" runat="server" />
    <asp:Label ID="Label66" runat="server" />
    <asp:TextBox ID="H01004" runat="server" />
    <asp:TextBox ID="H05604" runat="server" />
    <asp:TextBox ID="H05704" runat="server" />
    <asp:TextBox ID="H05804" runat="server" />
    <asp:TextBox ID="H05904" runat="server" />
    <asp:TextBox ID="H06004" runat="server" />
    <asp:Label ID="Label73" runat="server" />
    <asp:Label ID="Label74" runat="server" />
    <asp:Label ID="Label75" runat="server" />
    <asp:Label ID="Label76" runat="server" />
    <asp:Label ID="Label77" runat="server" />
    <asp:Label ID="Label78" runat="server" />
    <asp:TextBox ID="H056I" runat="server" />
    <asp:TextBox ID="H057I" runat="server" />
    <asp:TextBox ID="H058I" runat="server" />
    <asp:TextBox ID="H059I" runat="server" />
    <asp:TextBox ID="H060I" runat="server" />
    <asp:Label ID="Label84" runat="server" />
    <asp:Label ID="Label85" runat="server" />
    <asp:Label ID="TCD" runat="server" />
    <asp:Label ID="TNM" runat="server" />
    <asp:Label ID="HCD" runat="server" />
    <asp:Label ID="HNM" runat="server" />
    <asp:Label ID="算定省令" runat="server" />
    <asp:Label ID="Label91" runat="server" />
    <asp:Label ID="Label92" runat="server" />
    <asp:Label ID="Label93" runat="server" />
    <asp:Label ID="Label94" runat="server" />
    <asp:Label ID="Label95" runat="server" />
    <asp:Button ID="登録ボタン" runat="server" Text="登録ボタン" />
    <asp:Button ID="ﾁｪｯｸボタン" runat="server" Text="ﾁｪｯｸボタン" />
    <asp:Button ID="仕様ボタン" runat="server" Text="仕様ボタン" />
    <asp:Button ID="戻るボタン" runat="server" Text="戻るボタン" />
  </form>
</body>
</html>
