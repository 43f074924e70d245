<%@ Page Language="C#" AutoEventWireup="false" Inherits="GALDATEC.SMST2" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title>
<script type="text/javascript">
  // MSG_KBN "1" (set by the code with its result or error) shows MSG_STR, as 001's 基menu1 does.
  window.onload = function () {
    var kbn = document.getElementById("MSG_KBN");
    if (kbn && kbn.value === "1") {
      kbn.value = "";
      alert(document.getElementById("MSG_STR").value);
    }
  };
</script>
</head>
<body id="bodyid" runat="server">
  <form id="form1" runat="server">
    <asp:Button ID="ButtonDefault" runat="server" Text="ButtonDefault" style="display:none" />
    <asp:Label ID="Label1" runat="server" />
    <asp:Label ID="Label2" runat="server" />
    <asp:Label ID="Label3" runat="server" />
    <asp:Label ID="Label4" runat="server" />
    <%-- One form a row: its report, form and the name of its author. --%>
    <table>
      <tr><td><asp:Label ID="KBN01" runat="server" /></td><td><asp:Label ID="DIV01" runat="server" /></td><td><asp:TextBox ID="NAME01" runat="server" /></td></tr>
      <tr><td><asp:Label ID="KBN02" runat="server" /></td><td><asp:Label ID="DIV02" runat="server" /></td><td><asp:TextBox ID="NAME02" runat="server" /></td></tr>
      <tr><td><asp:Label ID="KBN03" runat="server" /></td><td><asp:Label ID="DIV03" runat="server" /></td><td><asp:TextBox ID="NAME03" runat="server" /></td></tr>
      <tr><td><asp:Label ID="KBN04" runat="server" /></td><td><asp:Label ID="DIV04" runat="server" /></td><td><asp:TextBox ID="NAME04" runat="server" /></td></tr>
      <tr><td><asp:Label ID="KBN05" runat="server" /></td><td><asp:Label ID="DIV05" runat="server" /></td><td><asp:TextBox ID="NAME05" runat="server" /></td></tr>
      <tr><td><asp:Label ID="KBN06" runat="server" /></td><td><asp:Label ID="DIV06" runat="server" /></td><td><asp:TextBox ID="NAME06" runat="server" /></td></tr>
      <tr><td><asp:Label ID="KBN07" runat="server" /></td><td><asp:Label ID="DIV07" runat="server" /></td><td><asp:TextBox ID="NAME07" runat="server" /></td></tr>
      <tr><td><asp:Label ID="KBN08" runat="server" /></td><td><asp:Label ID="DIV08" runat="server" /></td><td><asp:TextBox ID="NAME08" runat="server" /></td></tr>
      <tr><td><asp:Label ID="KBN09" runat="server" /></td><td><asp:Label ID="DIV09" runat="server" /></td><td><asp:TextBox ID="NAME09" runat="server" /></td></tr>
      <tr><td><asp:Label ID="KBN10" runat="server" /></td><td><asp:Label ID="DIV10" runat="server" /></td><td><asp:TextBox ID="NAME10" runat="server" /></td></tr>
      <tr><td><asp:Label ID="KBN11" runat="server" /></td><td><asp:Label ID="DIV11" runat="server" /></td><td><asp:TextBox ID="NAME11" runat="server" /></td></tr>
      <tr><td><asp:Label ID="KBN12" runat="server" /></td><td><asp:Label ID="DIV12" runat="server" /></td><td><asp:TextBox ID="NAME12" runat="server" /></td></tr>
      <tr><td><asp:Label ID="KBN13" runat="server" /></td><td><asp:Label ID="DIV13" runat="server" /></td><td><asp:TextBox ID="NAME13" runat="server" /></td></tr>
      <tr><td><asp:Label ID="KBN14" runat="server" /></td><td><asp:Label ID="DIV14" runat="server" /></td><td><asp:TextBox ID="NAME14" runat="server" /></td></tr>
      <tr><td><asp:Label ID="KBN15" runat="server" /></td><td><asp:Label ID="DIV15" runat="server" /></td><td><asp:TextBox ID="NAME15" runat="server" /></td></tr>
      <tr><td><asp:Label ID="KBN16" runat="server" /></td><td><asp:Label ID="DIV16" runat="server" /></td><td><asp:TextBox ID="NAME16" runat="server" /></td></tr>
      <tr><td><asp:Label ID="KBN17" runat="server" /></td><td><asp:Label ID="DIV17" runat="server" /></td><td><asp:TextBox ID="NAME17" runat="server" /></td></tr>
      <tr><td><asp:Label ID="KBN18" runat="server" /></td><td><asp:Label ID="DIV18" runat="server" /></td><td><asp:TextBox ID="NAME18" runat="server" /></td></tr>
      <tr><td><asp:Label ID="KBN19" runat="server" /></td><td><asp:Label ID="DIV19" runat="server" /></td><td><asp:TextBox ID="NAME19" runat="server" /></td></tr>
      <tr><td><asp:Label ID="KBN20" runat="server" /></td><td><asp:Label ID="DIV20" runat="server" /></td><td><asp:TextBox ID="NAME20" runat="server" /></td></tr>
      <tr><td><asp:Label ID="KBN21" runat="server" /></td><td><asp:Label ID="DIV21" runat="server" /></td><td><asp:TextBox ID="NAME21" runat="server" /></td></tr>
      <tr><td><asp:Label ID="KBN22" runat="server" /></td><td><asp:Label ID="DIV22" runat="server" /></td><td><asp:TextBox ID="NAME22" runat="server" /></td></tr>
    </table>
    <asp:Button ID="登録ボタン" runat="server" Text="登録ボタン" />
    <asp:Button ID="キャンセル" runat="server" Text="キャンセル" />
    <asp:Label ID="Label99" runat="server" />
    <asp:Label ID="Label100" runat="server" />
    <asp:Label ID="TCD" runat="server" />
    <asp:Label ID="TNM" runat="server" />
    <asp:Label ID="HCD" runat="server" />
    <asp:Label ID="HNM" runat="server" />
    <asp:HiddenField ID="SYS" runat="server" />
    <asp:HiddenField ID="TCD_INI" runat="server" />
    <asp:HiddenField ID="HCD_INI" runat="server" />
    <asp:HiddenField ID="menu" runat="server" />
    <asp:HiddenField ID="SCD01" runat="server" />
    <asp:HiddenField ID="SCD02" runat="server" />
    <asp:HiddenField ID="SCD03" runat="server" />
    <asp:HiddenField ID="SCD04" runat="server" />
    <asp:HiddenField ID="SCD05" runat="server" />
    <asp:HiddenField ID="SCD06" runat="server" />
    <asp:HiddenField ID="SCD07" runat="server" />
    <asp:HiddenField ID="SCD08" runat="server" />
    <asp:HiddenField ID="SCD09" runat="server" />
    <asp:HiddenField ID="SCD10" runat="server" />
    <asp:HiddenField ID="SCD11" runat="server" />
    <asp:HiddenField ID="SCD12" runat="server" />
    <asp:HiddenField ID="SCD13" runat="server" />
    <asp:HiddenField ID="SCD14" runat="server" />
    <asp:HiddenField ID="SCD15" runat="server" />
    <asp:HiddenField ID="SCD16" runat="server" />
    <asp:HiddenField ID="SCD17" runat="server" />
    <asp:HiddenField ID="SCD18" runat="server" />
    <asp:HiddenField ID="SCD19" runat="server" />
    <asp:HiddenField ID="SCD20" runat="server" />
    <asp:HiddenField ID="SCD21" runat="server" />
    <asp:HiddenField ID="SCD22" runat="server" />
    <asp:HiddenField ID="DIVX01" runat="server" />
    <asp:HiddenField ID="DIVX02" runat="server" />
    <asp:HiddenField ID="DIVX03" runat="server" />
    <asp:HiddenField ID="DIVX04" runat="server" />
    <asp:HiddenField ID="DIVX05" runat="server" />
    <asp:HiddenField ID="DIVX06" runat="server" />
    <asp:HiddenField ID="DIVX07" runat="server" />
    <asp:HiddenField ID="DIVX08" runat="server" />
    <asp:HiddenField ID="DIVX09" runat="server" />
    <asp:HiddenField ID="DIVX10" runat="server" />
    <asp:HiddenField ID="DIVX11" runat="server" />
    <asp:HiddenField ID="DIVX12" runat="server" />
    <asp:HiddenField ID="DIVX13" runat="server" />
    <asp:HiddenField ID="DIVX14" runat="server" />
    <asp:HiddenField ID="DIVX15" runat="server" />
    <asp:HiddenField ID="DIVX16" runat="server" />
    <asp:HiddenField ID="DIVX17" runat="server" />
    <asp:HiddenField ID="DIVX18" runat="server" />
    <asp:HiddenField ID="DIVX19" runat="server" />
    <asp:HiddenField ID="DIVX20" runat="server" />
    <asp:HiddenField ID="DIVX21" runat="server" />
    <asp:HiddenField ID="DIVX22" runat="server" />
    <asp:HiddenField ID="MSG_STR" runat="server" />
    <asp:HiddenField ID="MSG_KBN" runat="server" />
  </form>
</body>
</html>
