<%@ Page Language="C#" AutoEventWireup="false" Inherits="LANRITRA.基024画" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <asp:Button ID="ButtonDefault" runat="server" Text="ButtonDefault" style="display:none" />
    <asp:Label ID="Label2" runat="server" />
    <asp:Label ID="NENDO見出し" runat="server" />
    <asp:Label ID="Label7" runat="server" />
    <asp:Label ID="Label9" runat="server" />
    <asp:Label ID="NENDO" runat="server" />
    <asp:TextBox ID="入力フラグ" runat="server" />
    <asp:TextBox ID="転記フラグ" runat="server" />
    <asp:Label ID="Label4" runat="server" />
    <asp:TextBox ID="入力フラグ２" runat="server" />
    <asp:Label ID="Label6" runat="server" />
    <asp:Label ID="Label8" runat="server" />
    <asp:TextBox ID="入力フラグ３" runat="server" />
    <asp:Label ID="Label12" runat="server" />
    <asp:Label ID="Label13" runat="server" />
    <asp:Label ID="Label14" runat="server" />
    <asp:Label ID="Label15" runat="server" />
    <asp:Label ID="Label16" runat="server" />
    <asp:Label ID="Label19" runat="server" />
    <asp:Label ID="Label20" runat="server" />
    <asp:Label ID="Label21" runat="server" />
    <asp:Label ID="Label22" runat="server" />
    <asp:Label ID="Label23" runat="server" />
    <asp:Label ID="Label24" runat="server" />
    <asp:Label ID="Label25" runat="server" />
    <asp:Label ID="Label26" runat="server" />
    <asp:Label ID="Label28" runat="server" />
    <asp:Label ID="K013MK" runat="server" />
    <asp:Label ID="Label30" runat="server" />
    <asp:Label ID="K014MK" runat="server" />
    <asp:Label ID="Label32" runat="server" />
    <asp:Label ID="K015MK" runat="server" />
    <asp:Label ID="Label34" runat="server" />
    <asp:Label ID="Label36" runat="server" />
    <asp:Label ID="K011MK" runat="server" />
    <asp:Label ID="Label38" runat="server" />
    <asp:Label ID="Label39" runat="server" />
    <asp:Label ID="K012MK" runat="server" />
    <asp:Label ID="Label41" runat="server" />
    <asp:Label ID="Label42" runat="server" />
    <asp:Label ID="K017MK" runat="server" />
    <asp:Label ID="Label44" runat="server" />
    <asp:Label ID="K018MK" runat="server" />
    <asp:Label ID="Label46" runat="server" />
    <asp:Label ID="K019MK" runat="server" />
    <asp:Label ID="Label48" runat="server" />
    <asp:Label ID="Label49" runat="server" />
    <asp:Label ID="K022MK" runat="server" />
    <asp:Label ID="Label51" runat="server" />
    <asp:TextBox ID="H011" runat="server" />
    <asp:TextBox ID="H012" runat="server" />
    <asp:TextBox ID="H013" runat="server" />
    <asp:TextBox ID="H014" runat="server" />
    <asp:TextBox ID="H015" runat="server" />
    <asp:TextBox ID="H016" runat="server" />
    <asp:TextBox ID="H013A" runat="server" />
    <asp:TextBox ID="H014A" runat="server" />
    <asp:TextBox ID="H015A" runat="server" />
    <asp:TextBox ID="H016A" runat="server" />
    <asp:TextBox ID="H013B" runat="server" />
    <asp:TextBox ID="H014B" runat="server" />
    <asp:TextBox ID="H015B" runat="server" />
    <asp:TextBox ID="H016B" runat="server" />
    <asp:TextBox ID="H017" runat="server" />
    <asp:TextBox ID="H018" runat="server" />
    <asp:TextBox ID="H019" runat="server" />
    <asp:TextBox ID="H020" runat="server" />
    <asp:TextBox ID="H037" runat="server" />
    <asp:TextBox ID="H038" runat="server" />
    <asp:TextBox ID="H039" runat="server" />
    <asp:TextBox ID="H040" runat="server" />
    <asp:TextBox ID="H022" runat="server" />
    <asp:Label ID="Label56" runat="server" />
    <asp:Label ID="Label62" runat="server" />
    <asp:Label ID="Label63" runat="server" />
    <asp:Label ID="K013AMK" runat="server" />
    <asp:Button ID="仕様ボタン" runat="server" Text="仕様ボタン" />
    <asp:Button ID="戻るボタン" runat="server" Text="戻るボタン" />
    <asp:Label ID="Label65" runat="server" />
    <asp:Label ID="K014AMK" runat="server" />
    <asp:Label ID="Label67" runat="server" />
    <asp:Label ID="K015AMK" runat="server" />
    <asp:Label ID="Label70" runat="server" />
    <asp:Label ID="Label71" runat="server" />
    <asp:Label ID="Label72" runat="server" />
    <asp:Label ID="Label73" runat="server" />
    <asp:Label ID="Label81" runat="server" />
    <asp:Label ID="Label82" runat="server" />
    <asp:Label ID="Label83" runat="server" />
    <asp:Label ID="Label84" runat="server" />
    <asp:Label ID="Label85" runat="server" />
    <asp:Label ID="Label86" runat="server" />
    <asp:Label ID="K013BMK" runat="server" />
    <asp:Label ID="Label88" runat="server" />
    <asp:Label ID="K014BMK" runat="server" />
    <asp:Label ID="Label90" runat="server" />
    <asp:Label ID="K015BMK" runat="server" />
    <asp:Label ID="Label92" runat="server" />
    <asp:Label ID="Label97" runat="server" />
    <asp:Label ID="Label103" runat="server" />
    <asp:Label ID="K023MK" runat="server" />
    <asp:Label ID="Label105" runat="server" />
    <asp:Label ID="K024MK" runat="server" />
    <asp:Label ID="Label107" runat="server" />
    <asp:Label ID="K025MK" runat="server" />
    <asp:Label ID="Label109" runat="server" />
    <asp:Label ID="Label110" runat="server" />
    <asp:Label ID="Label111" runat="server" />
    <asp:Label ID="Label112" runat="server" />
    <asp:Label ID="Label113" runat="server" />
    <asp:Label ID="Label114" runat="server" />
    <asp:Label ID="K041MK" runat="server" />
    <asp:Label ID="Label116" runat="server" />
    <asp:TextBox ID="H023" runat="server" />
    <asp:TextBox ID="H024" runat="server" />
    <asp:TextBox ID="H025" runat="server" />
    <asp:TextBox ID="H026" runat="server" />
    <asp:TextBox ID="H023A" runat="server" />
    <asp:TextBox ID="H024A" runat="server" />
    <asp:TextBox ID="H025A" runat="server" />
    <asp:TextBox ID="H026A" runat="server" />
    <asp:TextBox ID="H023B" runat="server" />
    <asp:TextBox ID="H024B" runat="server" />
    <asp:TextBox ID="H025B" runat="server" />
    <asp:TextBox ID="H026B" runat="server" />
    <asp:TextBox ID="H027" runat="server" />
    <asp:TextBox ID="H028" runat="server" />
    <asp:TextBox ID="H029" runat="server" />
    <asp:TextBox ID="H030" runat="server" />
    <asp:TextBox ID="H047" runat="server" />
    <asp:TextBox ID="H048" runat="server" />
    <asp:TextBox ID="H049" runat="server" />
    <asp:TextBox ID="H050" runat="server" />
    <asp:TextBox ID="H041" runat="server" />
    <asp:Label ID="Label121" runat="server" />
    <asp:Label ID="Label126" runat="server" />
    <asp:Label ID="Label127" runat="server" />
    <asp:Label ID="Label128" runat="server" />
    <asp:Label ID="Label129" runat="server" />
    <asp:Label ID="Label130" runat="server" />
    <asp:Label ID="Label132" runat="server" />
    <asp:Label ID="Label133" runat="server" />
    <asp:Label ID="Label138" runat="server" />
    <asp:Label ID="Label139" runat="server" />
    <asp:Label ID="Label140" runat="server" />
    <asp:Label ID="Label141" runat="server" />
    <asp:Label ID="Label142" runat="server" />
    <asp:Label ID="Label143" runat="server" />
    <asp:Label ID="Label144" runat="server" />
    <asp:Label ID="Label145" runat="server" />
    <asp:Label ID="Label146" runat="server" />
    <asp:Label ID="Label147" runat="server" />
    <asp:Label ID="Label152" runat="server" />
    <asp:Label ID="Label161" runat="server" />
    <asp:Label ID="Label166" runat="server" />
    <asp:Label ID="Label167" runat="server" />
    <asp:Label ID="Label171" runat="server" />
    <asp:Label ID="Label172" runat="server" />
    <asp:Label ID="Label173" runat="server" />
    <asp:Label ID="Label174" runat="server" />
    <asp:Label ID="Label175" runat="server" />
    <asp:Label ID="Label176" runat="server" />
    <asp:Label ID="Label180" runat="server" />
    <asp:Label ID="Label181" runat="server" />
    <asp:Label ID="Label182" runat="server" />
    <asp:Label ID="Label183" runat="server" />
    <asp:Label ID="Label184" runat="server" />
    <asp:Label ID="Label185" runat="server" />
    <asp:Label ID="Label186" runat="server" />
    <asp:TextBox ID="H056" runat="server" />
    <asp:TextBox ID="H056A" runat="server" />
    <asp:TextBox ID="H057" runat="server" />
    <asp:TextBox ID="H058" runat="server" />
    <asp:TextBox ID="H059" runat="server" />
    <asp:TextBox ID="H060" runat="server" />
    <asp:Label ID="Label198" runat="server" />
    <asp:Label ID="Label199" runat="server" />
    <asp:Label ID="Label200" runat="server" />
    <asp:Label ID="Label201" runat="server" />
    <asp:Label ID="Label202" runat="server" />
    <asp:Label ID="Label203" runat="server" />
    <asp:Label ID="Label204" runat="server" />
    <asp:Label ID="Label205" runat="server" />
    <asp:Label ID="Label216" runat="server" />
    <asp:Label ID="Label217" runat="server" />
    <asp:Label ID="Label218" runat="server" />
    <asp:Label ID="Label219" runat="server" />
    <asp:Label ID="Label220" runat="server" />
    <asp:TextBox ID="H071" runat="server" />
    <asp:TextBox ID="H078" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H079" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H080" runat="server" ReadOnly="true" />
    <asp:Label ID="Label231" runat="server" />
    <asp:Label ID="Label232" runat="server" />
    <asp:Label ID="Label233" runat="server" />
    <asp:Label ID="Label234" runat="server" />
    <asp:Label ID="Label235" runat="server" />
    <asp:TextBox ID="H071A" runat="server" />
    <asp:TextBox ID="H078A" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H079A" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H080A" runat="server" ReadOnly="true" />
    <asp:Label ID="Label240" runat="server" />
    <asp:Label ID="Label241" runat="server" />
    <asp:Label ID="Label242" runat="server" />
    <asp:Label ID="Label243" runat="server" />
    <asp:Label ID="Label244" runat="server" />
    <asp:TextBox ID="H081" runat="server" />
    <asp:TextBox ID="H088" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H089" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H090" runat="server" ReadOnly="true" />
    <asp:Label ID="Label249" runat="server" />
    <asp:Label ID="Label251" runat="server" />
    <asp:Label ID="Label252" runat="server" />
    <asp:Label ID="Label253" runat="server" />
    <asp:Label ID="Label254" runat="server" />
    <asp:Label ID="Label255" runat="server" />
    <asp:TextBox ID="H081A" runat="server" />
    <asp:TextBox ID="H088A" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H089A" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H090A" runat="server" ReadOnly="true" />
    <asp:Label ID="Label260" runat="server" />
    <asp:Label ID="Label267" runat="server" />
    <asp:Label ID="Label268" runat="server" />
    <asp:Label ID="Label269" runat="server" />
    <asp:Label ID="Label270" runat="server" />
    <asp:Label ID="Label271" runat="server" />
    <asp:TextBox ID="H081B" runat="server" />
    <asp:TextBox ID="H088B" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H089B" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H090B" runat="server" ReadOnly="true" />
    <asp:Label ID="Label291" runat="server" />
    <asp:Label ID="Label299" runat="server" />
    <asp:Label ID="Label305" runat="server" />
    <asp:Label ID="Label306" runat="server" />
    <asp:Label ID="Label307" runat="server" />
    <asp:Label ID="Label308" runat="server" />
    <asp:Label ID="Label309" runat="server" />
    <asp:Label ID="Label310" runat="server" />
    <asp:Label ID="Label311" runat="server" />
    <asp:Label ID="Label312" runat="server" />
    <asp:Label ID="Label313" runat="server" />
    <asp:Label ID="Label314" runat="server" />
    <asp:Label ID="Label315" runat="server" />
    <asp:Label ID="Label316" runat="server" />
    <asp:Label ID="Label317" runat="server" />
    <asp:Label ID="Label318" runat="server" />
    <asp:Label ID="Label319" runat="server" />
    <asp:Label ID="Label320" runat="server" />
    <asp:Label ID="Label321" runat="server" />
    <asp:Label ID="Label322" runat="server" />
    <asp:Label ID="Label323" runat="server" />
    <asp:Label ID="Label324" runat="server" />
    <asp:Label ID="Label325" runat="server" />
    <asp:Label ID="K095MK" runat="server" />
    <asp:Label ID="Label327" runat="server" />
    <asp:Label ID="K091MK" runat="server" />
    <asp:Label ID="Label329" runat="server" />
    <asp:Label ID="K091AMK" runat="server" />
    <asp:Label ID="Label331" runat="server" />
    <asp:Label ID="Label332" runat="server" />
    <asp:Label ID="K092MK" runat="server" />
    <asp:Label ID="Label334" runat="server" />
    <asp:Label ID="K094MK" runat="server" />
    <asp:Label ID="Label336" runat="server" />
    <asp:Label ID="K094AMK" runat="server" />
    <asp:Label ID="Label338" runat="server" />
    <asp:Label ID="Label339" runat="server" />
    <asp:Label ID="Label340" runat="server" />
    <asp:Label ID="K097MK" runat="server" />
    <asp:Label ID="Label342" runat="server" />
    <asp:Label ID="K097AMK" runat="server" />
    <asp:Label ID="Label344" runat="server" />
    <asp:Label ID="Label345" runat="server" />
    <asp:Label ID="K098MK" runat="server" />
    <asp:Label ID="Label347" runat="server" />
    <asp:Label ID="Label351" runat="server" />
    <asp:Label ID="Label352" runat="server" />
    <asp:Label ID="Label353" runat="server" />
    <asp:Label ID="Label354" runat="server" />
    <asp:Label ID="K092AMK" runat="server" />
    <asp:Label ID="Label356" runat="server" />
    <asp:Label ID="Label357" runat="server" />
    <asp:Label ID="K095AMK" runat="server" />
    <asp:Label ID="K098AMK" runat="server" />
    <asp:Label ID="Label360" runat="server" />
    <asp:Label ID="Label361" runat="server" />
    <asp:Label ID="Label362" runat="server" />
    <asp:TextBox ID="H091" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H091A" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H092" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H092A" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H092B" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H093" runat="server" />
    <asp:TextBox ID="H094" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H094A" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H095" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H095A" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H095B" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H096" runat="server" />
    <asp:TextBox ID="H097" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H097A" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H098" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H098A" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H098B" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H099" runat="server" />
    <asp:TextBox ID="H100" runat="server" />
    <asp:Label ID="Label373" runat="server" />
    <asp:Label ID="Label374" runat="server" />
    <asp:Label ID="K092BMK" runat="server" />
    <asp:Label ID="Label376" runat="server" />
    <asp:Label ID="K095BMK" runat="server" />
    <asp:Label ID="Label378" runat="server" />
    <asp:Label ID="K098BMK" runat="server" />
    <asp:Label ID="Label380" runat="server" />
    <asp:Label ID="Label381" runat="server" />
    <asp:Label ID="Label382" runat="server" />
    <asp:Label ID="Label388" runat="server" />
    <asp:Label ID="Label389" runat="server" />
    <asp:Label ID="Label390" runat="server" />
    <asp:Label ID="Label391" runat="server" />
    <asp:Label ID="Label392" runat="server" />
    <asp:Label ID="Label393" runat="server" />
    <asp:Label ID="Label397" runat="server" />
    <asp:Label ID="Label398" runat="server" />
    <asp:Label ID="Label399" runat="server" />
    <asp:Label ID="Label400" runat="server" />
    <asp:Label ID="Label401" runat="server" />
    <asp:Label ID="Label402" runat="server" />
    <asp:Label ID="Label403" runat="server" />
    <asp:Label ID="Label404" runat="server" />
    <asp:Label ID="Label405" runat="server" />
    <asp:Label ID="Label406" runat="server" />
    <asp:Label ID="Label407" runat="server" />
    <asp:Label ID="Label408" runat="server" />
    <asp:Label ID="Label409" runat="server" />
    <asp:Label ID="Label413" runat="server" />
    <asp:Label ID="Label414" runat="server" />
    <asp:Label ID="Label415" runat="server" />
    <asp:Label ID="Label416" runat="server" />
    <asp:Label ID="Label417" runat="server" />
    <asp:Label ID="Label418" runat="server" />
    <asp:Label ID="Label419" runat="server" />
    <asp:Label ID="Label420" runat="server" />
    <asp:Label ID="Label421" runat="server" />
    <asp:Label ID="Label422" runat="server" />
    <asp:TextBox ID="H111" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H111A" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H112" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H112A" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H112B" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H113" runat="server" />
    <asp:TextBox ID="H114" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H114A" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H115" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H115A" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H115B" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H116" runat="server" />
    <asp:TextBox ID="H117" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H117A" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H118" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H118A" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H118B" runat="server" ReadOnly="true" />
    <asp:TextBox ID="H119" runat="server" />
    <asp:TextBox ID="H120" runat="server" />
    <asp:Label ID="Label433" runat="server" />
    <asp:Label ID="Label434" runat="server" />
    <asp:Label ID="Label435" runat="server" />
    <asp:Label ID="Label436" runat="server" />
    <asp:Label ID="Label437" runat="server" />
    <asp:Label ID="Label438" runat="server" />
    <asp:Label ID="Label439" runat="server" />
    <asp:Label ID="Label443" runat="server" />
    <asp:Label ID="Label444" runat="server" />
    <asp:Label ID="Label445" runat="server" />
    <asp:Label ID="Label446" runat="server" />
    <asp:Label ID="Label447" runat="server" />
    <asp:Label ID="Label448" runat="server" />
    <asp:Label ID="TCD" runat="server" />
    <asp:Label ID="TNM" runat="server" />
    <asp:Label ID="HCD" runat="server" />
    <asp:Label ID="HNM" runat="server" />
    <asp:Label ID="算定省令" runat="server" />
    <asp:Label ID="Label282" runat="server" />
    <asp:Label ID="Label283" runat="server" />
    <asp:Label ID="Label284" runat="server" />
    <asp:Label ID="Label285" runat="server" />
    <asp:Label ID="Label286" runat="server" />
    <asp:Button ID="登録ボタン" runat="server" Text="登録ボタン" />
    <asp:Button ID="ﾁｪｯｸボタン" runat="server" Text="ﾁｪｯｸボタン" />
  </form>
</body>
</html>
