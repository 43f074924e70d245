<%@ Page Language="C#" AutoEventWireup="false" Inherits="ELNORIX.ERR様" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <asp:Button ID="ButtonDefault" runat="server" Text="ButtonDefault" style="display:none" />
    <asp:Label ID="見出し" runat="server" />
    <asp:Label ID="Label4" runat="server" />
    <asp:Label ID="Label5" runat="server" />
    <asp:Label ID="Label6" runat="server" />
    <asp:Label ID="Label7" runat="server" />
    <asp:Label ID="Label8" runat="server" />
    <asp:Label ID="Label9" runat="server" />
    <asp:Label ID="Label10" runat="server" />
    <asp:Label ID="Label11" runat="server" />
    <asp:Button ID="終了" runat="server" Text="終了" />
    <asp:Button ID="全エラー1" runat="server" Text="全エラー印刷" />
    <asp:Button ID="全エラー2" runat="server" Text="全エラー印刷（×のみ）" />
    <asp:Label ID="TCD" runat="server" />
    <asp:Label ID="TNM" runat="server" />
    <asp:Label ID="HCD" runat="server" />
    <asp:Label ID="HNM" runat="server" />
    <asp:Label ID="Label499" runat="server" />
    <asp:Label ID="Label500" runat="server" />
    <table>
    <tr><th>様式</th><th>結果</th><th></th></tr>
    <tr><td><asp:TextBox ID="様式001" runat="server" /></td><td><asp:TextBox ID="正誤001" runat="server" /></td><td><asp:Button ID="詳細001" runat="server" Text="詳細" /><asp:TextBox ID="KBN001" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式002" runat="server" /></td><td><asp:TextBox ID="正誤002" runat="server" /></td><td><asp:Button ID="詳細002" runat="server" Text="詳細" /><asp:TextBox ID="KBN002" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式003" runat="server" /></td><td><asp:TextBox ID="正誤003" runat="server" /></td><td><asp:Button ID="詳細003" runat="server" Text="詳細" /><asp:TextBox ID="KBN003" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式004" runat="server" /></td><td><asp:TextBox ID="正誤004" runat="server" /></td><td><asp:Button ID="詳細004" runat="server" Text="詳細" /><asp:TextBox ID="KBN004" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式005" runat="server" /></td><td><asp:TextBox ID="正誤005" runat="server" /></td><td><asp:Button ID="詳細005" runat="server" Text="詳細" /><asp:TextBox ID="KBN005" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式006" runat="server" /></td><td><asp:TextBox ID="正誤006" runat="server" /></td><td><asp:Button ID="詳細006" runat="server" Text="詳細" /><asp:TextBox ID="KBN006" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式007" runat="server" /></td><td><asp:TextBox ID="正誤007" runat="server" /></td><td><asp:Button ID="詳細007" runat="server" Text="詳細" /><asp:TextBox ID="KBN007" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式008" runat="server" /></td><td><asp:TextBox ID="正誤008" runat="server" /></td><td><asp:Button ID="詳細008" runat="server" Text="詳細" /><asp:TextBox ID="KBN008" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式009" runat="server" /></td><td><asp:TextBox ID="正誤009" runat="server" /></td><td><asp:Button ID="詳細009" runat="server" Text="詳細" /><asp:TextBox ID="KBN009" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式010" runat="server" /></td><td><asp:TextBox ID="正誤010" runat="server" /></td><td><asp:Button ID="詳細010" runat="server" Text="詳細" /><asp:TextBox ID="KBN010" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式011" runat="server" /></td><td><asp:TextBox ID="正誤011" runat="server" /></td><td><asp:Button ID="詳細011" runat="server" Text="詳細" /><asp:TextBox ID="KBN011" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式012" runat="server" /></td><td><asp:TextBox ID="正誤012" runat="server" /></td><td><asp:Button ID="詳細012" runat="server" Text="詳細" /><asp:TextBox ID="KBN012" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式013" runat="server" /></td><td><asp:TextBox ID="正誤013" runat="server" /></td><td><asp:Button ID="詳細013" runat="server" Text="詳細" /><asp:TextBox ID="KBN013" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式014" runat="server" /></td><td><asp:TextBox ID="正誤014" runat="server" /></td><td><asp:Button ID="詳細014" runat="server" Text="詳細" /><asp:TextBox ID="KBN014" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式015" runat="server" /></td><td><asp:TextBox ID="正誤015" runat="server" /></td><td><asp:Button ID="詳細015" runat="server" Text="詳細" /><asp:TextBox ID="KBN015" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式016" runat="server" /></td><td><asp:TextBox ID="正誤016" runat="server" /></td><td><asp:Button ID="詳細016" runat="server" Text="詳細" /><asp:TextBox ID="KBN016" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式017" runat="server" /></td><td><asp:TextBox ID="正誤017" runat="server" /></td><td><asp:Button ID="詳細017" runat="server" Text="詳細" /><asp:TextBox ID="KBN017" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式018" runat="server" /></td><td><asp:TextBox ID="正誤018" runat="server" /></td><td><asp:Button ID="詳細018" runat="server" Text="詳細" /><asp:TextBox ID="KBN018" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式019" runat="server" /></td><td><asp:TextBox ID="正誤019" runat="server" /></td><td><asp:Button ID="詳細019" runat="server" Text="詳細" /><asp:TextBox ID="KBN019" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式020" runat="server" /></td><td><asp:TextBox ID="正誤020" runat="server" /></td><td><asp:Button ID="詳細020" runat="server" Text="詳細" /><asp:TextBox ID="KBN020" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式021" runat="server" /></td><td><asp:TextBox ID="正誤021" runat="server" /></td><td><asp:Button ID="詳細021" runat="server" Text="詳細" /><asp:TextBox ID="KBN021" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式022" runat="server" /></td><td><asp:TextBox ID="正誤022" runat="server" /></td><td><asp:Button ID="詳細022" runat="server" Text="詳細" /><asp:TextBox ID="KBN022" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式023" runat="server" /></td><td><asp:TextBox ID="正誤023" runat="server" /></td><td><asp:Button ID="詳細023" runat="server" Text="詳細" /><asp:TextBox ID="KBN023" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式024" runat="server" /></td><td><asp:TextBox ID="正誤024" runat="server" /></td><td><asp:Button ID="詳細024" runat="server" Text="詳細" /><asp:TextBox ID="KBN024" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式025" runat="server" /></td><td><asp:TextBox ID="正誤025" runat="server" /></td><td><asp:Button ID="詳細025" runat="server" Text="詳細" /><asp:TextBox ID="KBN025" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式026" runat="server" /></td><td><asp:TextBox ID="正誤026" runat="server" /></td><td><asp:Button ID="詳細026" runat="server" Text="詳細" /><asp:TextBox ID="KBN026" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式027" runat="server" /></td><td><asp:TextBox ID="正誤027" runat="server" /></td><td><asp:Button ID="詳細027" runat="server" Text="詳細" /><asp:TextBox ID="KBN027" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式028" runat="server" /></td><td><asp:TextBox ID="正誤028" runat="server" /></td><td><asp:Button ID="詳細028" runat="server" Text="詳細" /><asp:TextBox ID="KBN028" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式029" runat="server" /></td><td><asp:TextBox ID="正誤029" runat="server" /></td><td><asp:Button ID="詳細029" runat="server" Text="詳細" /><asp:TextBox ID="KBN029" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式030" runat="server" /></td><td><asp:TextBox ID="正誤030" runat="server" /></td><td><asp:Button ID="詳細030" runat="server" Text="詳細" /><asp:TextBox ID="KBN030" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式031" runat="server" /></td><td><asp:TextBox ID="正誤031" runat="server" /></td><td><asp:Button ID="詳細031" runat="server" Text="詳細" /><asp:TextBox ID="KBN031" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式032" runat="server" /></td><td><asp:TextBox ID="正誤032" runat="server" /></td><td><asp:Button ID="詳細032" runat="server" Text="詳細" /><asp:TextBox ID="KBN032" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式033" runat="server" /></td><td><asp:TextBox ID="正誤033" runat="server" /></td><td><asp:Button ID="詳細033" runat="server" Text="詳細" /><asp:TextBox ID="KBN033" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式034" runat="server" /></td><td><asp:TextBox ID="正誤034" runat="server" /></td><td><asp:Button ID="詳細034" runat="server" Text="詳細" /><asp:TextBox ID="KBN034" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式035" runat="server" /></td><td><asp:TextBox ID="正誤035" runat="server" /></td><td><asp:Button ID="詳細035" runat="server" Text="詳細" /><asp:TextBox ID="KBN035" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式036" runat="server" /></td><td><asp:TextBox ID="正誤036" runat="server" /></td><td><asp:Button ID="詳細036" runat="server" Text="詳細" /><asp:TextBox ID="KBN036" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式037" runat="server" /></td><td><asp:TextBox ID="正誤037" runat="server" /></td><td><asp:Button ID="詳細037" runat="server" Text="詳細" /><asp:TextBox ID="KBN037" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式038" runat="server" /></td><td><asp:TextBox ID="正誤038" runat="server" /></td><td><asp:Button ID="詳細038" runat="server" Text="詳細" /><asp:TextBox ID="KBN038" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式039" runat="server" /></td><td><asp:TextBox ID="正誤039" runat="server" /></td><td><asp:Button ID="詳細039" runat="server" Text="詳細" /><asp:TextBox ID="KBN039" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式040" runat="server" /></td><td><asp:TextBox ID="正誤040" runat="server" /></td><td><asp:Button ID="詳細040" runat="server" Text="詳細" /><asp:TextBox ID="KBN040" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式041" runat="server" /></td><td><asp:TextBox ID="正誤041" runat="server" /></td><td><asp:Button ID="詳細041" runat="server" Text="詳細" /><asp:TextBox ID="KBN041" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式042" runat="server" /></td><td><asp:TextBox ID="正誤042" runat="server" /></td><td><asp:Button ID="詳細042" runat="server" Text="詳細" /><asp:TextBox ID="KBN042" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式043" runat="server" /></td><td><asp:TextBox ID="正誤043" runat="server" /></td><td><asp:Button ID="詳細043" runat="server" Text="詳細" /><asp:TextBox ID="KBN043" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式044" runat="server" /></td><td><asp:TextBox ID="正誤044" runat="server" /></td><td><asp:Button ID="詳細044" runat="server" Text="詳細" /><asp:TextBox ID="KBN044" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式045" runat="server" /></td><td><asp:TextBox ID="正誤045" runat="server" /></td><td><asp:Button ID="詳細045" runat="server" Text="詳細" /><asp:TextBox ID="KBN045" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式046" runat="server" /></td><td><asp:TextBox ID="正誤046" runat="server" /></td><td><asp:Button ID="詳細046" runat="server" Text="詳細" /><asp:TextBox ID="KBN046" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式047" runat="server" /></td><td><asp:TextBox ID="正誤047" runat="server" /></td><td><asp:Button ID="詳細047" runat="server" Text="詳細" /><asp:TextBox ID="KBN047" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式048" runat="server" /></td><td><asp:TextBox ID="正誤048" runat="server" /></td><td><asp:Button ID="詳細048" runat="server" Text="詳細" /><asp:TextBox ID="KBN048" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式049" runat="server" /></td><td><asp:TextBox ID="正誤049" runat="server" /></td><td><asp:Button ID="詳細049" runat="server" Text="詳細" /><asp:TextBox ID="KBN049" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式050" runat="server" /></td><td><asp:TextBox ID="正誤050" runat="server" /></td><td><asp:Button ID="詳細050" runat="server" Text="詳細" /><asp:TextBox ID="KBN050" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式051" runat="server" /></td><td><asp:TextBox ID="正誤051" runat="server" /></td><td><asp:Button ID="詳細051" runat="server" Text="詳細" /><asp:TextBox ID="KBN051" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式052" runat="server" /></td><td><asp:TextBox ID="正誤052" runat="server" /></td><td><asp:Button ID="詳細052" runat="server" Text="詳細" /><asp:TextBox ID="KBN052" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式053" runat="server" /></td><td><asp:TextBox ID="正誤053" runat="server" /></td><td><asp:Button ID="詳細053" runat="server" Text="詳細" /><asp:TextBox ID="KBN053" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式054" runat="server" /></td><td><asp:TextBox ID="正誤054" runat="server" /></td><td><asp:Button ID="詳細054" runat="server" Text="詳細" /><asp:TextBox ID="KBN054" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式055" runat="server" /></td><td><asp:TextBox ID="正誤055" runat="server" /></td><td><asp:Button ID="詳細055" runat="server" Text="詳細" /><asp:TextBox ID="KBN055" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式056" runat="server" /></td><td><asp:TextBox ID="正誤056" runat="server" /></td><td><asp:Button ID="詳細056" runat="server" Text="詳細" /><asp:TextBox ID="KBN056" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式057" runat="server" /></td><td><asp:TextBox ID="正誤057" runat="server" /></td><td><asp:Button ID="詳細057" runat="server" Text="詳細" /><asp:TextBox ID="KBN057" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式058" runat="server" /></td><td><asp:TextBox ID="正誤058" runat="server" /></td><td><asp:Button ID="詳細058" runat="server" Text="詳細" /><asp:TextBox ID="KBN058" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式059" runat="server" /></td><td><asp:TextBox ID="正誤059" runat="server" /></td><td><asp:Button ID="詳細059" runat="server" Text="詳細" /><asp:TextBox ID="KBN059" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式060" runat="server" /></td><td><asp:TextBox ID="正誤060" runat="server" /></td><td><asp:Button ID="詳細060" runat="server" Text="詳細" /><asp:TextBox ID="KBN060" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式061" runat="server" /></td><td><asp:TextBox ID="正誤061" runat="server" /></td><td><asp:Button ID="詳細061" runat="server" Text="詳細" /><asp:TextBox ID="KBN061" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式062" runat="server" /></td><td><asp:TextBox ID="正誤062" runat="server" /></td><td><asp:Button ID="詳細062" runat="server" Text="詳細" /><asp:TextBox ID="KBN062" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式063" runat="server" /></td><td><asp:TextBox ID="正誤063" runat="server" /></td><td><asp:Button ID="詳細063" runat="server" Text="詳細" /><asp:TextBox ID="KBN063" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式064" runat="server" /></td><td><asp:TextBox ID="正誤064" runat="server" /></td><td><asp:Button ID="詳細064" runat="server" Text="詳細" /><asp:TextBox ID="KBN064" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式065" runat="server" /></td><td><asp:TextBox ID="正誤065" runat="server" /></td><td><asp:Button ID="詳細065" runat="server" Text="詳細" /><asp:TextBox ID="KBN065" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式066" runat="server" /></td><td><asp:TextBox ID="正誤066" runat="server" /></td><td><asp:Button ID="詳細066" runat="server" Text="詳細" /><asp:TextBox ID="KBN066" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式067" runat="server" /></td><td><asp:TextBox ID="正誤067" runat="server" /></td><td><asp:Button ID="詳細067" runat="server" Text="詳細" /><asp:TextBox ID="KBN067" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式068" runat="server" /></td><td><asp:TextBox ID="正誤068" runat="server" /></td><td><asp:Button ID="詳細068" runat="server" Text="詳細" /><asp:TextBox ID="KBN068" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式069" runat="server" /></td><td><asp:TextBox ID="正誤069" runat="server" /></td><td><asp:Button ID="詳細069" runat="server" Text="詳細" /><asp:TextBox ID="KBN069" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式070" runat="server" /></td><td><asp:TextBox ID="正誤070" runat="server" /></td><td><asp:Button ID="詳細070" runat="server" Text="詳細" /><asp:TextBox ID="KBN070" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式071" runat="server" /></td><td><asp:TextBox ID="正誤071" runat="server" /></td><td><asp:Button ID="詳細071" runat="server" Text="詳細" /><asp:TextBox ID="KBN071" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式072" runat="server" /></td><td><asp:TextBox ID="正誤072" runat="server" /></td><td><asp:Button ID="詳細072" runat="server" Text="詳細" /><asp:TextBox ID="KBN072" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式073" runat="server" /></td><td><asp:TextBox ID="正誤073" runat="server" /></td><td><asp:Button ID="詳細073" runat="server" Text="詳細" /><asp:TextBox ID="KBN073" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式074" runat="server" /></td><td><asp:TextBox ID="正誤074" runat="server" /></td><td><asp:Button ID="詳細074" runat="server" Text="詳細" /><asp:TextBox ID="KBN074" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式075" runat="server" /></td><td><asp:TextBox ID="正誤075" runat="server" /></td><td><asp:Button ID="詳細075" runat="server" Text="詳細" /><asp:TextBox ID="KBN075" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式076" runat="server" /></td><td><asp:TextBox ID="正誤076" runat="server" /></td><td><asp:Button ID="詳細076" runat="server" Text="詳細" /><asp:TextBox ID="KBN076" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式077" runat="server" /></td><td><asp:TextBox ID="正誤077" runat="server" /></td><td><asp:Button ID="詳細077" runat="server" Text="詳細" /><asp:TextBox ID="KBN077" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式078" runat="server" /></td><td><asp:TextBox ID="正誤078" runat="server" /></td><td><asp:Button ID="詳細078" runat="server" Text="詳細" /><asp:TextBox ID="KBN078" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式079" runat="server" /></td><td><asp:TextBox ID="正誤079" runat="server" /></td><td><asp:Button ID="詳細079" runat="server" Text="詳細" /><asp:TextBox ID="KBN079" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式080" runat="server" /></td><td><asp:TextBox ID="正誤080" runat="server" /></td><td><asp:Button ID="詳細080" runat="server" Text="詳細" /><asp:TextBox ID="KBN080" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式081" runat="server" /></td><td><asp:TextBox ID="正誤081" runat="server" /></td><td><asp:Button ID="詳細081" runat="server" Text="詳細" /><asp:TextBox ID="KBN081" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式082" runat="server" /></td><td><asp:TextBox ID="正誤082" runat="server" /></td><td><asp:Button ID="詳細082" runat="server" Text="詳細" /><asp:TextBox ID="KBN082" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式083" runat="server" /></td><td><asp:TextBox ID="正誤083" runat="server" /></td><td><asp:Button ID="詳細083" runat="server" Text="詳細" /><asp:TextBox ID="KBN083" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式084" runat="server" /></td><td><asp:TextBox ID="正誤084" runat="server" /></td><td><asp:Button ID="詳細084" runat="server" Text="詳細" /><asp:TextBox ID="KBN084" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式085" runat="server" /></td><td><asp:TextBox ID="正誤085" runat="server" /></td><td><asp:Button ID="詳細085" runat="server" Text="詳細" /><asp:TextBox ID="KBN085" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式086" runat="server" /></td><td><asp:TextBox ID="正誤086" runat="server" /></td><td><asp:Button ID="詳細086" runat="server" Text="詳細" /><asp:TextBox ID="KBN086" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式087" runat="server" /></td><td><asp:TextBox ID="正誤087" runat="server" /></td><td><asp:Button ID="詳細087" runat="server" Text="詳細" /><asp:TextBox ID="KBN087" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式088" runat="server" /></td><td><asp:TextBox ID="正誤088" runat="server" /></td><td><asp:Button ID="詳細088" runat="server" Text="詳細" /><asp:TextBox ID="KBN088" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式089" runat="server" /></td><td><asp:TextBox ID="正誤089" runat="server" /></td><td><asp:Button ID="詳細089" runat="server" Text="詳細" /><asp:TextBox ID="KBN089" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式090" runat="server" /></td><td><asp:TextBox ID="正誤090" runat="server" /></td><td><asp:Button ID="詳細090" runat="server" Text="詳細" /><asp:TextBox ID="KBN090" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式091" runat="server" /></td><td><asp:TextBox ID="正誤091" runat="server" /></td><td><asp:Button ID="詳細091" runat="server" Text="詳細" /><asp:TextBox ID="KBN091" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式092" runat="server" /></td><td><asp:TextBox ID="正誤092" runat="server" /></td><td><asp:Button ID="詳細092" runat="server" Text="詳細" /><asp:TextBox ID="KBN092" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式093" runat="server" /></td><td><asp:TextBox ID="正誤093" runat="server" /></td><td><asp:Button ID="詳細093" runat="server" Text="詳細" /><asp:TextBox ID="KBN093" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式094" runat="server" /></td><td><asp:TextBox ID="正誤094" runat="server" /></td><td><asp:Button ID="詳細094" runat="server" Text="詳細" /><asp:TextBox ID="KBN094" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式095" runat="server" /></td><td><asp:TextBox ID="正誤095" runat="server" /></td><td><asp:Button ID="詳細095" runat="server" Text="詳細" /><asp:TextBox ID="KBN095" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式096" runat="server" /></td><td><asp:TextBox ID="正誤096" runat="server" /></td><td><asp:Button ID="詳細096" runat="server" Text="詳細" /><asp:TextBox ID="KBN096" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式097" runat="server" /></td><td><asp:TextBox ID="正誤097" runat="server" /></td><td><asp:Button ID="詳細097" runat="server" Text="詳細" /><asp:TextBox ID="KBN097" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式098" runat="server" /></td><td><asp:TextBox ID="正誤098" runat="server" /></td><td><asp:Button ID="詳細098" runat="server" Text="詳細" /><asp:TextBox ID="KBN098" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式099" runat="server" /></td><td><asp:TextBox ID="正誤099" runat="server" /></td><td><asp:Button ID="詳細099" runat="server" Text="詳細" /><asp:TextBox ID="KBN099" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式100" runat="server" /></td><td><asp:TextBox ID="正誤100" runat="server" /></td><td><asp:Button ID="詳細100" runat="server" Text="詳細" /><asp:TextBox ID="KBN100" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式101" runat="server" /></td><td><asp:TextBox ID="正誤101" runat="server" /></td><td><asp:Button ID="詳細101" runat="server" Text="詳細" /><asp:TextBox ID="KBN101" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式102" runat="server" /></td><td><asp:TextBox ID="正誤102" runat="server" /></td><td><asp:Button ID="詳細102" runat="server" Text="詳細" /><asp:TextBox ID="KBN102" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式103" runat="server" /></td><td><asp:TextBox ID="正誤103" runat="server" /></td><td><asp:Button ID="詳細103" runat="server" Text="詳細" /><asp:TextBox ID="KBN103" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式104" runat="server" /></td><td><asp:TextBox ID="正誤104" runat="server" /></td><td><asp:Button ID="詳細104" runat="server" Text="詳細" /><asp:TextBox ID="KBN104" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式105" runat="server" /></td><td><asp:TextBox ID="正誤105" runat="server" /></td><td><asp:Button ID="詳細105" runat="server" Text="詳細" /><asp:TextBox ID="KBN105" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式106" runat="server" /></td><td><asp:TextBox ID="正誤106" runat="server" /></td><td><asp:Button ID="詳細106" runat="server" Text="詳細" /><asp:TextBox ID="KBN106" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式107" runat="server" /></td><td><asp:TextBox ID="正誤107" runat="server" /></td><td><asp:Button ID="詳細107" runat="server" Text="詳細" /><asp:TextBox ID="KBN107" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式108" runat="server" /></td><td><asp:TextBox ID="正誤108" runat="server" /></td><td><asp:Button ID="詳細108" runat="server" Text="詳細" /><asp:TextBox ID="KBN108" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式109" runat="server" /></td><td><asp:TextBox ID="正誤109" runat="server" /></td><td><asp:Button ID="詳細109" runat="server" Text="詳細" /><asp:TextBox ID="KBN109" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式110" runat="server" /></td><td><asp:TextBox ID="正誤110" runat="server" /></td><td><asp:Button ID="詳細110" runat="server" Text="詳細" /><asp:TextBox ID="KBN110" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式111" runat="server" /></td><td><asp:TextBox ID="正誤111" runat="server" /></td><td><asp:Button ID="詳細111" runat="server" Text="詳細" /><asp:TextBox ID="KBN111" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式112" runat="server" /></td><td><asp:TextBox ID="正誤112" runat="server" /></td><td><asp:Button ID="詳細112" runat="server" Text="詳細" /><asp:TextBox ID="KBN112" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式113" runat="server" /></td><td><asp:TextBox ID="正誤113" runat="server" /></td><td><asp:Button ID="詳細113" runat="server" Text="詳細" /><asp:TextBox ID="KBN113" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式114" runat="server" /></td><td><asp:TextBox ID="正誤114" runat="server" /></td><td><asp:Button ID="詳細114" runat="server" Text="詳細" /><asp:TextBox ID="KBN114" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式115" runat="server" /></td><td><asp:TextBox ID="正誤115" runat="server" /></td><td><asp:Button ID="詳細115" runat="server" Text="詳細" /><asp:TextBox ID="KBN115" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式116" runat="server" /></td><td><asp:TextBox ID="正誤116" runat="server" /></td><td><asp:Button ID="詳細116" runat="server" Text="詳細" /><asp:TextBox ID="KBN116" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式117" runat="server" /></td><td><asp:TextBox ID="正誤117" runat="server" /></td><td><asp:Button ID="詳細117" runat="server" Text="詳細" /><asp:TextBox ID="KBN117" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式118" runat="server" /></td><td><asp:TextBox ID="正誤118" runat="server" /></td><td><asp:Button ID="詳細118" runat="server" Text="詳細" /><asp:TextBox ID="KBN118" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式119" runat="server" /></td><td><asp:TextBox ID="正誤119" runat="server" /></td><td><asp:Button ID="詳細119" runat="server" Text="詳細" /><asp:TextBox ID="KBN119" runat="server" /></td></tr>
    <tr><td><asp:TextBox ID="様式120" runat="server" /></td><td><asp:TextBox ID="正誤120" runat="server" /></td><td><asp:Button ID="詳細120" runat="server" Text="詳細" /><asp:TextBox ID="KBN120" runat="server" /></td></tr>
    </table>
  </form>
</body>
</html>
