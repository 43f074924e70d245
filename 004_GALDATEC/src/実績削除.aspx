<%@ Page Language="C#" AutoEventWireup="false" Inherits="GALDATEC.実績削除" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body id="bodyid" runat="server">
  <form id="form1" runat="server">
    <%-- The code shows its messages through ScriptManager.RegisterStartupScript, which Mono renders
         only on a page that holds a ScriptManager. --%>
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <asp:CheckBox ID="CHK_Y198" runat="server" AutoPostBack="true" Text="JISY08K7 7119" />
    <asp:CheckBox ID="CHK_Y238" runat="server" AutoPostBack="true" Text="JISY08KF712 711A" />
    <asp:CheckBox ID="CHK_Y239" runat="server" AutoPostBack="true" Text="JISY08K7 711A" />
    <asp:CheckBox ID="CHK_Y029" runat="server" AutoPostBack="true" Text="特定健康診査受診結果報告書（ 個人別 被保険者あて ）" />
    <asp:CheckBox ID="CHK_Y030" runat="server" AutoPostBack="true" Text="特定健康診査受診結果リスト" />
    <asp:CheckBox ID="CHK_Y031" runat="server" AutoPostBack="true" Text="事後処理事項連絡票" />
    <asp:CheckBox ID="CHK_Y032" runat="server" AutoPostBack="true" Text="資格喪失者リスト" />
    <asp:CheckBox ID="CHK_Y033" runat="server" AutoPostBack="true" Text="特定健康診査実施計画票（一般）" />
    <asp:CheckBox ID="CHK_Y034" runat="server" AutoPostBack="true" Text="特定健康診査個別台帳（一般）" />
    <asp:CheckBox ID="CHK_Y035" runat="server" AutoPostBack="true" Text="（一般）検査一覧表" />
    <asp:CheckBox ID="CHK_Y036" runat="server" AutoPostBack="true" Text="人間ドック受診者票（来所）" />
    <asp:CheckBox ID="CHK_Y037" runat="server" AutoPostBack="true" Text="人間ドック受診者票（来所分） (同意なし)" />
    <asp:CheckBox ID="CHK_Y038" runat="server" AutoPostBack="true" Text="人間ドック請求書（来所分）" />
    <asp:CheckBox ID="CHK_Y039" runat="server" AutoPostBack="true" Text="人間ドック請求書（来所分） (同意なし)" />
    <asp:CheckBox ID="CHK_Y040" runat="server" AutoPostBack="true" Text="特定健康診査実施計画票（人間ドック）" />
    <asp:CheckBox ID="CHK_Y041" runat="server" AutoPostBack="true" Text="結果一覧" />
    <asp:CheckBox ID="CHK_Y042" runat="server" AutoPostBack="true" Text="結果チェックリスト" />
    <asp:CheckBox ID="CHK_Y043" runat="server" AutoPostBack="true" Text="特定保健指導（積極的支援）による特定保健指導 健診個別台帳（実績）" />
    <asp:CheckBox ID="CHK_Y044" runat="server" AutoPostBack="true" Text="特定保健指導（積極的支援）による特定保健指導の対象者以外の者個別台帳（実績）" />
    <asp:CheckBox ID="CHK_Y045" runat="server" AutoPostBack="true" Text="特定保健指導（動機づけ支援）による特定保健指導 健診個別台帳（実績）" />
    <asp:CheckBox ID="CHK_Y046" runat="server" AutoPostBack="true" Text="保健指導個別台帳（積極的支援）の見方" />
    <asp:CheckBox ID="CHK_Y047" runat="server" AutoPostBack="true" Text="保健指導個別台帳（動機づけ支援）の見方" />
    <asp:CheckBox ID="CHK_Y048" runat="server" AutoPostBack="true" Text="特定保健指導（情報提供）による特定保健指導 健診個別台帳（実績）" />
    <asp:CheckBox ID="CHK_Y049" runat="server" AutoPostBack="true" Text="特定保健指導（積極的支援）による特定保健指導個別台帳結果" />
    <asp:CheckBox ID="CHK_Y050" runat="server" AutoPostBack="true" Text="JISY0824" />
    <asp:CheckBox ID="CHK_Y051" runat="server" AutoPostBack="true" Text="JISY0834" />
    <asp:CheckBox ID="CHK_Y052" runat="server" AutoPostBack="true" Text="積極的支援実績一覧表" />
    <asp:CheckBox ID="CHK_Y053" runat="server" AutoPostBack="true" Text="特定保健指導（動機づけ支援）実績一覧表" />
    <asp:CheckBox ID="CHK_Y054" runat="server" AutoPostBack="true" Text="特定保健指導（情報提供）診査結果データ一覧表" />
    <asp:CheckBox ID="CHK_Y055" runat="server" AutoPostBack="true" Text="特定保健指導（情報提供）実績一覧表" />
    <asp:CheckBox ID="CHK_Y199" runat="server" AutoPostBack="true" Text="JISY08KF722 7217" />
    <asp:CheckBox ID="CHK_Y200" runat="server" AutoPostBack="true" Text="JISY08KF722 7217Z" />
    <asp:CheckBox ID="CHK_Y201" runat="server" AutoPostBack="true" Text="JISY08K7 7217" />
    <asp:CheckBox ID="CHK_Y202" runat="server" AutoPostBack="true" Text="JISY08KF722 7218" />
    <asp:CheckBox ID="CHK_Y203" runat="server" AutoPostBack="true" Text="JISY08KF722 7218Z" />
    <asp:CheckBox ID="CHK_Y204" runat="server" AutoPostBack="true" Text="JISY08K7 7218" />
    <asp:CheckBox ID="CHK_Y205" runat="server" AutoPostBack="true" Text="JISY08KF722 7219" />
    <asp:CheckBox ID="CHK_Y206" runat="server" AutoPostBack="true" Text="JISY08KF722 7219Z" />
    <asp:CheckBox ID="CHK_Y207" runat="server" AutoPostBack="true" Text="JISY08K7 7219" />
    <asp:CheckBox ID="CHK_Y240" runat="server" AutoPostBack="true" Text="JISY08KF722 721A" />
    <asp:CheckBox ID="CHK_Y241" runat="server" AutoPostBack="true" Text="JISY08KF722 721AZ" />
    <asp:CheckBox ID="CHK_Y242" runat="server" AutoPostBack="true" Text="JISY08K7 721A" />
    <asp:CheckBox ID="CHK_Y056" runat="server" AutoPostBack="true" Text="JISY08F22C" />
    <asp:CheckBox ID="CHK_Y057" runat="server" AutoPostBack="true" Text="JISY0812A" />
    <asp:CheckBox ID="CHK_Y058" runat="server" AutoPostBack="true" Text="特定保健指導（情報提供）による保健指導個別台帳一覧表" />
    <asp:CheckBox ID="CHK_Y059" runat="server" AutoPostBack="true" Text="JISY09F22A" />
    <asp:CheckBox ID="CHK_Y060" runat="server" AutoPostBack="true" Text="JISY0912A" />
    <asp:CheckBox ID="CHK_Y061" runat="server" AutoPostBack="true" Text="特定健康診査実施（計画）票　（人間ドック）" />
    <asp:CheckBox ID="CHK_Y062" runat="server" AutoPostBack="true" Text="特定保健指導（積極的支援）による特定保健指導 健診個別台帳（実績）" />
    <asp:CheckBox ID="CHK_Y063" runat="server" AutoPostBack="true" Text="特定保健指導（動機づけ支援）による特定保健指導 健診個別台帳（実績）" />
    <asp:CheckBox ID="CHK_Y064" runat="server" AutoPostBack="true" Text="特定保健指導（情報提供）による特定保健指導 健診個別台帳（実績）" />
    <asp:CheckBox ID="CHK_Y065" runat="server" AutoPostBack="true" Text="特定保健指導（積極的支援）による特定保健指導の対象者以外の者個別台帳（実績）" />
    <asp:CheckBox ID="CHK_Y066" runat="server" AutoPostBack="true" Text="特定健康診査実施計画票（人間ドック）" />
    <asp:CheckBox ID="CHK_Y067" runat="server" AutoPostBack="true" Text="特定健診診断結果総括表（来所分）" />
    <asp:CheckBox ID="CHK_Y068" runat="server" AutoPostBack="true" Text="JISY06 DIV1" />
    <asp:CheckBox ID="CHK_Y069" runat="server" AutoPostBack="true" Text="JISY061 DIV1" />
    <asp:CheckBox ID="CHK_Y208" runat="server" AutoPostBack="true" Text="JISY08KF722 7227" />
    <asp:CheckBox ID="CHK_Y209" runat="server" AutoPostBack="true" Text="特定保健指導等実施者報告　（動機づけ支援）（実施者）" />
    <asp:CheckBox ID="CHK_Y210" runat="server" AutoPostBack="true" Text="特定保健指導等実施者報告（動機づけ支援）（実施者）（移行支援）" />
    <asp:CheckBox ID="CHK_Y211" runat="server" AutoPostBack="true" Text="特定保健指導等実施者報告（動機づけ支援）（被保険者）（実施者）（移行支援）" />
    <asp:CheckBox ID="CHK_Y212" runat="server" AutoPostBack="true" Text="特定保健指導等実施者報告（動機づけ支援）（実施者）（移行支援)（継続提供者）" />
    <asp:CheckBox ID="CHK_Y213" runat="server" AutoPostBack="true" Text="JISY08K7 7229" />
    <asp:CheckBox ID="CHK_Y243" runat="server" AutoPostBack="true" Text="JISY08KF722 722A" />
    <asp:CheckBox ID="CHK_Y244" runat="server" AutoPostBack="true" Text="JISY08K7 722A" />
    <asp:CheckBox ID="CHK_Y070" runat="server" AutoPostBack="true" Text="JISY062 DIV1" />
    <asp:CheckBox ID="CHK_Y071" runat="server" AutoPostBack="true" Text="JISY08F12B" />
    <asp:CheckBox ID="CHK_Y072" runat="server" AutoPostBack="true" Text="JISY08F22B" />
    <asp:CheckBox ID="CHK_Y073" runat="server" AutoPostBack="true" Text="JISY08F32B" />
    <asp:CheckBox ID="CHK_Y074" runat="server" AutoPostBack="true" Text="JISY08F42B" />
    <asp:CheckBox ID="CHK_Y075" runat="server" AutoPostBack="true" Text="JISY07001 DIV1" />
    <asp:CheckBox ID="CHK_Y076" runat="server" AutoPostBack="true" Text="JISY07001B" />
    <asp:CheckBox ID="CHK_Y077" runat="server" AutoPostBack="true" Text="JISY07011 DIV1" />
    <asp:CheckBox ID="CHK_Y078" runat="server" AutoPostBack="true" Text="JISY07021 DIV1" />
    <asp:CheckBox ID="CHK_Y079" runat="server" AutoPostBack="true" Text="JISY07031 DIV1" />
    <asp:CheckBox ID="CHK_Y080" runat="server" AutoPostBack="true" Text="JISY10 DIV1" />
    <asp:CheckBox ID="CHK_Y081" runat="server" AutoPostBack="true" Text="JISY10B" />
    <asp:CheckBox ID="CHK_Y082" runat="server" AutoPostBack="true" Text="特定健康診査受診結果リスト" />
    <asp:CheckBox ID="CHK_Y083" runat="server" AutoPostBack="true" Text="事後処理事項連絡票" />
    <asp:CheckBox ID="CHK_Y084" runat="server" AutoPostBack="true" Text="特定健康診査実施（計画)票" />
    <asp:CheckBox ID="CHK_Y085" runat="server" AutoPostBack="true" Text="特定健康診査実施（計画)票" />
    <asp:CheckBox ID="CHK_Y086" runat="server" AutoPostBack="true" Text="JISY10 DIV2" />
    <asp:CheckBox ID="CHK_Y087" runat="server" AutoPostBack="true" Text="JISY10 DIV3" />
    <asp:CheckBox ID="CHK_Y088" runat="server" AutoPostBack="true" Text="JISY08F12C" />
    <asp:CheckBox ID="CHK_Y089" runat="server" AutoPostBack="true" Text="JISY092" />
    <asp:CheckBox ID="CHK_Y090" runat="server" AutoPostBack="true" Text="JISY08F22D" />
    <asp:CheckBox ID="CHK_Y091" runat="server" AutoPostBack="true" Text="JISY0922" />
    <asp:CheckBox ID="CHK_Y214" runat="server" AutoPostBack="true" Text="JISY08KF732 7317" />
    <asp:CheckBox ID="CHK_Y215" runat="server" AutoPostBack="true" Text="JISY08K7 7317" />
    <asp:CheckBox ID="CHK_Y216" runat="server" AutoPostBack="true" Text="JISY08KF732 7318" />
    <asp:CheckBox ID="CHK_Y217" runat="server" AutoPostBack="true" Text="JISY08K7 7318" />
    <asp:CheckBox ID="CHK_Y218" runat="server" AutoPostBack="true" Text="JISY08KF732 7319" />
    <asp:CheckBox ID="CHK_Y219" runat="server" AutoPostBack="true" Text="JISY08K7 7319" />
    <asp:CheckBox ID="CHK_Y245" runat="server" AutoPostBack="true" Text="保健指導結果にかかる判定集計（移行支援)" />
    <asp:CheckBox ID="CHK_Y246" runat="server" AutoPostBack="true" Text="特定保健指導等実施者報告（移行支援）（継続分）" />
    <asp:CheckBox ID="CHK_Y092" runat="server" AutoPostBack="true" Text="JISY08F22E" />
    <asp:CheckBox ID="CHK_Y093" runat="server" AutoPostBack="true" Text="JISY0923" />
    <asp:CheckBox ID="CHK_Y094" runat="server" AutoPostBack="true" Text="JISY08F32C" />
    <asp:CheckBox ID="CHK_Y095" runat="server" AutoPostBack="true" Text="JISY0932" />
    <asp:CheckBox ID="CHK_Y096" runat="server" AutoPostBack="true" Text="JISY08F32D" />
    <asp:CheckBox ID="CHK_Y097" runat="server" AutoPostBack="true" Text="JISY0933" />
    <asp:CheckBox ID="CHK_Y098" runat="server" AutoPostBack="true" Text="JISY08F42C" />
    <asp:CheckBox ID="CHK_Y099" runat="server" AutoPostBack="true" Text="JISY093" />
    <asp:CheckBox ID="CHK_Y100" runat="server" AutoPostBack="true" Text="JISY08F22F" />
    <asp:CheckBox ID="CHK_Y101" runat="server" AutoPostBack="true" Text="JISY09F22B" />
    <asp:CheckBox ID="CHK_Y102" runat="server" AutoPostBack="true" Text="JISY07001 DIV4" />
    <asp:CheckBox ID="CHK_Y103" runat="server" AutoPostBack="true" Text="JISY07011 DIV2" />
    <asp:CheckBox ID="CHK_Y104" runat="server" AutoPostBack="true" Text="JISY07021 DIV2" />
    <asp:CheckBox ID="CHK_Y105" runat="server" AutoPostBack="true" Text="JISY07031 DIV2" />
    <asp:CheckBox ID="CHK_Y220" runat="server" AutoPostBack="true" Text="JISY08KF732 7327" />
    <asp:CheckBox ID="CHK_Y221" runat="server" AutoPostBack="true" Text="特定保健指導等実施者報告　情報提供(移行支援）(実施者)" />
    <asp:CheckBox ID="CHK_Y222" runat="server" AutoPostBack="true" Text="特定保健指導等実施者報告　(情報提供）（実施者）（移行支援）" />
    <asp:CheckBox ID="CHK_Y223" runat="server" AutoPostBack="true" Text="特定保健指導等実施者報告　(情報提供）（被保険者）（実施者）（移行支援）" />
    <asp:CheckBox ID="CHK_Y224" runat="server" AutoPostBack="true" Text="特定保健指導実施者報告（情報提供）（実施者）（移行支援）（継続提供者）" />
    <asp:CheckBox ID="CHK_Y225" runat="server" AutoPostBack="true" Text="JISY08K7 7329" />
    <asp:CheckBox ID="CHK_Y247" runat="server" AutoPostBack="true" Text="保健指導結果にかかる判定集計（移行支援)（継続分）" />
    <asp:CheckBox ID="CHK_Y248" runat="server" AutoPostBack="true" Text="特定保健指導等実施者報告（移行支援）（継続分）" />
    <asp:CheckBox ID="CHK_Y106" runat="server" AutoPostBack="true" Text="JISY08KF712 7111" />
    <asp:CheckBox ID="CHK_Y107" runat="server" AutoPostBack="true" Text="JISY08K7 7111" />
    <asp:CheckBox ID="CHK_Y108" runat="server" AutoPostBack="true" Text="JISY08KF712 7112" />
    <asp:CheckBox ID="CHK_Y109" runat="server" AutoPostBack="true" Text="JISY08K7 7112" />
    <asp:CheckBox ID="CHK_Y110" runat="server" AutoPostBack="true" Text="JISY08KF722 7211" />
    <asp:CheckBox ID="CHK_Y111" runat="server" AutoPostBack="true" Text="JISY08KF722 7211Z" />
    <asp:CheckBox ID="CHK_Y112" runat="server" AutoPostBack="true" Text="JISY08K7 7211" />
    <asp:CheckBox ID="CHK_Y113" runat="server" AutoPostBack="true" Text="JISY08KF722 7212" />
    <asp:CheckBox ID="CHK_Y114" runat="server" AutoPostBack="true" Text="JISY08KF722 7212Z" />
    <asp:CheckBox ID="CHK_Y115" runat="server" AutoPostBack="true" Text="JISY08K7 7212" />
    <asp:CheckBox ID="CHK_Y116" runat="server" AutoPostBack="true" Text="JISY08KF722 7221" />
    <asp:CheckBox ID="CHK_Y117" runat="server" AutoPostBack="true" Text="JISY08K7 7221" />
    <asp:CheckBox ID="CHK_Y118" runat="server" AutoPostBack="true" Text="JISY08KF722 7222" />
    <asp:CheckBox ID="CHK_Y119" runat="server" AutoPostBack="true" Text="JISY08K7 7222" />
    <asp:CheckBox ID="CHK_Y120" runat="server" AutoPostBack="true" Text="JISY08KF732 7311" />
    <asp:CheckBox ID="CHK_Y121" runat="server" AutoPostBack="true" Text="JISY08K7 7311" />
    <asp:CheckBox ID="CHK_Y122" runat="server" AutoPostBack="true" Text="JISY08KF732 7312" />
    <asp:CheckBox ID="CHK_Y123" runat="server" AutoPostBack="true" Text="JISY08K7 7312" />
    <asp:CheckBox ID="CHK_Y124" runat="server" AutoPostBack="true" Text="JISY08KF732 7321" />
    <asp:CheckBox ID="CHK_Y125" runat="server" AutoPostBack="true" Text="JISY08K7 7321" />
    <asp:CheckBox ID="CHK_Y126" runat="server" AutoPostBack="true" Text="JISY08KF732 7322" />
    <asp:CheckBox ID="CHK_Y127" runat="server" AutoPostBack="true" Text="JISY08K7 7322" />
    <asp:CheckBox ID="CHK_Y226" runat="server" AutoPostBack="true" Text="JISY08KF742 7417" />
    <asp:CheckBox ID="CHK_Y227" runat="server" AutoPostBack="true" Text="JISY08K7 7417" />
    <asp:CheckBox ID="CHK_Y228" runat="server" AutoPostBack="true" Text="JISY08KF742 7418" />
    <asp:CheckBox ID="CHK_Y229" runat="server" AutoPostBack="true" Text="JISY08K7 7418" />
    <asp:CheckBox ID="CHK_Y230" runat="server" AutoPostBack="true" Text="JISY08KF742 7419" />
    <asp:CheckBox ID="CHK_Y231" runat="server" AutoPostBack="true" Text="特定保健指導等実施者報告（情報提供）（被保険者）（継続提供者）" />
    <asp:CheckBox ID="CHK_Y249" runat="server" AutoPostBack="true" Text="JISY08KF742 741A" />
    <asp:CheckBox ID="CHK_Y250" runat="server" AutoPostBack="true" Text="JISY08K7 741A" />
    <asp:CheckBox ID="CHK_Y128" runat="server" AutoPostBack="true" Text="JISY08KF742 7411" />
    <asp:CheckBox ID="CHK_Y129" runat="server" AutoPostBack="true" Text="JISY08K7 7411" />
    <asp:CheckBox ID="CHK_Y130" runat="server" AutoPostBack="true" Text="JISY08KF742 7412" />
    <asp:CheckBox ID="CHK_Y131" runat="server" AutoPostBack="true" Text="JISY08K7 7412" />
    <asp:CheckBox ID="CHK_Y132" runat="server" AutoPostBack="true" Text="JISY07011 DIV3" />
    <asp:CheckBox ID="CHK_Y133" runat="server" AutoPostBack="true" Text="JISY07011 DIV4" />
    <asp:CheckBox ID="CHK_Y134" runat="server" AutoPostBack="true" Text="JISY07011 DIV5" />
    <asp:CheckBox ID="CHK_Y135" runat="server" AutoPostBack="true" Text="JISY1011 DIV0" />
    <asp:CheckBox ID="CHK_Y136" runat="server" AutoPostBack="true" Text="JISY1011 DIV1" />
    <asp:CheckBox ID="CHK_Y137" runat="server" AutoPostBack="true" Text="JISY08KF712 7113" />
    <asp:CheckBox ID="CHK_Y138" runat="server" AutoPostBack="true" Text="JISY08K7 7113" />
    <asp:CheckBox ID="CHK_Y139" runat="server" AutoPostBack="true" Text="JISY08KF722 7213" />
    <asp:CheckBox ID="CHK_Y140" runat="server" AutoPostBack="true" Text="JISY08KF722 7213Z" />
    <asp:CheckBox ID="CHK_Y141" runat="server" AutoPostBack="true" Text="JISY08K7 7213" />
    <asp:CheckBox ID="CHK_Y142" runat="server" AutoPostBack="true" Text="JISY08KF722 7223" />
    <asp:CheckBox ID="CHK_Y143" runat="server" AutoPostBack="true" Text="JISY08K7 7223" />
    <asp:CheckBox ID="CHK_Y144" runat="server" AutoPostBack="true" Text="JISY08KF732 7313" />
    <asp:CheckBox ID="CHK_Y145" runat="server" AutoPostBack="true" Text="JISY08K7 7313" />
    <asp:CheckBox ID="CHK_Y146" runat="server" AutoPostBack="true" Text="JISY08KF732 7323" />
    <asp:CheckBox ID="CHK_Y147" runat="server" AutoPostBack="true" Text="JISY08K7 7323" />
    <asp:CheckBox ID="CHK_Y148" runat="server" AutoPostBack="true" Text="JISY08KF742 7413" />
    <asp:CheckBox ID="CHK_Y149" runat="server" AutoPostBack="true" Text="JISY08K7 7413" />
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
    <asp:CheckBox ID="CHK_Y001" runat="server" AutoPostBack="true" Text="JISY041" />
    <asp:CheckBox ID="CHK_Y002" runat="server" AutoPostBack="true" Text="委託検診計画一覧表" />
    <asp:CheckBox ID="CHK_Y003" runat="server" AutoPostBack="true" Text="測定機関別年度集計票" />
    <asp:CheckBox ID="CHK_Y004" runat="server" AutoPostBack="true" Text="測定機関別年度集計除外項目・問診項目票" />
    <asp:CheckBox ID="CHK_Y005" runat="server" AutoPostBack="true" Text="測定機関別除外、問診受診者数票" />
    <asp:CheckBox ID="CHK_Y006" runat="server" AutoPostBack="true" Text="実施主体別年度集計票" />
    <asp:CheckBox ID="CHK_Y007" runat="server" AutoPostBack="true" Text="月別実施計画簿" />
    <asp:CheckBox ID="CHK_Y008" runat="server" AutoPostBack="true" Text="月別検診機関別実施一覧表" />
    <asp:CheckBox ID="CHK_Y009" runat="server" AutoPostBack="true" Text="月別検診機関別実施一覧表" />
    <asp:CheckBox ID="CHK_Y010" runat="server" AutoPostBack="true" Text="感染性胃腸炎集計結果報告  一覧表（個人別）" />
    <asp:CheckBox ID="CHK_Y011" runat="server" AutoPostBack="true" Text="食事、生活の状況から改善のねらいの多いもの" />
    <asp:CheckBox ID="CHK_Y012" runat="server" AutoPostBack="true" Text="保健指導実施グループの集計結果報告" />
    <asp:CheckBox ID="CHK_Y013" runat="server" AutoPostBack="true" Text="前年度保健指導を実施した被保険者一覧" />
    <asp:CheckBox ID="CHK_Y014" runat="server" AutoPostBack="true" Text="月別被保険者指導件数" />
    <asp:CheckBox ID="CHK_Y015" runat="server" AutoPostBack="true" Text="月別情報提供人員" />
    <asp:CheckBox ID="CHK_Y192" runat="server" AutoPostBack="true" Text="JISY08F122Z" />
    <asp:CheckBox ID="CHK_Y016" runat="server" AutoPostBack="true" Text="月別積極的支援実績票" />
    <asp:CheckBox ID="CHK_Y017" runat="server" AutoPostBack="true" Text="特定保健指導データチェック結果（ 一覧表 ）" />
    <asp:CheckBox ID="CHK_Y018" runat="server" AutoPostBack="true" Text="保健指導結果データ点検表" />
    <asp:CheckBox ID="CHK_Y019" runat="server" AutoPostBack="true" Text="委託契約による保健指導実績一覧表（被保険者あて）" />
    <asp:CheckBox ID="CHK_Y020" runat="server" AutoPostBack="true" Text="特定保健指導データチェック結果（ 一覧表 ）" />
    <asp:CheckBox ID="CHK_Y021" runat="server" AutoPostBack="true" Text="支払決定額一覧表" />
    <asp:CheckBox ID="CHK_Y022" runat="server" AutoPostBack="true" Text="保健指導問診結果データ一覧表" />
    <asp:CheckBox ID="CHK_Y023" runat="server" AutoPostBack="true" Text="特定保健指導対象者一覧表" />
    <asp:CheckBox ID="CHK_Y024" runat="server" AutoPostBack="true" Text="特定健康診査実施計画票（人間ドック）" />
    <asp:CheckBox ID="CHK_Y025" runat="server" AutoPostBack="true" Text="特定健康診査実施計画票（人間ドック）基本チェック項目数集計表" />
    <asp:CheckBox ID="CHK_Y026" runat="server" AutoPostBack="true" Text="血液一覧表" />
    <asp:CheckBox ID="CHK_Y027" runat="server" AutoPostBack="true" Text="胃腸一覧表" />
    <asp:CheckBox ID="CHK_Y028" runat="server" AutoPostBack="true" Text="特定健診診断結果総括表（来所分）" />
    <asp:CheckBox ID="CHK_Y193" runat="server" AutoPostBack="true" Text="JISY08KF712 7117" />
    <asp:CheckBox ID="CHK_Y194" runat="server" AutoPostBack="true" Text="JISY08K7 7117" />
    <asp:CheckBox ID="CHK_Y195" runat="server" AutoPostBack="true" Text="JISY08KF712 7118" />
    <asp:CheckBox ID="CHK_Y196" runat="server" AutoPostBack="true" Text="JISY08K7 7118" />
    <asp:CheckBox ID="CHK_Y197" runat="server" AutoPostBack="true" Text="JISY08KF712 7119" />
    <asp:CheckBox ID="CHK_Y150" runat="server" AutoPostBack="true" Text="JISY07011 DIV6" />
    <asp:CheckBox ID="CHK_Y151" runat="server" AutoPostBack="true" Text="JISY07011 DIV7" />
    <asp:CheckBox ID="CHK_Y152" runat="server" AutoPostBack="true" Text="JISY07011 DIV8" />
    <asp:CheckBox ID="CHK_Y153" runat="server" AutoPostBack="true" Text="JISY08KF712 7114" />
    <asp:CheckBox ID="CHK_Y154" runat="server" AutoPostBack="true" Text="JISY08K7 7114" />
    <asp:CheckBox ID="CHK_Y155" runat="server" AutoPostBack="true" Text="JISY08KF722 7214" />
    <asp:CheckBox ID="CHK_Y156" runat="server" AutoPostBack="true" Text="JISY08KF722 7214Z" />
    <asp:CheckBox ID="CHK_Y157" runat="server" AutoPostBack="true" Text="JISY08K7 7214" />
    <asp:CheckBox ID="CHK_Y158" runat="server" AutoPostBack="true" Text="JISY08KF722 7224" />
    <asp:CheckBox ID="CHK_Y159" runat="server" AutoPostBack="true" Text="JISY08K7 7224" />
    <asp:CheckBox ID="CHK_Y160" runat="server" AutoPostBack="true" Text="JISY08KF732 7314" />
    <asp:CheckBox ID="CHK_Y232" runat="server" AutoPostBack="true" Text="JISY07011 DIV9" />
    <asp:CheckBox ID="CHK_Y233" runat="server" AutoPostBack="true" Text="JISY07011 DIV10" />
    <asp:CheckBox ID="CHK_Y251" runat="server" AutoPostBack="true" Text="JISY07011 DIV12" />
    <asp:CheckBox ID="CHK_Y252" runat="server" AutoPostBack="true" Text="JISY07011 DIV13" />
    <asp:CheckBox ID="CHK_Y161" runat="server" AutoPostBack="true" Text="JISY08K7 7314" />
    <asp:CheckBox ID="CHK_Y162" runat="server" AutoPostBack="true" Text="JISY08KF732 7324" />
    <asp:CheckBox ID="CHK_Y163" runat="server" AutoPostBack="true" Text="JISY08K7 7324" />
    <asp:CheckBox ID="CHK_Y234" runat="server" AutoPostBack="true" Text="JISY07011 DIV11" />
    <asp:CheckBox ID="CHK_Y253" runat="server" AutoPostBack="true" Text="JISY07011 DIV14" />
    <asp:CheckBox ID="CHK_Y164" runat="server" AutoPostBack="true" Text="JISY08KF742 7414" />
    <asp:CheckBox ID="CHK_Y165" runat="server" AutoPostBack="true" Text="JISY08K7 7414" />
    <asp:CheckBox ID="CHK_Y166" runat="server" AutoPostBack="true" Text="JISY08KF712 7115" />
    <asp:CheckBox ID="CHK_Y167" runat="server" AutoPostBack="true" Text="JISY08K7 7115" />
    <asp:CheckBox ID="CHK_Y168" runat="server" AutoPostBack="true" Text="JISY08KF722 7215" />
    <asp:CheckBox ID="CHK_Y169" runat="server" AutoPostBack="true" Text="JISY08KF722 7215Z" />
    <asp:CheckBox ID="CHK_Y170" runat="server" AutoPostBack="true" Text="JISY08K7 7215" />
    <asp:CheckBox ID="CHK_Y171" runat="server" AutoPostBack="true" Text="JISY08KF722 7225" />
    <asp:CheckBox ID="CHK_Y172" runat="server" AutoPostBack="true" Text="JISY08K7 7225" />
    <asp:CheckBox ID="CHK_Y173" runat="server" AutoPostBack="true" Text="JISY08KF732 7315" />
    <asp:CheckBox ID="CHK_Y174" runat="server" AutoPostBack="true" Text="JISY08K7 7315" />
    <asp:CheckBox ID="CHK_Y175" runat="server" AutoPostBack="true" Text="JISY08KF732 7325" />
    <asp:CheckBox ID="CHK_Y176" runat="server" AutoPostBack="true" Text="JISY08K7 7325" />
    <asp:CheckBox ID="CHK_Y177" runat="server" AutoPostBack="true" Text="JISY08KF742 7415" />
    <asp:CheckBox ID="CHK_Y178" runat="server" AutoPostBack="true" Text="JISY08K7 7415" />
    <asp:CheckBox ID="CHK_Y235" runat="server" AutoPostBack="true" Text="JISY1011 DIV2" />
    <asp:CheckBox ID="CHK_Y179" runat="server" AutoPostBack="true" Text="JISY08K7 7116" />
    <asp:CheckBox ID="CHK_Y180" runat="server" AutoPostBack="true" Text="JISY08KF722 7216" />
    <asp:CheckBox ID="CHK_Y236" runat="server" AutoPostBack="true" Text="JISY1011 DIV3" />
    <asp:CheckBox ID="CHK_Y181" runat="server" AutoPostBack="true" Text="JISY08KF722 7216" />
    <asp:CheckBox ID="CHK_Y182" runat="server" AutoPostBack="true" Text="JISY08KF722 7216Z" />
    <asp:CheckBox ID="CHK_Y183" runat="server" AutoPostBack="true" Text="JISY08K7 7216" />
    <asp:CheckBox ID="CHK_Y184" runat="server" AutoPostBack="true" Text="JISY08KF722 7226" />
    <asp:CheckBox ID="CHK_Y237" runat="server" AutoPostBack="true" Text="JISY12 DIV1" />
    <asp:CheckBox ID="CHK_Y185" runat="server" AutoPostBack="true" Text="JISY08K7 7226" />
    <asp:CheckBox ID="CHK_Y186" runat="server" AutoPostBack="true" Text="JISY08KF732 7316" />
    <asp:CheckBox ID="CHK_Y187" runat="server" AutoPostBack="true" Text="JISY08K7 7316" />
    <asp:CheckBox ID="CHK_Y188" runat="server" AutoPostBack="true" Text="JISY08KF732 7326" />
    <asp:CheckBox ID="CHK_Y189" runat="server" AutoPostBack="true" Text="特定保健指導等実施者報告　情報提供(移行支援）(継続提供者)" />
    <asp:CheckBox ID="CHK_Y190" runat="server" AutoPostBack="true" Text="JISY08KF742 7416" />
    <asp:CheckBox ID="CHK_Y191" runat="server" AutoPostBack="true" Text="JISY08K7 7416" />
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
