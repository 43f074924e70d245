' Exports one year's and one prefecture's health-plan survey records to a CSV file in code page
' 932. A single SQL query joins three per-insurer form tables with an aggregation table that
' chooses which insurers take part, and returns the rows in year, prefecture and insurer order.
' Each row becomes one line of 167 comma-separated fields, built in a field order that differs
' from the SELECT list. The shared counter OUTCNT is reset and counts the written lines.
' Afterwards the Finally block either deletes a file that received no lines or adds the count to
' CHKCNT. The method returns True on success and otherwise raises an exception whose message
' starts with its name.
Option Explicit On

Imports System.Data.OleDb
Imports System.Text
Imports System.IO
Imports System.Web.UI.WebControls
Imports System.Math

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' 基本４続紙出力
    ''' </summary>
    ''' <param name="pPATH">出力PATH</param>
    ''' <param name="pﾈﾝﾄﾞ">対象年度</param>
    ''' <param name="pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ">都道府県番号</param>
    Public Function 基FD021F4続国(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        ' Holds the reader returned by DBC.ExecuteSql2. It starts as Nothing so the Finally block
        ' can tell whether the query ever produced a reader before it disposes one.
        Dim cmd As System.Data.Odbc.OdbcDataReader = Nothing
        ' The query text is built by concatenation into a single statement that runs once per
        ' call.
        Dim SQL As String = ""
        ' The writer for the output file is created before the Try. If pPATH cannot be opened,
        ' that exception leaves the method directly, without the method-name prefix added in the
        ' Catch and without running the Finally cleanup.
        Dim wSS As System.IO.StreamWriter
        ' Holds one CSV line at a time. It is cleared at the start of each row and grows by
        ' appending "," plus a value, so the first field has no leading comma.
        Dim wCSV As String = ""
        ' Kept only so the encoding can be passed to the writer's constructor.
        Dim wENC As System.Text.Encoding
        ' True while wSS is open. The Finally block closes the writer only while this is still
        ' True, so the normal close and the cleanup close never both run.
        Dim writeFlg As Boolean = False

        ' Every column gets an alias made of its table prefix plus its name (tb1_, tb2_, tb3_),
        ' and the loop reads values by those aliases. The order of this column list therefore does
        ' not have to match the CSV field order, and it differs from it.
        SQL = "select "
        ' The three key columns are selected from tb1 only; the join conditions below make tb2 and
        ' tb3 carry the same key values for each row.
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        ' The tb1 columns come in four blocks of eleven, told apart by the last two digits 01 to
        ' 04. Each block is a name column H010xx followed by the ten plan items H091xx to H100xx.
        SQL = SQL & ",tb1.H01001 As tb1_H01001" 'H01001保険者名_基本
        SQL = SQL & ",tb1.H09101 As tb1_H09101" 'H09101保健事業計画_基本_①データヘルス計画中間年度(策定時)
        SQL = SQL & ",tb1.H09201 As tb1_H09201" 'H09201保健事業計画_基本_②第2期データヘルス計画中間年度(見直し後)
        SQL = SQL & ",tb1.H09301 As tb1_H09301" 'H09301保健事業計画_基本_③特定健康診査等実施計画期間中の最終年度
        SQL = SQL & ",tb1.H09401 As tb1_H09401" 'H09401保健事業計画_基本_④特定健康診査等実施計画期間_翌年度
        SQL = SQL & ",tb1.H09501 As tb1_H09501" 'H09501保健事業計画_基本_⑤第3期データヘルス計画期間中の最終年度(見直し後)
        SQL = SQL & ",tb1.H09601 As tb1_H09601" 'H09601保健事業計画_基本_⑥次期データヘルス計画初年度
        SQL = SQL & ",tb1.H09701 As tb1_H09701" 'H09701保健事業計画_基本_⑦次次期データヘルス計画初年度
        SQL = SQL & ",tb1.H09801 As tb1_H09801" 'H09801保健事業計画_基本_⑧データヘルス計画_最終年度
        SQL = SQL & ",tb1.H09901 As tb1_H09901" 'H09901保健事業計画_基本_保健事業計画作成状況_⑨次期データヘルス計画策定状況
        SQL = SQL & ",tb1.H10001 As tb1_H10001" 'H10001保健事業計画_基本_保健事業（データヘルス計画）モナバル化の有無
        ' This is the second tb1 block (suffix 02), with the same eleven-column layout as the
        ' first.
        SQL = SQL & ",tb1.H01002 As tb1_H01002" 'H01002保険者名_個別
        SQL = SQL & ",tb1.H09102 As tb1_H09102" 'H09102保健事業計画_個別_①データヘルス計画中間年度(策定時)
        SQL = SQL & ",tb1.H09202 As tb1_H09202" 'H09202保健事業計画_個別_②第2期データヘルス計画中間年度(見直し後)
        SQL = SQL & ",tb1.H09302 As tb1_H09302" 'H09302保健事業計画_個別_③特定健康診査等実施計画期間中の最終年度
        SQL = SQL & ",tb1.H09402 As tb1_H09402" 'H09402保健事業計画_個別_④特定健康診査等実施計画期間_翌年度
        SQL = SQL & ",tb1.H09502 As tb1_H09502" 'H09502保健事業計画_個別_⑤第3期データヘルス計画期間中の最終年度(見直し後)
        SQL = SQL & ",tb1.H09602 As tb1_H09602" 'H09602保健事業計画_個別_⑥次期データヘルス計画初年度
        SQL = SQL & ",tb1.H09702 As tb1_H09702" 'H09702保健事業計画_個別_⑦次次期データヘルス計画初年度
        SQL = SQL & ",tb1.H09802 As tb1_H09802" 'H09802保健事業計画_個別_⑧データヘルス計画_最終年度
        SQL = SQL & ",tb1.H09902 As tb1_H09902" 'H09902保健事業計画_個別_保健事業計画作成状況_⑨次期データヘルス計画策定状況
        SQL = SQL & ",tb1.H10002 As tb1_H10002" 'H10002保健事業計画_基本_保健事業（データヘルス計画）モナバル化の有無
        ' This is the third tb1 block (suffix 03), with the same layout.
        SQL = SQL & ",tb1.H01003 As tb1_H01003" 'H01003保険者名_国保
        SQL = SQL & ",tb1.H09103 As tb1_H09103" 'H09103保健事業計画_国保_①データヘルス計画中間年度(策定時)
        SQL = SQL & ",tb1.H09203 As tb1_H09203" 'H09203保健事業計画_国保_②第2期データヘルス計画中間年度(見直し後)
        SQL = SQL & ",tb1.H09303 As tb1_H09303" 'H09303保健事業計画_国保_③特定健康診査等実施計画期間中の最終年度
        SQL = SQL & ",tb1.H09403 As tb1_H09403" 'H09403保健事業計画_国保_④特定健康診査等実施計画期間_翌年度
        SQL = SQL & ",tb1.H09503 As tb1_H09503" 'H09503保健事業計画_国保_⑤第3期データヘルス計画期間中の最終年度(見直し後)
        SQL = SQL & ",tb1.H09603 As tb1_H09603" 'H09603保健事業計画_国保_⑥次期データヘルス計画初年度
        SQL = SQL & ",tb1.H09703 As tb1_H09703" 'H09703保健事業計画_国保_⑦次次期データヘルス計画初年度
        SQL = SQL & ",tb1.H09803 As tb1_H09803" 'H09803保健事業計画_国保_⑧データヘルス計画_最終年度
        SQL = SQL & ",tb1.H09903 As tb1_H09903" 'H09903保健事業計画_国保_保健事業計画作成状況_⑨次期データヘルス計画策定状況
        SQL = SQL & ",tb1.H10003 As tb1_H10003" 'H10003保健事業計画_基本_保健事業（データヘルス計画）モナバル化の有無
        ' This is the fourth tb1 block (suffix 04), with the same layout.
        SQL = SQL & ",tb1.H01004 As tb1_H01004" 'H01004保険者名_後国
        SQL = SQL & ",tb1.H09104 As tb1_H09104" 'H09104保健事業計画_後国_①データヘルス計画中間年度(策定時)
        SQL = SQL & ",tb1.H09204 As tb1_H09204" 'H09204保健事業計画_後国_②第2期データヘルス計画中間年度(見直し後)
        SQL = SQL & ",tb1.H09304 As tb1_H09304" 'H09304保健事業計画_後国_③特定健康診査等実施計画期間中の最終年度
        SQL = SQL & ",tb1.H09404 As tb1_H09404" 'H09404保健事業計画_後国_④特定健康診査等実施計画期間_翌年度
        SQL = SQL & ",tb1.H09504 As tb1_H09504" 'H09504保健事業計画_後国_⑤第3期データヘルス計画期間中の最終年度(見直し後)
        SQL = SQL & ",tb1.H09604 As tb1_H09604" 'H09604保健事業計画_後国_⑥次期データヘルス計画初年度
        SQL = SQL & ",tb1.H09704 As tb1_H09704" 'H09704保健事業計画_後国_⑦次次期データヘルス計画初年度
        SQL = SQL & ",tb1.H09804 As tb1_H09804" 'H09804保健事業計画_後国_⑧データヘルス計画_最終年度
        SQL = SQL & ",tb1.H09904 As tb1_H09904" 'H09904保健事業計画_後国_保健事業計画作成状況_⑨次期データヘルス計画策定状況
        SQL = SQL & ",tb1.H10004 As tb1_H10004" 'H10004保健事業計画_後国_保健事業（データヘルス計画）モナバル化の有無
        ' These are ten tb1 input-check columns, one per plan item H091 to H100, with the suffix
        ' replaced by I. The CSV writes them near the end of each line, not inside the blocks.
        SQL = SQL & ",tb1.H091I As tb1_H091I" 'H091I保健事業計画_データヘルス計画（見直し後）の策定状況入力チェック
        SQL = SQL & ",tb1.H092I As tb1_H092I" 'H092I保健事業計画_データヘルス計画（見直し後）の策定状況入力チェック
        SQL = SQL & ",tb1.H093I As tb1_H093I" 'H093I保健事業計画_データヘルス計画（見直し後）の策定状況入力チェック
        SQL = SQL & ",tb1.H094I As tb1_H094I" 'H094I保健事業計画_データヘルス計画（見直し後）の策定状況入力チェック
        SQL = SQL & ",tb1.H095I As tb1_H095I" 'H095I保健事業計画_データヘルス計画（見直し後）の策定状況入力チェック
        SQL = SQL & ",tb1.H096I As tb1_H096I" 'H096I保健事業計画_データヘルス計画（見直し後）の策定状況入力チェック
        SQL = SQL & ",tb1.H097I As tb1_H097I" 'H097I保健事業計画_データヘルス計画（見直し後）の策定状況入力チェック
        SQL = SQL & ",tb1.H098I As tb1_H098I" 'H098I保健事業計画_データヘルス計画（見直し後）の策定状況入力チェック
        SQL = SQL & ",tb1.H099I As tb1_H099I" 'H099I保健事業計画_データヘルス計画（見直し後）の策定状況入力チェック
        SQL = SQL & ",tb1.H100I As tb1_H100I" 'H100I保健事業計画_データヘルス計画（見直し後）の策定状況入力チェック
        ' The tb2 columns repeat sixteen items (H112, H115, H118, H131 to H140, H152, H155, H158)
        ' for each suffix 01 to 04, giving four blocks of sixteen.
        SQL = SQL & ",tb2.H11201 As tb2_H11201" 'H11201保健事業計画_データヘルス計画(見直し後）の策定状況_国保_①データヘルス計画中間年度(見直し後)_計画策定
        SQL = SQL & ",tb2.H11501 As tb2_H11501" 'H11501保健事業計画_データヘルス計画(見直し後）の策定状況_国保_②第2期データヘルス計画中間年度(見直し後)_計画策定
        SQL = SQL & ",tb2.H11801 As tb2_H11801" 'H11801保健事業計画_データヘルス計画(見直し後）の策定状況_国保_③第3期データヘルス計画中間年度(見直し後)_計画策定
        SQL = SQL & ",tb2.H13101 As tb2_H13101" 'H13101保健事業計画_データヘルス計画(見直し後）の策定状況_国保_①データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13201 As tb2_H13201" 'H13201保健事業計画_データヘルス計画(見直し後）の策定状況_国保_②第2期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13301 As tb2_H13301" 'H13301保健事業計画_データヘルス計画(見直し後）の策定状況_国保_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13401 As tb2_H13401" 'H13401保健事業計画_データヘルス計画(見直し後）の策定状況_国保_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13501 As tb2_H13501" 'H13501保健事業計画_データヘルス計画(見直し後）の策定状況_国保_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13601 As tb2_H13601" 'H13601保健事業計画_データヘルス計画(見直し後）の策定状況_国保_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13701 As tb2_H13701" 'H13701保健事業計画_データヘルス計画(見直し後）の策定状況_国保_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13801 As tb2_H13801" 'H13801保健事業計画_データヘルス計画(見直し後）の策定状況_国保_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13901 As tb2_H13901" 'H13901保健事業計画_データヘルス計画(見直し後）の策定状況_国保_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H14001 As tb2_H14001" 'H14001保健事業計画_データヘルス計画(見直し後）の策定状況_国保_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H15201 As tb2_H15201" 'H15201保健事業計画_データヘルス計画(見直し後）の策定状況_国保_④特定健康診査等実施計画期間中の最終年度_当該年度の実績_基本的事項に整合
        SQL = SQL & ",tb2.H15501 As tb2_H15501" 'H15501保健事業計画_データヘルス計画(見直し後）の策定状況_国保_⑤第3期データヘルス計画期間中の最終年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H15801 As tb2_H15801" 'H15801保健事業計画_データヘルス計画(見直し後）の策定状況_国保_⑥次期データヘルス計画初年度_基本的事項に整合
        SQL = SQL & ",tb2.H11202 As tb2_H11202" 'H11202保健事業計画_データヘルス計画(見直し後）の策定状況_後国_①データヘルス計画中間年度(見直し後)_計画策定
        SQL = SQL & ",tb2.H11502 As tb2_H11502" 'H11502保健事業計画_データヘルス計画(見直し後）の策定状況_後国_②第2期データヘルス計画中間年度(見直し後)_計画策定
        SQL = SQL & ",tb2.H11802 As tb2_H11802" 'H11802保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_計画策定
        SQL = SQL & ",tb2.H13102 As tb2_H13102" 'H13102保健事業計画_データヘルス計画(見直し後）の策定状況_後国_①データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13202 As tb2_H13202" 'H13202保健事業計画_データヘルス計画(見直し後）の策定状況_後国_②第2期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13302 As tb2_H13302" 'H13302保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13402 As tb2_H13402" 'H13402保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13502 As tb2_H13502" 'H13502保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13602 As tb2_H13602" 'H13602保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13702 As tb2_H13702" 'H13702保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13802 As tb2_H13802" 'H13802保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13902 As tb2_H13902" 'H13902保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H14002 As tb2_H14002" 'H14002保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H15202 As tb2_H15202" 'H15202保健事業計画_データヘルス計画(見直し後）の策定状況_後国_④特定健康診査等実施計画期間中の最終年度_当該年度の実績_基本的事項に整合
        SQL = SQL & ",tb2.H15502 As tb2_H15502" 'H15502保健事業計画_データヘルス計画(見直し後）の策定状況_後国_⑤第3期データヘルス計画期間中の最終年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H15802 As tb2_H15802" 'H15802保健事業計画_データヘルス計画(見直し後）の策定状況_後国_⑥次期データヘルス計画初年度_基本的事項に整合
        SQL = SQL & ",tb2.H11203 As tb2_H11203" 'H11203保健事業計画_データヘルス計画(見直し後）の策定状況_後国_①データヘルス計画中間年度(見直し後)_計画策定
        SQL = SQL & ",tb2.H11503 As tb2_H11503" 'H11503保健事業計画_データヘルス計画(見直し後）の策定状況_後国_②第2期データヘルス計画中間年度(見直し後)_計画策定
        SQL = SQL & ",tb2.H11803 As tb2_H11803" 'H11803保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_計画策定
        SQL = SQL & ",tb2.H13103 As tb2_H13103" 'H13103保健事業計画_データヘルス計画(見直し後）の策定状況_後国_①データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13203 As tb2_H13203" 'H13203保健事業計画_データヘルス計画(見直し後）の策定状況_後国_②第2期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13303 As tb2_H13303" 'H13303保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13403 As tb2_H13403" 'H13403保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13503 As tb2_H13503" 'H13503保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13603 As tb2_H13603" 'H13603保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13703 As tb2_H13703" 'H13703保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13803 As tb2_H13803" 'H13803保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13903 As tb2_H13903" 'H13903保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H14003 As tb2_H14003" 'H14003保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H15203 As tb2_H15203" 'H15203保健事業計画_データヘルス計画(見直し後）の策定状況_後国_④特定健康診査等実施計画期間中の最終年度_当該年度の実績_基本的事項に整合
        SQL = SQL & ",tb2.H15503 As tb2_H15503" 'H15503保健事業計画_データヘルス計画(見直し後）の策定状況_後国_⑤第3期データヘルス計画期間中の最終年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H15803 As tb2_H15803" 'H15803保健事業計画_データヘルス計画(見直し後）の策定状況_後国_⑥次期データヘルス計画初年度_基本的事項に整合
        SQL = SQL & ",tb2.H11204 As tb2_H11204" 'H11204保健事業計画_データヘルス計画(見直し後）の策定状況_後国_①データヘルス計画中間年度(見直し後)_計画策定
        SQL = SQL & ",tb2.H11504 As tb2_H11504" 'H11504保健事業計画_データヘルス計画(見直し後）の策定状況_後国_②第2期データヘルス計画中間年度(見直し後)_計画策定
        SQL = SQL & ",tb2.H11804 As tb2_H11804" 'H11804保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_計画策定
        SQL = SQL & ",tb2.H13104 As tb2_H13104" 'H13104保健事業計画_データヘルス計画(見直し後）の策定状況_後国_①データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13204 As tb2_H13204" 'H13204保健事業計画_データヘルス計画(見直し後）の策定状況_後国_②第2期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13304 As tb2_H13304" 'H13304保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13404 As tb2_H13404" 'H13404保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13504 As tb2_H13504" 'H13504保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13604 As tb2_H13604" 'H13604保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13704 As tb2_H13704" 'H13704保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13804 As tb2_H13804" 'H13804保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H13904 As tb2_H13904" 'H13904保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H14004 As tb2_H14004" 'H14004保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H15204 As tb2_H15204" 'H15204保健事業計画_データヘルス計画(見直し後）の策定状況_後国_④特定健康診査等実施計画期間中の最終年度_当該年度の実績_基本的事項に整合
        SQL = SQL & ",tb2.H15504 As tb2_H15504" 'H15504保健事業計画_データヘルス計画(見直し後）の策定状況_後国_⑤第3期データヘルス計画期間中の最終年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb2.H15804 As tb2_H15804" 'H15804保健事業計画_データヘルス計画(見直し後）の策定状況_後国_⑥次期データヘルス計画初年度_基本的事項に整合
        ' These are sixteen tb2 input-check columns, one per tb2 item number, with no suffix.
        SQL = SQL & ",tb2.H112I As tb2_H112I" 'H112I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
        SQL = SQL & ",tb2.H115I As tb2_H115I" 'H115I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
        SQL = SQL & ",tb2.H118I As tb2_H118I" 'H118I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
        SQL = SQL & ",tb2.H131I As tb2_H131I" 'H131I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
        SQL = SQL & ",tb2.H132I As tb2_H132I" 'H132I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
        SQL = SQL & ",tb2.H133I As tb2_H133I" 'H133I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
        SQL = SQL & ",tb2.H134I As tb2_H134I" 'H134I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
        SQL = SQL & ",tb2.H135I As tb2_H135I" 'H135I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
        SQL = SQL & ",tb2.H136I As tb2_H136I" 'H136I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
        SQL = SQL & ",tb2.H137I As tb2_H137I" 'H137I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
        SQL = SQL & ",tb2.H138I As tb2_H138I" 'H138I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
        SQL = SQL & ",tb2.H139I As tb2_H139I" 'H139I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
        SQL = SQL & ",tb2.H140I As tb2_H140I" 'H140I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
        SQL = SQL & ",tb2.H152I As tb2_H152I" 'H152I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
        SQL = SQL & ",tb2.H155I As tb2_H155I" 'H155I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
        SQL = SQL & ",tb2.H158I As tb2_H158I" 'H158I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
        ' The tb3 columns repeat six items (H172, H175, H178, H192, H195, H198) for suffixes 01 to
        ' 04. In the CSV, the first three and the last three of each block are written in
        ' different places.
        SQL = SQL & ",tb3.H17201 As tb3_H17201" 'H17201保健事業計画_外部委託リスクの有無_国保_①データヘルス計画中間年度(見直し後)_計画策定_基本的事項に整合
        SQL = SQL & ",tb3.H17501 As tb3_H17501" 'H17501保健事業計画_外部委託リスクの有無_国保_②第2期データヘルス計画中間年度(見直し後)_計画策定_基本的事項に整合
        SQL = SQL & ",tb3.H17801 As tb3_H17801" 'H17801保健事業計画_外部委託リスクの有無_国保_③第3期データヘルス計画中間年度(見直し後)_計画策定_基本的事項に整合
        SQL = SQL & ",tb3.H19201 As tb3_H19201" 'H19201保健事業計画_外部委託リスクの有無_国保_④特定健康診査等実施計画期間中の最終年度_当該年度の実績_基本的事項に整合
        SQL = SQL & ",tb3.H19501 As tb3_H19501" 'H19501保健事業計画_外部委託リスクの有無_国保_⑤第3期データヘルス計画期間中の最終年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb3.H19801 As tb3_H19801" 'H19801保健事業計画_外部委託リスクの有無_国保_⑥次期データヘルス計画初年度_基本的事項に整合
        SQL = SQL & ",tb3.H17202 As tb3_H17202" 'H17202保健事業計画_外部委託リスクの有無_後国_①データヘルス計画中間年度(見直し後)_計画策定_基本的事項に整合
        SQL = SQL & ",tb3.H17502 As tb3_H17502" 'H17502保健事業計画_外部委託リスクの有無_後国_②第2期データヘルス計画中間年度(見直し後)_計画策定_基本的事項に整合
        SQL = SQL & ",tb3.H17802 As tb3_H17802" 'H17802保健事業計画_外部委託リスクの有無_後国_③第3期データヘルス計画中間年度(見直し後)_計画策定_基本的事項に整合
        SQL = SQL & ",tb3.H19202 As tb3_H19202" 'H19202保健事業計画_外部委託リスクの有無_後国_④特定健康診査等実施計画期間中の最終年度_当該年度の実績_基本的事項に整合
        SQL = SQL & ",tb3.H19502 As tb3_H19502" 'H19502保健事業計画_外部委託リスクの有無_後国_⑤第3期データヘルス計画期間中の最終年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb3.H19802 As tb3_H19802" 'H19802保健事業計画_外部委託リスクの有無_後国_⑥次期データヘルス計画初年度_基本的事項に整合
        SQL = SQL & ",tb3.H17203 As tb3_H17203" 'H17203保健事業計画_外部委託リスクの有無_後国_①データヘルス計画中間年度(見直し後)_計画策定_基本的事項に整合
        SQL = SQL & ",tb3.H17503 As tb3_H17503" 'H17503保健事業計画_外部委託リスクの有無_後国_②第2期データヘルス計画中間年度(見直し後)_計画策定_基本的事項に整合
        SQL = SQL & ",tb3.H17803 As tb3_H17803" 'H17803保健事業計画_外部委託リスクの有無_後国_③第3期データヘルス計画中間年度(見直し後)_計画策定_基本的事項に整合
        SQL = SQL & ",tb3.H19203 As tb3_H19203" 'H19203保健事業計画_外部委託リスクの有無_後国_④特定健康診査等実施計画期間中の最終年度_当該年度の実績_基本的事項に整合
        SQL = SQL & ",tb3.H19503 As tb3_H19503" 'H19503保健事業計画_外部委託リスクの有無_後国_⑤第3期データヘルス計画期間中の最終年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb3.H19803 As tb3_H19803" 'H19803保健事業計画_外部委託リスクの有無_後国_⑥次期データヘルス計画初年度_基本的事項に整合
        SQL = SQL & ",tb3.H17204 As tb3_H17204" 'H17204保健事業計画_外部委託リスクの有無_後国_①データヘルス計画中間年度(見直し後)_計画策定_基本的事項に整合
        SQL = SQL & ",tb3.H17504 As tb3_H17504" 'H17504保健事業計画_外部委託リスクの有無_後国_②第2期データヘルス計画中間年度(見直し後)_計画策定_基本的事項に整合
        SQL = SQL & ",tb3.H17804 As tb3_H17804" 'H17804保健事業計画_外部委託リスクの有無_後国_③第3期データヘルス計画中間年度(見直し後)_計画策定_基本的事項に整合
        SQL = SQL & ",tb3.H19204 As tb3_H19204" 'H19204保健事業計画_外部委託リスクの有無_後国_④特定健康診査等実施計画期間中の最終年度_当該年度の実績_基本的事項に整合
        SQL = SQL & ",tb3.H19504 As tb3_H19504" 'H19504保健事業計画_外部委託リスクの有無_後国_⑤第3期データヘルス計画期間中の最終年度(見直し後)_基本的事項に整合
        SQL = SQL & ",tb3.H19804 As tb3_H19804" 'H19804保健事業計画_外部委託リスクの有無_後国_⑥次期データヘルス計画初年度_基本的事項に整合
        ' These are six tb3 input-check columns, one per tb3 item number.
        SQL = SQL & ",tb3.H172I As tb3_H172I" 'H172I保健事業計画_外部委託リスクの有無入力チェック
        SQL = SQL & ",tb3.H175I As tb3_H175I" 'H175I保健事業計画_外部委託リスクの有無入力チェック
        SQL = SQL & ",tb3.H178I As tb3_H178I" 'H178I保健事業計画_外部委託リスクの有無入力チェック
        SQL = SQL & ",tb3.H192I As tb3_H192I" 'H192I保健事業計画_外部委託リスクの有無入力チェック
        SQL = SQL & ",tb3.H195I As tb3_H195I" 'H195I保健事業計画_外部委託リスクの有無入力チェック
        SQL = SQL & ",tb3.H198I As tb3_H198I" 'H198I保健事業計画_外部委託リスクの有無入力チェック
        ' tb1 is the driving table; its key columns feed the WHERE and ORDER BY clauses.
        SQL = SQL & " from"
        SQL = SQL & " 様式21HF4N As tb1 "
        ' This is an inner join on all three keys, so an insurer that has a tb1 row but no tb2 row
        ' for the same year and prefecture is left out of the output entirely.
        SQL = SQL & " inner join 様式21HF42N As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        ' The same rule applies to tb3: a line is produced only when all three form tables hold a
        ' row for the insurer.
        SQL = SQL & " inner join 様式21HF43N As tb3 On tb1.年度 = tb3.年度 And tb1.都道府県番号 = tb3.都道府県番号 And tb1.保険者番号 = tb3.保険者番号"
        ' The aggregation table is matched on year (NENDO) and insurer number (HCD) only, not on
        ' prefecture. If it holds more than one row for a year and insurer that passes the filters
        ' below, the join yields one output line per such row.
        SQL = SQL & " inner join 県集計保険者 As tb4 On tb1.年度 = tb4.NENDO And tb1.保険者番号 = tb4.HCD"
        ' Only tb4 rows with DIV 'K' and 集計SEL01 equal to 1 select insurers. The year is embedded
        ' as a quoted string with each single quote doubled, so a value ab'c becomes 'ab''c'. The
        ' prefecture goes through Val, so only a number reaches the SQL text: "13" gives 13, "13a"
        ' also gives 13, and non-numeric text gives 0. Rows with insurer number 0 are excluded.
        SQL = SQL & " " _
                & " where " _
                & " tb4.DIV='K'" _
                & "   and " _
                & "  tb4.集計SEL01=1" _
                & "   and " _
                & "  tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" _
                & "   and " _
                & "  tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "" _
                & "   and " _
                & "  tb1.保険者番号<>0 "

        ' Rows are sorted by the three keys. Because the WHERE clause fixes the year and the
        ' prefecture, the current insurer number is what actually decides the line order.
        SQL = SQL & " ORDER BY" _
                & " tb1.年度 ASC" _
                & " , tb1.都道府県番号 ASC" _
                & " , tb1.保険者番号 ASC "

        基FD021F4続国 = False

        ' The code-page encoding is obtained once per call and handed to the writer. Every
        ' character of every line, including the quoted insurer names, is encoded with it when
        ' written.
        wENC = System.Text.Encoding.GetEncoding(932)            'Shift JIS

        'ファイルオープン
        wSS = New System.IO.StreamWriter(pPATH, False, wENC)    '同一ファイル存在ならば上書き
        ' The flag is set right after the writer is created, before anything in the Try can fail,
        ' so the cleanup knows the file is open.
        writeFlg = True

        ' Everything from running the query to the normal close sits inside this Try. Any failure
        ' is then reported with the method name, and the Finally block closes the writer, disposes
        ' the reader and decides whether the file is kept.
        Try
            ' OUTCNT is a counter shared across the class and is reset here on every call. The
            ' Finally block uses it to choose between deleting the file and adding to CHKCNT; if
            ' ExecuteSql2 fails, the count is still 0, so the newly created file is removed.
            OUTCNT = 0
            ' Runs the assembled query and keeps the reader in cmd. The Finally block disposes it
            ' whether or not the loop completes.
            cmd = DBC.ExecuteSql2(SQL)

            ' With no matching rows the loop is skipped and the file is closed empty with OUTCNT
            ' still 0. The method still returns True after the Finally block deletes the file, so
            ' a True result does not by itself mean the file exists.
            If (cmd.HasRows) Then
                ' Makes one pass per joined row in ORDER BY order; each completed pass writes one
                ' line.
                Do While (cmd.Read)

                    'OUT項目セット
                    Dim dYYYY As Date = pﾈﾝﾄﾞ
                    ' Looks up OLDHCD in 保険者マスタ for the current insurer. The condition is built as
                    ' "HCD=" followed by the insurer number exactly as the reader returns it.
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & cmd("tb1_保険者番号"))
                    ' A stored 0 is treated like an absent old code, so the current number is used
                    ' instead.
                    If wOLDHCD = "0" Then wOLDHCD = ""
                    ' When an old code exists, it replaces the current insurer number in the
                    ' output, while the SQL still selects and sorts by the current number. For
                    ' example, current 12 with old code 5 writes 005, and current 12 with old code
                    ' "0" writes 012. Output insurer numbers are therefore not guaranteed to
                    ' ascend down the file.
                    Dim wHCD As String = If(wOLDHCD <> "", wOLDHCD, cmd("tb1_保険者番号"))

                    ' Cleared so each row starts a new line.
                    wCSV = ""
                    ' The year parameter, already converted to a Date, is formatted with "yy",
                    ' passed through Val and reformatted with "00". A Date in year 2005 gives
                    ' "05", Val gives 5, and "00" restores "05". A year string the Date conversion
                    ' cannot read throws inside the Try and is reported through the Catch.
                    wCSV = wCSV & Val(dYYYY.ToString("yy")).ToString("00")                      '年度
                    ' The prefecture from the row is padded to two digits, so 1 becomes 01 and 13
                    ' stays 13.
                    wCSV = wCSV & "," & Val(cmd("tb1_都道府県番号")).ToString("00")             '都道府県番号
                    ' The insurer number is padded to at least three digits: 7 becomes 007, and
                    ' 1234 stays 1234 because the format pads but never truncates. Through Val, an
                    ' old code with no leading digits would be written as 000.
                    wCSV = wCSV & "," & Val(wHCD).ToString("000")                       '保険者番号
                    ' The four name fields are the only quoted fields. A non-empty name is wrapped
                    ' in double quotes with each inner double quote doubled, so A"B is written as
                    ' "A""B", and commas inside a name do not split the field. An empty name
                    ' leaves the field empty.
                    wCSV = wCSV & "," & If(cmd("tb1_H01001") <> "", """" & cmd("tb1_H01001").ToString().Replace("""", """""") & """", "")     'H01001保険者名_基本
                    ' Each numeric field passes through Val and is appended in its default text
                    ' form. A value 3 gives 3, 2.5 gives 2.5, and empty or non-numeric text gives
                    ' 0.
                    wCSV = wCSV & "," & Val(cmd("tb1_H09101"))                                  'H09101保健事業計画_基本_①データヘルス計画中間年度(策定時)
                    wCSV = wCSV & "," & Val(cmd("tb1_H09201"))                                  'H09201保健事業計画_基本_②第2期データヘルス計画中間年度(見直し後)
                    wCSV = wCSV & "," & Val(cmd("tb1_H09301"))                                  'H09301保健事業計画_基本_③特定健康診査等実施計画期間中の最終年度
                    wCSV = wCSV & "," & Val(cmd("tb1_H09401"))                                  'H09401保健事業計画_基本_④特定健康診査等実施計画期間_翌年度
                    wCSV = wCSV & "," & Val(cmd("tb1_H09501"))                                  'H09501保健事業計画_基本_⑤第3期データヘルス計画期間中の最終年度(見直し後)
                    wCSV = wCSV & "," & Val(cmd("tb1_H09601"))                                  'H09601保健事業計画_基本_⑥次期データヘルス計画初年度
                    wCSV = wCSV & "," & Val(cmd("tb1_H09701"))                                  'H09701保健事業計画_基本_⑦次次期データヘルス計画初年度
                    wCSV = wCSV & "," & Val(cmd("tb1_H09801"))                                  'H09801保健事業計画_基本_⑧データヘルス計画_最終年度
                    wCSV = wCSV & "," & Val(cmd("tb1_H09901"))                                  'H09901保健事業計画_基本_保健事業計画作成状況_⑨次期データヘルス計画策定状況
                    wCSV = wCSV & "," & Val(cmd("tb1_H10001"))                                  'H10001保健事業計画_基本_保健事業（データヘルス計画）モナバル化の有無
                    ' After the ten tb1 items, each block carries three tb2 items (H112, H115,
                    ' H118), three tb3 items (H172, H175, H178), ten tb2 items H131 to H140, three
                    ' tb2 items (H152, H155, H158) and three tb3 items (H192, H195, H198). The tb2
                    ' and tb3 suffix always matches that of the tb1 block it follows. With the
                    ' name, that makes 33 fields per block.
                    wCSV = wCSV & "," & Val(cmd("tb2_H11201"))                                  'H11201保健事業計画_データヘルス計画(見直し後）の策定状況_国保_①データヘルス計画中間年度(見直し後)_計画策定
                    wCSV = wCSV & "," & Val(cmd("tb2_H11501"))                                  'H11501保健事業計画_データヘルス計画(見直し後）の策定状況_国保_②第2期データヘルス計画中間年度(見直し後)_計画策定
                    wCSV = wCSV & "," & Val(cmd("tb2_H11801"))                                  'H11801保健事業計画_データヘルス計画(見直し後）の策定状況_国保_③第3期データヘルス計画中間年度(見直し後)_計画策定
                    ' Here the tb3 values are interleaved with tb2, unlike the SELECT list where
                    ' all tb3 columns come last. Reading by alias is what allows this order.
                    wCSV = wCSV & "," & Val(cmd("tb3_H17201"))                                  'H17201保健事業計画_外部委託リスクの有無_国保_①データヘルス計画中間年度(見直し後)_計画策定_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb3_H17501"))                                  'H17501保健事業計画_外部委託リスクの有無_国保_②第2期データヘルス計画中間年度(見直し後)_計画策定_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb3_H17801"))                                  'H17801保健事業計画_外部委託リスクの有無_国保_③第3期データヘルス計画中間年度(見直し後)_計画策定_基本的事項に整合
                    ' The ten tb2 items H131 to H140 of this block follow the three tb3 values.
                    wCSV = wCSV & "," & Val(cmd("tb2_H13101"))                                  'H13101保健事業計画_データヘルス計画(見直し後）の策定状況_国保_①データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13201"))                                  'H13201保健事業計画_データヘルス計画(見直し後）の策定状況_国保_②第2期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13301"))                                  'H13301保健事業計画_データヘルス計画(見直し後）の策定状況_国保_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13401"))                                  'H13401保健事業計画_データヘルス計画(見直し後）の策定状況_国保_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13501"))                                  'H13501保健事業計画_データヘルス計画(見直し後）の策定状況_国保_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13601"))                                  'H13601保健事業計画_データヘルス計画(見直し後）の策定状況_国保_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13701"))                                  'H13701保健事業計画_データヘルス計画(見直し後）の策定状況_国保_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13801"))                                  'H13801保健事業計画_データヘルス計画(見直し後）の策定状況_国保_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13901"))                                  'H13901保健事業計画_データヘルス計画(見直し後）の策定状況_国保_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H14001"))                                  'H14001保健事業計画_データヘルス計画(見直し後）の策定状況_国保_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    ' The three tb2 items H152, H155 and H158 precede the block's last three tb3
                    ' values.
                    wCSV = wCSV & "," & Val(cmd("tb2_H15201"))                                  'H15201保健事業計画_データヘルス計画(見直し後）の策定状況_国保_④特定健康診査等実施計画期間中の最終年度_当該年度の実績_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H15501"))                                  'H15501保健事業計画_データヘルス計画(見直し後）の策定状況_国保_⑤第3期データヘルス計画期間中の最終年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H15801"))                                  'H15801保健事業計画_データヘルス計画(見直し後）の策定状況_国保_⑥次期データヘルス計画初年度_基本的事項に整合
                    ' These last three tb3 fields close the suffix 01 block.
                    wCSV = wCSV & "," & Val(cmd("tb3_H19201"))                                  'H19201保健事業計画_外部委託リスクの有無_国保_④特定健康診査等実施計画期間中の最終年度_当該年度の実績_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb3_H19501"))                                  'H19501保健事業計画_外部委託リスクの有無_国保_⑤第3期データヘルス計画期間中の最終年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb3_H19801"))                                  'H19801保健事業計画_外部委託リスクの有無_国保_⑥次期データヘルス計画初年度_基本的事項に整合
                    ' The suffix 02 block begins with its name, quoted as above. Its 33-field
                    ' sequence mirrors the suffix 01 block exactly.
                    wCSV = wCSV & "," & If(cmd("tb1_H01002") <> "", """" & cmd("tb1_H01002").ToString().Replace("""", """""") & """", "")     'H01002保険者名_個別
                    wCSV = wCSV & "," & Val(cmd("tb1_H09102"))                                  'H09102保健事業計画_個別_①データヘルス計画中間年度(策定時)
                    wCSV = wCSV & "," & Val(cmd("tb1_H09202"))                                  'H09202保健事業計画_個別_②第2期データヘルス計画中間年度(見直し後)
                    wCSV = wCSV & "," & Val(cmd("tb1_H09302"))                                  'H09302保健事業計画_個別_③特定健康診査等実施計画期間中の最終年度
                    wCSV = wCSV & "," & Val(cmd("tb1_H09402"))                                  'H09402保健事業計画_個別_④特定健康診査等実施計画期間_翌年度
                    wCSV = wCSV & "," & Val(cmd("tb1_H09502"))                                  'H09502保健事業計画_個別_⑤第3期データヘルス計画期間中の最終年度(見直し後)
                    wCSV = wCSV & "," & Val(cmd("tb1_H09602"))                                  'H09602保健事業計画_個別_⑥次期データヘルス計画初年度
                    wCSV = wCSV & "," & Val(cmd("tb1_H09702"))                                  'H09702保健事業計画_個別_⑦次次期データヘルス計画初年度
                    wCSV = wCSV & "," & Val(cmd("tb1_H09802"))                                  'H09802保健事業計画_個別_⑧データヘルス計画_最終年度
                    wCSV = wCSV & "," & Val(cmd("tb1_H09902"))                                  'H09902保健事業計画_個別_保健事業計画作成状況_⑨次期データヘルス計画策定状況
                    wCSV = wCSV & "," & Val(cmd("tb1_H10002"))                                  'H10002保健事業計画_基本_保健事業（データヘルス計画）モナバル化の有無
                    ' The block 02 tb2 and tb3 columns keep the same interleaving as block 01.
                    wCSV = wCSV & "," & Val(cmd("tb2_H11202"))                                  'H11202保健事業計画_データヘルス計画(見直し後）の策定状況_後国_①データヘルス計画中間年度(見直し後)_計画策定
                    wCSV = wCSV & "," & Val(cmd("tb2_H11502"))                                  'H11502保健事業計画_データヘルス計画(見直し後）の策定状況_後国_②第2期データヘルス計画中間年度(見直し後)_計画策定
                    wCSV = wCSV & "," & Val(cmd("tb2_H11802"))                                  'H11802保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_計画策定
                    wCSV = wCSV & "," & Val(cmd("tb3_H17202"))                                  'H17202保健事業計画_外部委託リスクの有無_後国_①データヘルス計画中間年度(見直し後)_計画策定_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb3_H17502"))                                  'H17502保健事業計画_外部委託リスクの有無_後国_②第2期データヘルス計画中間年度(見直し後)_計画策定_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb3_H17802"))                                  'H17802保健事業計画_外部委託リスクの有無_後国_③第3期データヘルス計画中間年度(見直し後)_計画策定_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13102"))                                  'H13102保健事業計画_データヘルス計画(見直し後）の策定状況_後国_①データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13202"))                                  'H13202保健事業計画_データヘルス計画(見直し後）の策定状況_後国_②第2期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13302"))                                  'H13302保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13402"))                                  'H13402保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13502"))                                  'H13502保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13602"))                                  'H13602保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13702"))                                  'H13702保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13802"))                                  'H13802保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13902"))                                  'H13902保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H14002"))                                  'H14002保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H15202"))                                  'H15202保健事業計画_データヘルス計画(見直し後）の策定状況_後国_④特定健康診査等実施計画期間中の最終年度_当該年度の実績_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H15502"))                                  'H15502保健事業計画_データヘルス計画(見直し後）の策定状況_後国_⑤第3期データヘルス計画期間中の最終年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H15802"))                                  'H15802保健事業計画_データヘルス計画(見直し後）の策定状況_後国_⑥次期データヘルス計画初年度_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb3_H19202"))                                  'H19202保健事業計画_外部委託リスクの有無_後国_④特定健康診査等実施計画期間中の最終年度_当該年度の実績_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb3_H19502"))                                  'H19502保健事業計画_外部委託リスクの有無_後国_⑤第3期データヘルス計画期間中の最終年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb3_H19802"))                                  'H19802保健事業計画_外部委託リスクの有無_後国_⑥次期データヘルス計画初年度_基本的事項に整合
                    ' The suffix 03 block begins here, again with a quoted name and the same
                    ' 33-field pattern.
                    wCSV = wCSV & "," & If(cmd("tb1_H01003") <> "", """" & cmd("tb1_H01003").ToString().Replace("""", """""") & """", "")     'H01003保険者名_国保
                    wCSV = wCSV & "," & Val(cmd("tb1_H09103"))                                  'H09103保健事業計画_国保_①データヘルス計画中間年度(策定時)
                    wCSV = wCSV & "," & Val(cmd("tb1_H09203"))                                  'H09203保健事業計画_国保_②第2期データヘルス計画中間年度(見直し後)
                    wCSV = wCSV & "," & Val(cmd("tb1_H09303"))                                  'H09303保健事業計画_国保_③特定健康診査等実施計画期間中の最終年度
                    wCSV = wCSV & "," & Val(cmd("tb1_H09403"))                                  'H09403保健事業計画_国保_④特定健康診査等実施計画期間_翌年度
                    wCSV = wCSV & "," & Val(cmd("tb1_H09503"))                                  'H09503保健事業計画_国保_⑤第3期データヘルス計画期間中の最終年度(見直し後)
                    wCSV = wCSV & "," & Val(cmd("tb1_H09603"))                                  'H09603保健事業計画_国保_⑥次期データヘルス計画初年度
                    wCSV = wCSV & "," & Val(cmd("tb1_H09703"))                                  'H09703保健事業計画_国保_⑦次次期データヘルス計画初年度
                    wCSV = wCSV & "," & Val(cmd("tb1_H09803"))                                  'H09803保健事業計画_国保_⑧データヘルス計画_最終年度
                    wCSV = wCSV & "," & Val(cmd("tb1_H09903"))                                  'H09903保健事業計画_国保_保健事業計画作成状況_⑨次期データヘルス計画策定状況
                    wCSV = wCSV & "," & Val(cmd("tb1_H10003"))                                  'H10003保健事業計画_基本_保健事業（データヘルス計画）モナバル化の有無
                    ' The block 03 tb2 and tb3 columns follow the same interleaving.
                    wCSV = wCSV & "," & Val(cmd("tb2_H11203"))                                  'H11203保健事業計画_データヘルス計画(見直し後）の策定状況_後国_①データヘルス計画中間年度(見直し後)_計画策定
                    wCSV = wCSV & "," & Val(cmd("tb2_H11503"))                                  'H11503保健事業計画_データヘルス計画(見直し後）の策定状況_後国_②第2期データヘルス計画中間年度(見直し後)_計画策定
                    wCSV = wCSV & "," & Val(cmd("tb2_H11803"))                                  'H11803保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_計画策定
                    wCSV = wCSV & "," & Val(cmd("tb3_H17203"))                                  'H17203保健事業計画_外部委託リスクの有無_後国_①データヘルス計画中間年度(見直し後)_計画策定_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb3_H17503"))                                  'H17503保健事業計画_外部委託リスクの有無_後国_②第2期データヘルス計画中間年度(見直し後)_計画策定_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb3_H17803"))                                  'H17803保健事業計画_外部委託リスクの有無_後国_③第3期データヘルス計画中間年度(見直し後)_計画策定_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13103"))                                  'H13103保健事業計画_データヘルス計画(見直し後）の策定状況_後国_①データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13203"))                                  'H13203保健事業計画_データヘルス計画(見直し後）の策定状況_後国_②第2期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13303"))                                  'H13303保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13403"))                                  'H13403保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13503"))                                  'H13503保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13603"))                                  'H13603保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13703"))                                  'H13703保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13803"))                                  'H13803保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13903"))                                  'H13903保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H14003"))                                  'H14003保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H15203"))                                  'H15203保健事業計画_データヘルス計画(見直し後）の策定状況_後国_④特定健康診査等実施計画期間中の最終年度_当該年度の実績_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H15503"))                                  'H15503保健事業計画_データヘルス計画(見直し後）の策定状況_後国_⑤第3期データヘルス計画期間中の最終年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H15803"))                                  'H15803保健事業計画_データヘルス計画(見直し後）の策定状況_後国_⑥次期データヘルス計画初年度_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb3_H19203"))                                  'H19203保健事業計画_外部委託リスクの有無_後国_④特定健康診査等実施計画期間中の最終年度_当該年度の実績_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb3_H19503"))                                  'H19503保健事業計画_外部委託リスクの有無_後国_⑤第3期データヘルス計画期間中の最終年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb3_H19803"))                                  'H19803保健事業計画_外部委託リスクの有無_後国_⑥次期データヘルス計画初年度_基本的事項に整合
                    ' The suffix 04 block begins here. After its 33 fields the line holds 3 + 4 ×
                    ' 33 = 135 fields.
                    wCSV = wCSV & "," & If(cmd("tb1_H01004") <> "", """" & cmd("tb1_H01004").ToString().Replace("""", """""") & """", "")     'H01004保険者名_後国
                    wCSV = wCSV & "," & Val(cmd("tb1_H09104"))                                  'H09104保健事業計画_後国_①データヘルス計画中間年度(策定時)
                    wCSV = wCSV & "," & Val(cmd("tb1_H09204"))                                  'H09204保健事業計画_後国_②第2期データヘルス計画中間年度(見直し後)
                    wCSV = wCSV & "," & Val(cmd("tb1_H09304"))                                  'H09304保健事業計画_後国_③特定健康診査等実施計画期間中の最終年度
                    wCSV = wCSV & "," & Val(cmd("tb1_H09404"))                                  'H09404保健事業計画_後国_④特定健康診査等実施計画期間_翌年度
                    wCSV = wCSV & "," & Val(cmd("tb1_H09504"))                                  'H09504保健事業計画_後国_⑤第3期データヘルス計画期間中の最終年度(見直し後)
                    wCSV = wCSV & "," & Val(cmd("tb1_H09604"))                                  'H09604保健事業計画_後国_⑥次期データヘルス計画初年度
                    wCSV = wCSV & "," & Val(cmd("tb1_H09704"))                                  'H09704保健事業計画_後国_⑦次次期データヘルス計画初年度
                    wCSV = wCSV & "," & Val(cmd("tb1_H09804"))                                  'H09804保健事業計画_後国_⑧データヘルス計画_最終年度
                    wCSV = wCSV & "," & Val(cmd("tb1_H09904"))                                  'H09904保健事業計画_後国_保健事業計画作成状況_⑨次期データヘルス計画策定状況
                    wCSV = wCSV & "," & Val(cmd("tb1_H10004"))                                  'H10004保健事業計画_後国_保健事業（データヘルス計画）モナバル化の有無
                    ' The block 04 tb2 and tb3 columns follow the same interleaving.
                    wCSV = wCSV & "," & Val(cmd("tb2_H11204"))                                  'H11204保健事業計画_データヘルス計画(見直し後）の策定状況_後国_①データヘルス計画中間年度(見直し後)_計画策定
                    wCSV = wCSV & "," & Val(cmd("tb2_H11504"))                                  'H11504保健事業計画_データヘルス計画(見直し後）の策定状況_後国_②第2期データヘルス計画中間年度(見直し後)_計画策定
                    wCSV = wCSV & "," & Val(cmd("tb2_H11804"))                                  'H11804保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_計画策定
                    wCSV = wCSV & "," & Val(cmd("tb3_H17204"))                                  'H17204保健事業計画_外部委託リスクの有無_後国_①データヘルス計画中間年度(見直し後)_計画策定_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb3_H17504"))                                  'H17504保健事業計画_外部委託リスクの有無_後国_②第2期データヘルス計画中間年度(見直し後)_計画策定_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb3_H17804"))                                  'H17804保健事業計画_外部委託リスクの有無_後国_③第3期データヘルス計画中間年度(見直し後)_計画策定_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13104"))                                  'H13104保健事業計画_データヘルス計画(見直し後）の策定状況_後国_①データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13204"))                                  'H13204保健事業計画_データヘルス計画(見直し後）の策定状況_後国_②第2期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13304"))                                  'H13304保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13404"))                                  'H13404保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13504"))                                  'H13504保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13604"))                                  'H13604保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13704"))                                  'H13704保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13804"))                                  'H13804保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H13904"))                                  'H13904保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H14004"))                                  'H14004保健事業計画_データヘルス計画(見直し後）の策定状況_後国_③第3期データヘルス計画中間年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H15204"))                                  'H15204保健事業計画_データヘルス計画(見直し後）の策定状況_後国_④特定健康診査等実施計画期間中の最終年度_当該年度の実績_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H15504"))                                  'H15504保健事業計画_データヘルス計画(見直し後）の策定状況_後国_⑤第3期データヘルス計画期間中の最終年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb2_H15804"))                                  'H15804保健事業計画_データヘルス計画(見直し後）の策定状況_後国_⑥次期データヘルス計画初年度_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb3_H19204"))                                  'H19204保健事業計画_外部委託リスクの有無_後国_④特定健康診査等実施計画期間中の最終年度_当該年度の実績_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb3_H19504"))                                  'H19504保健事業計画_外部委託リスクの有無_後国_⑤第3期データヘルス計画期間中の最終年度(見直し後)_基本的事項に整合
                    wCSV = wCSV & "," & Val(cmd("tb3_H19804"))                                  'H19804保健事業計画_外部委託リスクの有無_後国_⑥次期データヘルス計画初年度_基本的事項に整合
                    ' The 32 input-check fields repeat the block's table pattern: ten from tb1,
                    ' then three tb2, three tb3, ten tb2, three tb2 and three tb3. This brings
                    ' every line to 135 + 32 = 167 fields.
                    wCSV = wCSV & "," & Val(cmd("tb1_H091I"))                                 'H091I保健事業計画_データヘルス計画（見直し後）の策定状況入力チェック
                    wCSV = wCSV & "," & Val(cmd("tb1_H092I"))                                 'H092I保健事業計画_データヘルス計画（見直し後）の策定状況入力チェック
                    wCSV = wCSV & "," & Val(cmd("tb1_H093I"))                                 'H093I保健事業計画_データヘルス計画（見直し後）の策定状況入力チェック
                    wCSV = wCSV & "," & Val(cmd("tb1_H094I"))                                 'H094I保健事業計画_データヘルス計画（見直し後）の策定状況入力チェック
                    wCSV = wCSV & "," & Val(cmd("tb1_H095I"))                                 'H095I保健事業計画_データヘルス計画（見直し後）の策定状況入力チェック
                    wCSV = wCSV & "," & Val(cmd("tb1_H096I"))                                 'H096I保健事業計画_データヘルス計画（見直し後）の策定状況入力チェック
                    wCSV = wCSV & "," & Val(cmd("tb1_H097I"))                                 'H097I保健事業計画_データヘルス計画（見直し後）の策定状況入力チェック
                    wCSV = wCSV & "," & Val(cmd("tb1_H098I"))                                 'H098I保健事業計画_データヘルス計画（見直し後）の策定状況入力チェック
                    wCSV = wCSV & "," & Val(cmd("tb1_H099I"))                                 'H099I保健事業計画_データヘルス計画（見直し後）の策定状況入力チェック
                    wCSV = wCSV & "," & Val(cmd("tb1_H100I"))                                 'H100I保健事業計画_データヘルス計画（見直し後）の策定状況入力チェック
                    ' These are the first three tb2 check fields, matching the H112, H115 and H118
                    ' values.
                    wCSV = wCSV & "," & Val(cmd("tb2_H112I"))                                 'H112I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
                    wCSV = wCSV & "," & Val(cmd("tb2_H115I"))                                 'H115I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
                    wCSV = wCSV & "," & Val(cmd("tb2_H118I"))                                 'H118I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
                    ' The tb3 check fields sit between tb2 groups, in the same position the tb3
                    ' values hold inside each block.
                    wCSV = wCSV & "," & Val(cmd("tb3_H172I"))                                 'H172I保健事業計画_外部委託リスクの有無入力チェック
                    wCSV = wCSV & "," & Val(cmd("tb3_H175I"))                                 'H175I保健事業計画_外部委託リスクの有無入力チェック
                    wCSV = wCSV & "," & Val(cmd("tb3_H178I"))                                 'H178I保健事業計画_外部委託リスクの有無入力チェック
                    ' These are the ten tb2 check fields for H131 to H140.
                    wCSV = wCSV & "," & Val(cmd("tb2_H131I"))                                 'H131I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
                    wCSV = wCSV & "," & Val(cmd("tb2_H132I"))                                 'H132I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
                    wCSV = wCSV & "," & Val(cmd("tb2_H133I"))                                 'H133I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
                    wCSV = wCSV & "," & Val(cmd("tb2_H134I"))                                 'H134I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
                    wCSV = wCSV & "," & Val(cmd("tb2_H135I"))                                 'H135I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
                    wCSV = wCSV & "," & Val(cmd("tb2_H136I"))                                 'H136I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
                    wCSV = wCSV & "," & Val(cmd("tb2_H137I"))                                 'H137I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
                    wCSV = wCSV & "," & Val(cmd("tb2_H138I"))                                 'H138I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
                    wCSV = wCSV & "," & Val(cmd("tb2_H139I"))                                 'H139I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
                    wCSV = wCSV & "," & Val(cmd("tb2_H140I"))                                 'H140I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
                    ' These are the tb2 check fields for H152, H155 and H158.
                    wCSV = wCSV & "," & Val(cmd("tb2_H152I"))                                 'H152I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
                    wCSV = wCSV & "," & Val(cmd("tb2_H155I"))                                 'H155I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
                    wCSV = wCSV & "," & Val(cmd("tb2_H158I"))                                 'H158I保健事業計画_データヘルス計画(見直し後）の策定状況入力ﾁｪｯｸ
                    ' These are the final three tb3 check fields. H198I is the last field, and the
                    ' built line has no trailing comma.
                    wCSV = wCSV & "," & Val(cmd("tb3_H192I"))                                 'H192I保健事業計画_外部委託リスクの有無入力チェック
                    wCSV = wCSV & "," & Val(cmd("tb3_H195I"))                                 'H195I保健事業計画_外部委託リスクの有無入力チェック
                    wCSV = wCSV & "," & Val(cmd("tb3_H198I"))                                 'H198I保健事業計画_外部委託リスクの有無入力チェック

                    'CSVファイル書込み
                    wSS.WriteLine(CNM_CUT(wCSV))

                    ' The counter is incremented only after WriteLine returns, so OUTCNT equals
                    ' the number of lines handed to the writer. An exception while building or
                    ' writing a row leaves that row uncounted.
                    OUTCNT += 1

                Loop
            End If

            '閉じる
            wSS.Close()
            ' Cleared after the normal close so the Finally block does not close the writer a
            ' second time.
            writeFlg = False

            基FD021F4続国 = True

        Catch ex As Exception
            ' Any failure in the query, the lookup, a conversion or a write is rethrown with the
            ' method name in front of the message, and the original is kept as the inner
            ' exception. The False assigned before the Try is therefore never what a caller
            ' receives: the method either returns True or throws.
            Throw New Exception("基FD021F4続国 " & ex.Message, ex)
        Finally
            'オープンしたままなら閉じる
            If writeFlg = True Then
                ' This runs only when the Try was left before the normal close, that is, on an
                ' exception. Closing here releases the file before the deletion check below.
                wSS.Close()
            End If

            ' The line count decides the file's fate. With 0 lines the file is deleted, which
            ' covers both an empty result and a failure before the first line. With at least one
            ' line the file is kept and OUTCNT is added to CHKCNT, even while an exception is
            ' propagating, so a run that fails after 5 lines keeps a 5-line file and adds 5.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True Then
                ' The writer was opened in overwrite mode, so any earlier file at pPATH was
                ' already truncated; on this path nothing remains at that path.
                File.Delete(pPATH)
            Else
                'チェック件数セット
                CHKCNT += OUTCNT

            End If

            ' cmd is still Nothing when ExecuteSql2 threw before returning a reader, so Dispose is
            ' called only on a reader that exists.
            If cmd IsNot Nothing Then
                ' Disposing here releases the query's result set on every path through the Try,
                ' after the writer has already been dealt with.
                cmd.Dispose()
            End If

        End Try

    End Function

End Class
