<%@ Page Language="C#" AutoEventWireup="false" Inherits="ELNORIX.未FMENU1" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body id="bodyid" runat="server">
  <form id="form1" runat="server">
    <asp:Label ID="Label1" runat="server" />
    <asp:Label ID="Label5" runat="server" />
    <asp:Label ID="年度" runat="server" />
    <asp:Label ID="Label6" runat="server" />
    <asp:Label ID="TCD" runat="server" />
    <asp:TextBox ID="TNAME" runat="server" />
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <asp:UpdatePanel ID="UpdatePanel1" runat="server"><ContentTemplate></ContentTemplate></asp:UpdatePanel>
    <asp:Label ID="Label20" runat="server" />
    <asp:FileUpload ID="FileUp市" runat="server" />
    <asp:FileUpload ID="FileUp県" runat="server" />
    <asp:UpdatePanel ID="UpdatePanel3" runat="server"><ContentTemplate></ContentTemplate></asp:UpdatePanel>
    <asp:Label ID="Label9" runat="server" />
    <asp:Label ID="HCD" runat="server" />
    <asp:TextBox ID="HNAME" runat="server" />
    <asp:Label ID="Label12" runat="server" />
    <asp:CheckBox ID="圧縮ファイル" runat="server" AutoPostBack="true" />
    <asp:CheckBox ID="ﾈｯﾄﾜｰｸ報告" runat="server" AutoPostBack="true" />
    <asp:Label ID="Label4" runat="server" />
    <asp:Label ID="Label7" runat="server" />
    <asp:Label ID="処理1" runat="server" />
    <asp:Label ID="Label13" runat="server" />
    <asp:RadioButton ID="入出1" runat="server" AutoPostBack="true" GroupName="入出" />
    <asp:RadioButton ID="入出2" runat="server" AutoPostBack="true" GroupName="入出" />
    <asp:Label ID="Label26" runat="server" />
    <asp:RadioButton ID="種別1" runat="server" GroupName="種別" />
    <asp:RadioButton ID="種別2" runat="server" GroupName="種別" />
    <asp:Label ID="Label37" runat="server" />
    <asp:RadioButton ID="出力先1" runat="server" GroupName="出力先" />
    <asp:RadioButton ID="出力先2" runat="server" GroupName="出力先" />
    <asp:Button ID="事業月報保険者" runat="server" Text="事業月報保険者" />
    <asp:Button ID="報告ボタン" runat="server" Text="報告ボタン" />
    <asp:Button ID="条件ボタン" runat="server" Text="条件ボタン" />
    <asp:Button ID="終了" runat="server" Text="終了" />
    <asp:UpdatePanel ID="UpdatePanel2" runat="server"><ContentTemplate></ContentTemplate></asp:UpdatePanel>
    <asp:Button ID="DummyButton" runat="server" Text="DummyButton" />
    <ajaxToolkit:ModalPopupExtender ID="YesNo" runat="server" TargetControlID="DummyButton" PopupControlID="pnlYesNo" />
    <ajaxToolkit:ModalPopupExtender ID="YesNo2" runat="server" TargetControlID="DummyButton" PopupControlID="pnlYesNo2" />
    <ajaxToolkit:ModalPopupExtender ID="実行中" runat="server" TargetControlID="DummyButton" PopupControlID="実行中Dialog" />
    <asp:Panel ID="pnlYesNo" runat="server"></asp:Panel>
    <asp:Panel ID="pnlY" runat="server"></asp:Panel>
    <asp:Panel ID="Panel6" runat="server"></asp:Panel>
    <asp:Label ID="Label14" runat="server" />
    <asp:Panel ID="Panel8" runat="server"></asp:Panel>
    <asp:Label ID="YesNoMes" runat="server" />
    <asp:Label ID="YesNoMes2" runat="server" />
    <asp:Button ID="btnYes" runat="server" Text="btnYes" />
    <asp:Button ID="btnNo" runat="server" Text="btnNo" />
    <asp:Panel ID="pnlYesNo2" runat="server"></asp:Panel>
    <asp:Panel ID="pnlY2" runat="server"></asp:Panel>
    <asp:Panel ID="Panel3" runat="server"></asp:Panel>
    <asp:Label ID="Label2" runat="server" />
    <asp:Panel ID="Panel4" runat="server"></asp:Panel>
    <asp:Label ID="YesNoMes21" runat="server" />
    <asp:Label ID="YesNoMes22" runat="server" />
    <asp:Button ID="btnYes2" runat="server" Text="btnYes2" />
    <asp:Button ID="btnNo2" runat="server" Text="btnNo2" />
    <asp:Panel ID="実行中Dialog" runat="server"></asp:Panel>
    <asp:Panel ID="panel99" runat="server"></asp:Panel>
    <asp:Image ID="Image2" runat="server" />
    <asp:Button ID="Button2" runat="server" Text="Button2" />
    <asp:Button ID="Button3" runat="server" Text="Button3" />
    <asp:Button ID="Button4" runat="server" Text="Button4" />
    <asp:Button ID="Button5" runat="server" Text="Button5" />
    <asp:Button ID="市町村読込実行" runat="server" Text="市町村読込実行" />
    <asp:HiddenField ID="userid" runat="server" />
    <asp:HiddenField ID="menu" runat="server" />
    <asp:HiddenField ID="年度_SV" runat="server" />
    <asp:HiddenField ID="TCD_SV" runat="server" />
    <asp:HiddenField ID="HCD_SV" runat="server" />
    <asp:HiddenField ID="HNM_SV" runat="server" />
    <asp:HiddenField ID="opt2" runat="server" />
    <asp:HiddenField ID="opt3" runat="server" />
    <asp:HiddenField ID="運用" runat="server" />
    <asp:HiddenField ID="RITU2" runat="server" />
    <asp:HiddenField ID="DWNAME" runat="server" />
    <asp:HiddenField ID="DWPATH" runat="server" />
    <asp:HiddenField ID="処理" runat="server" />
    <asp:HiddenField ID="YES処理" runat="server" />
    <asp:HiddenField ID="NO処理" runat="server" />
    <asp:HiddenField ID="upPATH" runat="server" />
    <asp:HiddenField ID="upNAME" runat="server" />
    <asp:HiddenField ID="ﾈｯﾄ選択" runat="server" />
    <asp:HiddenField ID="NETWORK" runat="server" />
    <asp:HiddenField ID="NETREPORT" runat="server" />
    <asp:HiddenField ID="MSG_STR" runat="server" />
    <asp:HiddenField ID="MSG_KBN" runat="server" />
  </form>
</body>
</html>
