' Exports one prefecture's yearly dental-health rows from two joined tables into a comma-separated
' text file written in code page 932. The query keeps only insurers that the 県集計保険者 table marks
' with DIV 'K' and 集計SEL01 = 1 for the same year. Each result row becomes one output line. The
' line starts with a two-digit year, the prefecture and an insurer number, which an older code
' from 保険者マスタ may replace. Fields are written in a fixed order that interleaves the tb1 and tb2
' columns instead of following the SELECT list. The shared counters OUTCNT and CHKCNT carry the
' number of lines written, and an export that writes no lines leaves no file behind.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.IO
Imports System.Text
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns True only after every row has been written and the file closed. Any failure inside
    ''' the Try is rethrown rather than turned into False, so the False set at the start is never
    ''' what a caller receives. pﾈﾝﾄﾞ is used twice: once as a quoted SQL literal compared with 年度,
    ''' and once converted to a Date for each row. It must therefore be text that both the column
    ''' and the Date conversion accept. pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ only reaches the SQL through Val.
    ''' </summary>
    Public Function 基FD023F4国(pPATH As String, _
                                pﾈﾝﾄﾞ As String, _
                                pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String _
                               ) As Boolean

        ' Field separator, written before every field except the first; changing it changes the
        ' layout of every output line.
        Const SPC As String = ","
        ' Starts as Nothing so the Finally block can tell whether the query ever returned a reader
        ' that needs disposing.
        Dim DR As OdbcDataReader = Nothing

        ' The query is assembled once up front and run once; only the year and prefecture values
        ' are spliced into it.
        Dim strSQL As String = ""
        ' Holds the single line being built for the current row; it is cleared at the start of
        ' each row.
        Dim wstrOUT1 As String = ""

        ' True while the writer still needs closing; the Finally block uses it to close the writer
        ' only on the exception path.
        Dim blnFileOPEN As Boolean = False

        ' Receives the 保険者マスタ lookup for the current row; it is reassigned for every row, so
        ' nothing carries over between insurers.
        Dim wOLDHCD As String

        '出力条件=満たしている歯科基本情報と全レコード
        strSQL = "select "

        ' Every column is aliased as table prefix, underscore, column name. The read loop looks
        ' values up by exactly these aliases, so renaming an alias without changing the matching
        ' DR("...") lookup fails at run time when that row is read.
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ",tb1.H01001 As tb1_H01001"         '保険者名
        strSQL &= ",tb1.H09101 As tb1_H09101"         '２３Ｆ０４－１表_（歯科保健指導実施施設数（再掲）） ①75歳未満・男
        strSQL &= ",tb1.H09201 As tb1_H09201"         '２３Ｆ０４－１表_（歯科保健指導実施施設数（再掲）） ②75歳未満・女
        strSQL &= ",tb1.H09301 As tb1_H09301"         '２３Ｆ０４－１表_（歯科保健指導実施施設数（再掲）） ③75歳以上・男
        strSQL &= ",tb1.H09401 As tb1_H09401"         '２３Ｆ０４－１表_（歯科保健指導実施施設数（再掲）） ④75歳以上・女
        strSQL &= ",tb1.H09501 As tb1_H09501"         '２３Ｆ０４－１表_（歯科保健指導実施施設数（再掲）） ⑤40～74歳・男
        strSQL &= ",tb1.H09601 As tb1_H09601"         '２３Ｆ０４－１表_（歯科保健指導実施施設数（再掲）） ⑥40～74歳・女
        strSQL &= ",tb1.H09701 As tb1_H09701"         '２３Ｆ０４－１表_（歯科保健指導実施施設数（再掲）） ⑦39歳以下・男
        strSQL &= ",tb1.H09801 As tb1_H09801"         '２３Ｆ０４－１表_（歯科保健指導実施施設数（再掲）） ⑧39歳以下・女
        strSQL &= ",tb1.H09901 As tb1_H09901"         '２３Ｆ０４－１表_（歯科保健指導実施施設数（再掲）） ⑨妊婦(男＋女)
        strSQL &= ",tb1.H10001 As tb1_H10001"         '２３Ｆ０４－１表_（歯科保健指導実施施設数（再掲）） ⑩合計(①～⑧)
        ' Each of the four tb1 blocks is one name column followed by ten counts. The loop does not
        ' write them in this order: each block is paired with a tb2 block of ten counts.
        strSQL &= ",tb1.H01002 As tb1_H01002"         '保険者名
        strSQL &= ",tb1.H09102 As tb1_H09102"         '２３Ｆ０４－２表_（延べ人数） ①75歳未満・男
        strSQL &= ",tb1.H09202 As tb1_H09202"         '２３Ｆ０４－２表_（延べ人数） ②75歳未満・女
        strSQL &= ",tb1.H09302 As tb1_H09302"         '２３Ｆ０４－２表_（延べ人数） ③75歳以上・男
        strSQL &= ",tb1.H09402 As tb1_H09402"         '２３Ｆ０４－２表_（延べ人数） ④75歳以上・女
        strSQL &= ",tb1.H09502 As tb1_H09502"         '２３Ｆ０４－２表_（延べ人数） ⑤40～74歳・男
        strSQL &= ",tb1.H09602 As tb1_H09602"         '２３Ｆ０４－２表_（延べ人数） ⑥40～74歳・女
        strSQL &= ",tb1.H09702 As tb1_H09702"         '２３Ｆ０４－２表_（延べ人数） ⑦39歳以下・男
        strSQL &= ",tb1.H09802 As tb1_H09802"         '２３Ｆ０４－２表_（延べ人数） ⑧39歳以下・女
        strSQL &= ",tb1.H09902 As tb1_H09902"         '２３Ｆ０４－２表_（延べ人数） ⑨妊婦(男＋女)
        strSQL &= ",tb1.H10002 As tb1_H10002"         '２３Ｆ０４－２表_（延べ人数） ⑩合計(①～⑧)
        ' Third tb1 block; in the output it follows the second name and its paired tb2 block, not
        ' the second tb1 block directly.
        strSQL &= ",tb1.H01003 As tb1_H01003"         '保険者名
        strSQL &= ",tb1.H09103 As tb1_H09103"         '２３Ｆ０４－３表_（事後措置実施施設数（再掲）） ①75歳未満・男
        strSQL &= ",tb1.H09203 As tb1_H09203"         '２３Ｆ０４－３表_（事後措置実施施設数（再掲）） ②75歳未満・女
        strSQL &= ",tb1.H09303 As tb1_H09303"         '２３Ｆ０４－３表_（事後措置実施施設数（再掲）） ③75歳以上・男
        strSQL &= ",tb1.H09403 As tb1_H09403"         '２３Ｆ０４－３表_（事後措置実施施設数（再掲）） ④75歳以上・女
        strSQL &= ",tb1.H09503 As tb1_H09503"         '２３Ｆ０４－３表_（事後措置実施施設数（再掲）） ⑤40～74歳・男
        strSQL &= ",tb1.H09603 As tb1_H09603"         '２３Ｆ０４－３表_（事後措置実施施設数（再掲）） ⑥40～74歳・女
        strSQL &= ",tb1.H09703 As tb1_H09703"         '２３Ｆ０４－３表_（事後措置実施施設数（再掲）） ⑦39歳以下・男
        strSQL &= ",tb1.H09803 As tb1_H09803"         '２３Ｆ０４－３表_（事後措置実施施設数（再掲）） ⑧39歳以下・女
        strSQL &= ",tb1.H09903 As tb1_H09903"         '２３Ｆ０４－３表_（事後措置実施施設数（再掲）） ⑨妊婦(男＋女)
        strSQL &= ",tb1.H10003 As tb1_H10003"         '２３Ｆ０４－３表_（事後措置実施施設数（再掲）） ⑩合計(①～⑧)
        ' Fourth tb1 block; in the output it is paired with the fourth tb2 block, whose suffix 04
        ' matches.
        strSQL &= ",tb1.H01004 As tb1_H01004"         '保険者名
        strSQL &= ",tb1.H09104 As tb1_H09104"         '２３Ｆ０４－４表_（事後指導人数） ①75歳未満・男
        strSQL &= ",tb1.H09204 As tb1_H09204"         '２３Ｆ０４－４表_（事後指導人数） ②75歳未満・女
        strSQL &= ",tb1.H09304 As tb1_H09304"         '２３Ｆ０４－４表_（事後指導人数） ③75歳以上・男
        strSQL &= ",tb1.H09404 As tb1_H09404"         '２３Ｆ０４－４表_（事後指導人数） ④75歳以上・女
        strSQL &= ",tb1.H09504 As tb1_H09504"         '２３Ｆ０４－４表_（事後指導人数） ⑤40～74歳・男
        strSQL &= ",tb1.H09604 As tb1_H09604"         '２３Ｆ０４－４表_（事後指導人数） ⑥40～74歳・女
        strSQL &= ",tb1.H09704 As tb1_H09704"         '２３Ｆ０４－４表_（事後指導人数） ⑦39歳以下・男
        strSQL &= ",tb1.H09804 As tb1_H09804"         '２３Ｆ０４－４表_（事後指導人数） ⑧39歳以下・女
        strSQL &= ",tb1.H09904 As tb1_H09904"         '２３Ｆ０４－４表_（事後指導人数） ⑨妊婦(男＋女)
        strSQL &= ",tb1.H10004 As tb1_H10004"         '２３Ｆ０４－４表_（事後指導人数） ⑩合計(①～⑧)
        ' These ten tb1 不詳分 columns are written only after all four name-and-count groups, near
        ' the end of each line.
        strSQL &= ",tb1.H091I As tb1_H091I"           '２３Ｆ０４－１表_（実施施設数）不詳分
        strSQL &= ",tb1.H092I As tb1_H092I"           '２３Ｆ０４－１表_（実施施設数）不詳分
        strSQL &= ",tb1.H093I As tb1_H093I"           '２３Ｆ０４－１表_（実施施設数）不詳分
        strSQL &= ",tb1.H094I As tb1_H094I"           '２３Ｆ０４－１表_（実施施設数）不詳分
        strSQL &= ",tb1.H095I As tb1_H095I"           '２３Ｆ０４－１表_（実施施設数）不詳分
        strSQL &= ",tb1.H096I As tb1_H096I"           '２３Ｆ０４－１表_（実施施設数）不詳分
        strSQL &= ",tb1.H097I As tb1_H097I"           '２３Ｆ０４－１表_（実施施設数）不詳分
        strSQL &= ",tb1.H098I As tb1_H098I"           '２３Ｆ０４－１表_（実施施設数）不詳分
        strSQL &= ",tb1.H099I As tb1_H099I"           '２３Ｆ０４－１表_（実施施設数）不詳分
        strSQL &= ",tb1.H100I As tb1_H100I"           '２３Ｆ０４－１表_（実施施設数）不詳分
        ' Columns from tb2 exist for a row only because of the inner join below. Their suffixes 01
        ' to 04 pair them with the tb1 blocks of the same suffix in the output.
        strSQL &= ",tb2.H13101 As tb2_H13101"         '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 ①75歳以上・男
        strSQL &= ",tb2.H13201 As tb2_H13201"         '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 ①75歳以上・女
        strSQL &= ",tb2.H13301 As tb2_H13301"         '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 ①40歳以上・男
        strSQL &= ",tb2.H13401 As tb2_H13401"         '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 ①40歳以上・女
        strSQL &= ",tb2.H13501 As tb2_H13501"         '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 ①20～39歳・男
        strSQL &= ",tb2.H13601 As tb2_H13601"         '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 ①20～39歳・女
        strSQL &= ",tb2.H13701 As tb2_H13701"         '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 ②75歳以上・男
        strSQL &= ",tb2.H13801 As tb2_H13801"         '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 ②75歳以上・女
        strSQL &= ",tb2.H13901 As tb2_H13901"         '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 ②40歳以上・男
        strSQL &= ",tb2.H14001 As tb2_H14001"         '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 ②40歳以上・女
        ' Second tb2 block; it is written straight after the second tb1 block (suffix 02) in each
        ' line.
        strSQL &= ",tb2.H13102 As tb2_H13102"          '２３Ｆ０４－６表_　　　）のうち、８０２０運動推進普及啓発事業の参加対象者により普及啓発事業に参加した者（人数） ①75歳以上・男
        strSQL &= ",tb2.H13202 As tb2_H13202"          '２３Ｆ０４－６表_　　　）のうち、８０２０運動推進普及啓発事業の参加対象者により普及啓発事業に参加した者（人数） ①75歳以上・女
        strSQL &= ",tb2.H13302 As tb2_H13302"          '２３Ｆ０４－６表_　　　）のうち、８０２０運動推進普及啓発事業の参加対象者により普及啓発事業に参加した者（人数） ①40歳以上・男
        strSQL &= ",tb2.H13402 As tb2_H13402"          '２３Ｆ０４－６表_　　　）のうち、８０２０運動推進普及啓発事業の参加対象者により普及啓発事業に参加した者（人数） ①40歳以上・女
        strSQL &= ",tb2.H13502 As tb2_H13502"          '２３Ｆ０４－６表_　　　）のうち、８０２０運動推進普及啓発事業の参加対象者により普及啓発事業に参加した者（人数） ①20~39歳・男
        strSQL &= ",tb2.H13602 As tb2_H13602"          '２３Ｆ０４－６表_　　　）のうち、８０２０運動推進普及啓発事業の参加対象者により普及啓発事業に参加した者（人数） ①20~39歳・女
        strSQL &= ",tb2.H13702 As tb2_H13702"          '２３Ｆ０４－６表_　　　）のうち、８０２０運動推進普及啓発事業の参加対象者により普及啓発事業に参加した者（人数） ②75歳以上・男
        strSQL &= ",tb2.H13802 As tb2_H13802"          '２３Ｆ０４－６表_　　　）のうち、８０２０運動推進普及啓発事業の参加対象者により普及啓発事業に参加した者（人数） ②75歳以上・女
        strSQL &= ",tb2.H13902 As tb2_H13902"          '２３Ｆ０４－６表_　　　）のうち、８０２０運動推進普及啓発事業の参加対象者により普及啓発事業に参加した者（人数） ②40歳以上・男
        strSQL &= ",tb2.H14002 As tb2_H14002"          '２３Ｆ０４－６表_　　　）のうち、８０２０運動推進普及啓発事業の参加対象者により普及啓発事業に参加した者（人数） ②40歳以上・女
        ' Third tb2 block; it is written straight after the third tb1 block (suffix 03).
        strSQL &= ",tb2.H13103 As tb2_H13103"         '２３Ｆ０４－７表_歯科衛生士等と名簿情報の共有 ①75歳以上・男
        strSQL &= ",tb2.H13203 As tb2_H13203"         '２３Ｆ０４－７表_歯科衛生士等と名簿情報の共有 ①75歳以上・女
        strSQL &= ",tb2.H13303 As tb2_H13303"         '２３Ｆ０４－７表_歯科衛生士等と名簿情報の共有 ①40歳以上・男
        strSQL &= ",tb2.H13403 As tb2_H13403"         '２３Ｆ０４－７表_歯科衛生士等と名簿情報の共有 ①40歳以上・女
        strSQL &= ",tb2.H13503 As tb2_H13503"         '２３Ｆ０４－７表_歯科衛生士等と名簿情報の共有 ①20～39歳・男
        strSQL &= ",tb2.H13603 As tb2_H13603"         '２３Ｆ０４－７表_歯科衛生士等と名簿情報の共有 ①20～39歳・女
        strSQL &= ",tb2.H13703 As tb2_H13703"         '２３Ｆ０４－７表_歯科衛生士等と名簿情報の共有 ②75歳以上・男
        strSQL &= ",tb2.H13803 As tb2_H13803"         '２３Ｆ０４－７表_歯科衛生士等と名簿情報の共有 ②75歳以上・女
        strSQL &= ",tb2.H13903 As tb2_H13903"         '２３Ｆ０４－７表_歯科衛生士等と名簿情報の共有 ②40歳以上・男
        strSQL &= ",tb2.H14003 As tb2_H14003"         '２３Ｆ０４－７表_歯科衛生士等と名簿情報の共有 ②40歳以上・女
        ' Fourth tb2 block; it is written straight after the fourth tb1 block (suffix 04), before
        ' the 不詳分 columns.
        strSQL &= ",tb2.H13104 As tb2_H13104"          '２３Ｆ０４－８表_口腔機能向上や重症化予防のための指導等 ①75歳以上・男
        strSQL &= ",tb2.H13204 As tb2_H13204"          '２３Ｆ０４－８表_口腔機能向上や重症化予防のための指導等 ①75歳以上・女
        strSQL &= ",tb2.H13304 As tb2_H13304"          '２３Ｆ０４－８表_口腔機能向上や重症化予防のための指導等 ①40歳以上・男
        strSQL &= ",tb2.H13404 As tb2_H13404"          '２３Ｆ０４－８表_口腔機能向上や重症化予防のための指導等 ①40歳以上・女
        strSQL &= ",tb2.H13504 As tb2_H13504"          '２３Ｆ０４－８表_口腔機能向上や重症化予防のための指導等 ①20～39歳・男
        strSQL &= ",tb2.H13604 As tb2_H13604"          '２３Ｆ０４－８表_口腔機能向上や重症化予防のための指導等 ①20～39歳・女
        strSQL &= ",tb2.H13704 As tb2_H13704"          '２３Ｆ０４－８表_口腔機能向上や重症化予防のための指導等 ②75歳以上・男
        strSQL &= ",tb2.H13804 As tb2_H13804"          '２３Ｆ０４－８表_口腔機能向上や重症化予防のための指導等 ②75歳以上・女
        strSQL &= ",tb2.H13904 As tb2_H13904"          '２３Ｆ０４－８表_口腔機能向上や重症化予防のための指導等 ②40歳以上・男
        strSQL &= ",tb2.H14004 As tb2_H14004"          '２３Ｆ０４－８表_口腔機能向上や重症化予防のための指導等 ②40歳以上・女
        ' The ten tb2 不詳分 columns are the last twenty-first to thirtieth fields from the end group
        ' and close every output line.
        strSQL &= ",tb2.H131I As tb2_H131I"           '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 不詳分
        strSQL &= ",tb2.H132I As tb2_H132I"           '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 不詳分
        strSQL &= ",tb2.H133I As tb2_H133I"           '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 不詳分
        strSQL &= ",tb2.H134I As tb2_H134I"           '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 不詳分
        strSQL &= ",tb2.H135I As tb2_H135I"           '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 不詳分
        strSQL &= ",tb2.H136I As tb2_H136I"           '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 不詳分
        strSQL &= ",tb2.H137I As tb2_H137I"           '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 不詳分
        strSQL &= ",tb2.H138I As tb2_H138I"           '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 不詳分
        strSQL &= ",tb2.H139I As tb2_H139I"           '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 不詳分
        strSQL &= ",tb2.H140I As tb2_H140I"           '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 不詳分

        ' tb1 drives the result: its year, prefecture and insurer number are what the joins,
        ' filters and ordering use.
        strSQL &= " from 様式23HF04 As tb1 "

        ' Inner join, so a tb1 row with no tb2 row for the same year, prefecture and insurer is
        ' dropped and produces no line at all.
        strSQL &= " inner join 様式23HF042 As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        ' tb3 is matched on year and insurer number only, not on prefecture. Each tb3 row that
        ' matches and passes the filters below repeats the tb1 row in the result.
        strSQL &= " inner join 県集計保険者 As tb3 On tb1.年度 = tb3.NENDO And tb1.保険者番号 = tb3.HCD"

        ' The year is wrapped in single quotes with any embedded quote doubled, so it stays one
        ' literal. The prefecture passes through Val, so only a number is inserted: "13" gives 13,
        ' and text that does not start with digits gives 0. Rows whose insurer number is 0 are
        ' excluded.
        strSQL &= "  where " & _
            " tb3.DIV='K' " & _
            "  and " & _
            "  tb3.集計SEL01=1 " & _
            "  and " & _
            "  tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & _
            "  and " & _
            "  tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " & _
            "  and " & _
            "  tb1.保険者番号<>0 "
        ' This order fixes the line order in the file. With the year and prefecture fixed, lines
        ' come out by ascending tb1 insurer number. A line that carries a replaced old number can
        ' therefore appear out of numeric order by its written value.
        strSQL &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "


        基FD023F4国 = False
        ' The constructor creates or truncates the file before the query runs, and text is encoded
        ' with code page 932. Because it sits outside the Try, a failure to open the path escapes
        ' unwrapped: OUTCNT is not reset and CHKCNT is not touched. The writer is not in a Using
        ' block, so closing is handled explicitly below.
        With New StreamWriter(pPATH, False, System.Text.Encoding.GetEncoding(932))
            ' Set immediately after opening, so that any later exception still gets the writer
            ' closed in the Finally block.
            blnFileOPEN = True
            ' Everything from here on runs under the Finally block. That block closes the writer,
            ' deletes an empty result file and disposes the reader.
            Try
                ' Reset before the query so the Finally block judges only this call's output. If
                ' the query itself fails, the count stays 0 and the freshly truncated file is
                ' deleted.
                OUTCNT = 0
                ' The reader is consumed forward exactly once, row by row, and is disposed in the
                ' Finally block whether or not reading succeeds.
                DR = DBC.ExecuteSql2(strSQL)
                ' With no rows the loop is skipped, the empty file is closed and the method still
                ' returns True. The Finally block then deletes the file because OUTCNT is 0.
                If DR.HasRows Then
                    'DRデータあり
                    While DR.Read
                        '保険者名称（市町村名と同一）
                        Dim date_nendo As Date = pﾈﾝﾄﾞ

                        ' Looks up the old insurer code for the current tb1 insurer number once
                        ' per row. The number is appended unquoted to the condition. A result of
                        ' "0" is normalised to empty just below, so "0" and "" both mean there is
                        ' no old code.
                        wOLDHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                        ' Treating "0" like empty makes the choice below fall back to the tb1
                        ' number instead of writing insurer 000.
                        If wOLDHCD = "0" Then
                            wOLDHCD = ""
                        End If
                        ' Picks the number actually written. For example, an old code of "12" is
                        ' written as 012, while an empty result writes the tb1 insurer number
                        ' instead.
                        Dim w保険者番号 As String = If(wOLDHCD <> "", wOLDHCD, DR("tb1_保険者番号"))

                        ' Cleared per row so each line holds only the current row's fields.
                        wstrOUT1 = ""

                        ' date_nendo comes from pﾈﾝﾄﾞ through implicit conversion, which throws if
                        ' the text is not a date. "yy" takes the last two digits of the year; Val
                        ' and "00" keep them two digits wide. A date in 2023 gives "23", and one
                        ' in 2005 gives "05".
                        wstrOUT1 &= Val(date_nendo.ToString("yy")).ToString("00")
                        ' Prefecture padded to two digits: 1 becomes "01", and 13 stays "13".
                        wstrOUT1 &= SPC & Val(DR("tb1_都道府県番号")).ToString("00")
                        ' Insurer number padded to at least three digits: 7 becomes "007". "000"
                        ' pads but never truncates, so 1234 stays "1234". After these three fields
                        ' come four groups, each made of a name, ten tb1 counts and ten tb2
                        ' counts, pairing tables 1 with 5, 2 with 6, 3 with 7 and 4 with 8. Then
                        ' come ten tb1 and ten tb2 不詳分 counts, 107 fields in all. Names are
                        ' double-quoted when non-empty and left as an empty field otherwise.
                        ' Counts go through Val, so non-numeric text becomes 0.
                        wstrOUT1 &= SPC & Val(w保険者番号).ToString("000")
                        '保険者名称のコピー
                        wstrOUT1 &= SPC & If(DR("tb1_H01001") <> "", """" & DR("tb1_H01001") & """", "")

                        '２３Ｆ０４－１表_（歯科保健指導実施施設数（再掲）） ①75歳未満・男
                        wstrOUT1 &= SPC & Val(DR("tb1_H09101"))
                        '２３Ｆ０４－１表_（歯科保健指導実施施設数（再掲）） ②75歳未満・女
                        wstrOUT1 &= SPC & Val(DR("tb1_H09201"))
                        '２３Ｆ０４－１表_（歯科保健指導実施施設数（再掲）） ③75歳以上・男
                        wstrOUT1 &= SPC & Val(DR("tb1_H09301"))
                        '２３Ｆ０４－１表_（歯科保健指導実施施設数（再掲）） ④75歳以上・女
                        wstrOUT1 &= SPC & Val(DR("tb1_H09401"))
                        '２３Ｆ０４－１表_（歯科保健指導実施施設数（再掲）） ⑤40～74歳・男
                        wstrOUT1 &= SPC & Val(DR("tb1_H09501"))
                        '２３Ｆ０４－１表_（歯科保健指導実施施設数（再掲）） ⑥40～74歳・女
                        wstrOUT1 &= SPC & Val(DR("tb1_H09601"))
                        '２３Ｆ０４－１表_（歯科保健指導実施施設数（再掲）） ⑦39歳以下・男
                        wstrOUT1 &= SPC & Val(DR("tb1_H09701"))
                        '２３Ｆ０４－１表_（歯科保健指導実施施設数（再掲）） ⑧39歳以下・女
                        wstrOUT1 &= SPC & Val(DR("tb1_H09801"))
                        '２３Ｆ０４－１表_（歯科保健指導実施施設数（再掲）） ⑨妊婦(男＋女)
                        wstrOUT1 &= SPC & Val(DR("tb1_H09901"))
                        '２３Ｆ０４－１表_（歯科保健指導実施施設数（再掲）） ⑩合計(①～⑧)
                        wstrOUT1 &= SPC & Val(DR("tb1_H10001"))
                        '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 ①75歳以上・男
                        wstrOUT1 &= SPC & Val(DR("tb2_H13101"))
                        '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 ①75歳以上・女
                        wstrOUT1 &= SPC & Val(DR("tb2_H13201"))
                        '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 ①40歳以上・男
                        wstrOUT1 &= SPC & Val(DR("tb2_H13301"))
                        '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 ①40歳以上・女
                        wstrOUT1 &= SPC & Val(DR("tb2_H13401"))
                        '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 ①20～39歳・男
                        wstrOUT1 &= SPC & Val(DR("tb2_H13501"))
                        '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 ①20～39歳・女
                        wstrOUT1 &= SPC & Val(DR("tb2_H13601"))
                        '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 ②75歳以上・男
                        wstrOUT1 &= SPC & Val(DR("tb2_H13701"))
                        '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 ②75歳以上・女
                        wstrOUT1 &= SPC & Val(DR("tb2_H13801"))
                        '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 ②40歳以上・男
                        wstrOUT1 &= SPC & Val(DR("tb2_H13901"))
                        '２３Ｆ０４－５表_かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等 ②40歳以上・女
                        wstrOUT1 &= SPC & Val(DR("tb2_H14001"))
                        '保険者名称のコピー
                        wstrOUT1 &= SPC & If(DR("tb1_H01002") <> "", """" & DR("tb1_H01002") & """", "")

                        '２３Ｆ０４－２表_（延べ人数） ①75歳未満・男
                        wstrOUT1 &= SPC & Val(DR("tb1_H09102"))
                        '２３Ｆ０４－２表_（延べ人数） ②75歳未満・女
                        wstrOUT1 &= SPC & Val(DR("tb1_H09202"))
                        '２３Ｆ０４－２表_（延べ人数） ③75歳以上・男
                        wstrOUT1 &= SPC & Val(DR("tb1_H09302"))
                        '２３Ｆ０４－２表_（延べ人数） ④75歳以上・女
                        wstrOUT1 &= SPC & Val(DR("tb1_H09402"))
                        '２３Ｆ０４－２表_（延べ人数） ⑤40～74歳・男
                        wstrOUT1 &= SPC & Val(DR("tb1_H09502"))
                        '２３Ｆ０４－２表_（延べ人数） ⑥40～74歳・女
                        wstrOUT1 &= SPC & Val(DR("tb1_H09602"))
                        '２３Ｆ０４－２表_（延べ人数） ⑦39歳以下・男
                        wstrOUT1 &= SPC & Val(DR("tb1_H09702"))
                        '２３Ｆ０４－２表_（延べ人数） ⑧39歳以下・女
                        wstrOUT1 &= SPC & Val(DR("tb1_H09802"))
                        '２３Ｆ０４－２表_（延べ人数） ⑨妊婦(男＋女)
                        wstrOUT1 &= SPC & Val(DR("tb1_H09902"))
                        '２３Ｆ０４－２表_（延べ人数） ⑩合計(①～⑧)
                        wstrOUT1 &= SPC & Val(DR("tb1_H10002"))
                        '２３Ｆ０４－６表_８０２０運動推進普及啓発事業の参加対象者により普及啓発事業に参加した者（人数） ①75歳以上・男
                        wstrOUT1 &= SPC & Val(DR("tb2_H13102"))
                        '２３Ｆ０４－６表_８０２０運動推進普及啓発事業の参加対象者により普及啓発事業に参加した者（人数） ①75歳以上・女
                        wstrOUT1 &= SPC & Val(DR("tb2_H13202"))
                        '２３Ｆ０４－６表_８０２０運動推進普及啓発事業の参加対象者により普及啓発事業に参加した者（人数） ①40歳以上・男
                        wstrOUT1 &= SPC & Val(DR("tb2_H13302"))
                        '２３Ｆ０４－６表_８０２０運動推進普及啓発事業の参加対象者により普及啓発事業に参加した者（人数） ①40歳以上・女
                        wstrOUT1 &= SPC & Val(DR("tb2_H13402"))
                        '２３Ｆ０４－６表_８０２０運動推進普及啓発事業の参加対象者により普及啓発事業に参加した者（人数） ①20～39歳・男
                        wstrOUT1 &= SPC & Val(DR("tb2_H13502"))
                        '２３Ｆ０４－６表_８０２０運動推進普及啓発事業の参加対象者により普及啓発事業に参加した者（人数） ①20～39歳・女
                        wstrOUT1 &= SPC & Val(DR("tb2_H13602"))
                        '２３Ｆ０４－６表_８０２０運動推進普及啓発事業の参加対象者により普及啓発事業に参加した者（人数） ②75歳以上・男
                        wstrOUT1 &= SPC & Val(DR("tb2_H13702"))
                        '２３Ｆ０４－６表_８０２０運動推進普及啓発事業の参加対象者により普及啓発事業に参加した者（人数） ②75歳以上・女
                        wstrOUT1 &= SPC & Val(DR("tb2_H13802"))
                        '２３Ｆ０４－６表_８０２０運動推進普及啓発事業の参加対象者により普及啓発事業に参加した者（人数） ②40歳以上・男
                        wstrOUT1 &= SPC & Val(DR("tb2_H13902"))
                        '２３Ｆ０４－６表_８０２０運動推進普及啓発事業の参加対象者により普及啓発事業に参加した者（人数） ②40歳以上・女
                        wstrOUT1 &= SPC & Val(DR("tb2_H14002"))
                        '保険者名称のコピー
                        wstrOUT1 &= SPC & If(DR("tb1_H01003") <> "", """" & DR("tb1_H01003") & """", "")

                        '２３Ｆ０４－３表_（事後措置実施施設数（再掲）） ①75歳未満・男
                        wstrOUT1 &= SPC & Val(DR("tb1_H09103"))
                        '２３Ｆ０４－３表_（事後措置実施施設数（再掲）） ②75歳未満・女
                        wstrOUT1 &= SPC & Val(DR("tb1_H09203"))
                        '２３Ｆ０４－３表_（事後措置実施施設数（再掲）） ③75歳以上・男
                        wstrOUT1 &= SPC & Val(DR("tb1_H09303"))
                        '２３Ｆ０４－３表_（事後措置実施施設数（再掲）） ④75歳以上・女
                        wstrOUT1 &= SPC & Val(DR("tb1_H09403"))
                        '２３Ｆ０４－３表_（事後措置実施施設数（再掲）） ⑤40～74歳・男
                        wstrOUT1 &= SPC & Val(DR("tb1_H09503"))
                        '２３Ｆ０４－３表_（事後措置実施施設数（再掲）） ⑥40～74歳・女
                        wstrOUT1 &= SPC & Val(DR("tb1_H09603"))
                        '２３Ｆ０４－３表_（事後措置実施施設数（再掲）） ⑦39歳以下・男
                        wstrOUT1 &= SPC & Val(DR("tb1_H09703"))
                        '２３Ｆ０４－３表_（事後措置実施施設数（再掲）） ⑧39歳以下・女
                        wstrOUT1 &= SPC & Val(DR("tb1_H09803"))
                        '２３Ｆ０４－３表_（事後措置実施施設数（再掲）） ⑨妊婦(男＋女)
                        wstrOUT1 &= SPC & Val(DR("tb1_H09903"))
                        '２３Ｆ０４－３表_（事後措置実施施設数（再掲）） ⑩合計(①～⑧)
                        wstrOUT1 &= SPC & Val(DR("tb1_H10003"))
                        '２３Ｆ０４－７表_歯科衛生士等と名簿情報の共有 ①75歳以上・男
                        wstrOUT1 &= SPC & Val(DR("tb2_H13103"))
                        '２３Ｆ０４－７表_歯科衛生士等と名簿情報の共有 ①75歳以上・女
                        wstrOUT1 &= SPC & Val(DR("tb2_H13203"))
                        '２３Ｆ０４－７表_歯科衛生士等と名簿情報の共有 ①40歳以上・男
                        wstrOUT1 &= SPC & Val(DR("tb2_H13303"))
                        '２３Ｆ０４－７表_歯科衛生士等と名簿情報の共有 ①40歳以上・女
                        wstrOUT1 &= SPC & Val(DR("tb2_H13403"))
                        '２３Ｆ０４－７表_歯科衛生士等と名簿情報の共有 ①20～39歳・男
                        wstrOUT1 &= SPC & Val(DR("tb2_H13503"))
                        '２３Ｆ０４－７表_歯科衛生士等と名簿情報の共有 ①20～39歳・女
                        wstrOUT1 &= SPC & Val(DR("tb2_H13603"))
                        '２３Ｆ０４－７表_歯科衛生士等と名簿情報の共有 ②75歳以上・男
                        wstrOUT1 &= SPC & Val(DR("tb2_H13703"))
                        '２３Ｆ０４－７表_歯科衛生士等と名簿情報の共有 ②75歳以上・女
                        wstrOUT1 &= SPC & Val(DR("tb2_H13803"))
                        '２３Ｆ０４－７表_歯科衛生士等と名簿情報の共有 ②40歳以上・男
                        wstrOUT1 &= SPC & Val(DR("tb2_H13903"))
                        '２３Ｆ０４－７表_歯科衛生士等と名簿情報の共有 ②40歳以上・女
                        wstrOUT1 &= SPC & Val(DR("tb2_H14003"))
                        '保険者名称のコピー
                        wstrOUT1 &= SPC & If(DR("tb1_H01004") <> "", """" & DR("tb1_H01004") & """", "")

                        '２３Ｆ０４－４表_（事後指導人数） ①75歳未満・男
                        wstrOUT1 &= SPC & Val(DR("tb1_H09104"))
                        '２３Ｆ０４－４表_（事後指導人数） ②75歳未満・女
                        wstrOUT1 &= SPC & Val(DR("tb1_H09204"))
                        '２３Ｆ０４－４表_（事後指導人数） ③75歳以上・男
                        wstrOUT1 &= SPC & Val(DR("tb1_H09304"))
                        '２３Ｆ０４－４表_（事後指導人数） ④75歳以上・女
                        wstrOUT1 &= SPC & Val(DR("tb1_H09404"))
                        '２３Ｆ０４－４表_（事後指導人数） ⑤40～74歳・男
                        wstrOUT1 &= SPC & Val(DR("tb1_H09504"))
                        '２３Ｆ０４－４表_（事後指導人数） ⑥40～74歳・女
                        wstrOUT1 &= SPC & Val(DR("tb1_H09604"))
                        '２３Ｆ０４－４表_（事後指導人数） ⑦39歳以下・男
                        wstrOUT1 &= SPC & Val(DR("tb1_H09704"))
                        '２３Ｆ０４－４表_（事後指導人数） ⑧39歳以下・女
                        wstrOUT1 &= SPC & Val(DR("tb1_H09804"))
                        '２３Ｆ０４－４表_（事後指導人数） ⑨妊婦(男＋女)
                        wstrOUT1 &= SPC & Val(DR("tb1_H09904"))
                        '２３Ｆ０４－４表_（事後指導人数） ⑩合計(①～⑧)
                        wstrOUT1 &= SPC & Val(DR("tb1_H10004"))
                        '２３Ｆ０４－８表_口腔機能向上や重症化予防のための指導等 ①75歳以上・男
                        wstrOUT1 &= SPC & Val(DR("tb2_H13104"))
                        '２３Ｆ０４－８表_口腔機能向上や重症化予防のための指導等 ①75歳以上・女
                        wstrOUT1 &= SPC & Val(DR("tb2_H13204"))
                        '２３Ｆ０４－８表_口腔機能向上や重症化予防のための指導等 ①40歳以上・男
                        wstrOUT1 &= SPC & Val(DR("tb2_H13304"))
                        '２３Ｆ０４－８表_口腔機能向上や重症化予防のための指導等 ①40歳以上・女
                        wstrOUT1 &= SPC & Val(DR("tb2_H13404"))
                        '２３Ｆ０４－８表_口腔機能向上や重症化予防のための指導等 ①20～39歳・男
                        wstrOUT1 &= SPC & Val(DR("tb2_H13504"))
                        '２３Ｆ０４－８表_口腔機能向上や重症化予防のための指導等 ①20～39歳・女
                        wstrOUT1 &= SPC & Val(DR("tb2_H13604"))
                        '２３Ｆ０４－８表_口腔機能向上や重症化予防のための指導等 ②75歳以上・男
                        wstrOUT1 &= SPC & Val(DR("tb2_H13704"))
                        '２３Ｆ０４－８表_口腔機能向上や重症化予防のための指導等 ②75歳以上・女
                        wstrOUT1 &= SPC & Val(DR("tb2_H13804"))
                        '２３Ｆ０４－８表_口腔機能向上や重症化予防のための指導等 ②40歳以上・男
                        wstrOUT1 &= SPC & Val(DR("tb2_H13904"))
                        '２３Ｆ０４－８表_口腔機能向上や重症化予防のための指導等 ②40歳以上・女
                        wstrOUT1 &= SPC & Val(DR("tb2_H14004"))
                        '２３Ｆ０４－１表（実施施設数）不詳分
                        wstrOUT1 &= SPC & Val(DR("tb1_H091I"))
                        '２３Ｆ０４－１表（実施施設数）不詳分
                        wstrOUT1 &= SPC & Val(DR("tb1_H092I"))
                        '２３Ｆ０４－１表（実施施設数）不詳分
                        wstrOUT1 &= SPC & Val(DR("tb1_H093I"))
                        '２３Ｆ０４－１表（実施施設数）不詳分
                        wstrOUT1 &= SPC & Val(DR("tb1_H094I"))
                        '２３Ｆ０４－１表（実施施設数）不詳分
                        wstrOUT1 &= SPC & Val(DR("tb1_H095I"))
                        '２３Ｆ０４－１表（実施施設数）不詳分
                        wstrOUT1 &= SPC & Val(DR("tb1_H096I"))
                        '２３Ｆ０４－１表（実施施設数）不詳分
                        wstrOUT1 &= SPC & Val(DR("tb1_H097I"))
                        '２３Ｆ０４－１表（実施施設数）不詳分
                        wstrOUT1 &= SPC & Val(DR("tb1_H098I"))
                        '２３Ｆ０４－１表（実施施設数）不詳分
                        wstrOUT1 &= SPC & Val(DR("tb1_H099I"))
                        '２３Ｆ０４－１表（実施施設数）不詳分
                        wstrOUT1 &= SPC & Val(DR("tb1_H100I"))
                        '２３Ｆ０４－５表（かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等）不詳分
                        wstrOUT1 &= SPC & Val(DR("tb2_H131I"))
                        '２３Ｆ０４－５表（かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等）不詳分
                        wstrOUT1 &= SPC & Val(DR("tb2_H132I"))
                        '２３Ｆ０４－５表（かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等）不詳分
                        wstrOUT1 &= SPC & Val(DR("tb2_H133I"))
                        '２３Ｆ０４－５表（かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等）不詳分
                        wstrOUT1 &= SPC & Val(DR("tb2_H134I"))
                        '２３Ｆ０４－５表（かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等）不詳分
                        wstrOUT1 &= SPC & Val(DR("tb2_H135I"))
                        '２３Ｆ０４－５表（かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等）不詳分
                        wstrOUT1 &= SPC & Val(DR("tb2_H136I"))
                        '２３Ｆ０４－５表（かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等）不詳分
                        wstrOUT1 &= SPC & Val(DR("tb2_H137I"))
                        '２３Ｆ０４－５表（かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等）不詳分
                        wstrOUT1 &= SPC & Val(DR("tb2_H138I"))
                        '２３Ｆ０４－５表（かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等）不詳分
                        wstrOUT1 &= SPC & Val(DR("tb2_H139I"))
                        '２３Ｆ０４－５表（かかりつけ歯科医と定期的な健康管理を行っている者(20歳以上）等）不詳分
                        wstrOUT1 &= SPC & Val(DR("tb2_H140I"))

                        ' The whole line for this row is passed through CNM_CUT and written with
                        ' the writer's line terminator, in the same order the reader returned the
                        ' rows.
                        .WriteLine(CNM_CUT(wstrOUT1))

                        ' Counts only lines actually written. The Finally block uses this count to
                        ' choose between deleting the file and adding to CHKCNT.
                        OUTCNT += 1

                    End While
                End If

                ' The explicit close flushes the buffered text to disk before success is reported.
                ' Without it, data could still be pending when the Finally block checks the file.
                .Close()
                ' Cleared so the Finally block does not close the writer a second time on the
                ' success path.
                blnFileOPEN = False

                基FD023F4国 = True

            Catch ex As Exception
                ' Rethrows with the method name prefixed to the message and the original exception
                ' kept as the inner exception, so a caller running several exports can tell which
                ' one failed.
                Throw New Exception("基FD023F4国 " & ex.Message, ex)
            Finally
                ' Only reached with the flag still set when an exception interrupted the work
                ' before the normal close.
                If blnFileOPEN = True Then
                    ' Closing here releases the file handle. Without it, the delete just below
                    ' would fail on an open file.
                    .Close()
                End If

                ' A run that wrote nothing removes the file it created. For example, a prefecture
                ' with no qualifying insurers, or a query that failed before the first row, leaves
                ' no empty file behind.
                If OUTCNT = 0 And IO.File.Exists(pPATH) Then
                    ' The file is removed only when OUTCNT is 0 and it still exists on disk.
                    IO.File.Delete(pPATH)
                Else
                    ' CHKCNT is added to, never reset here, so it totals the lines written across
                    ' every export call that shares it.
                    CHKCNT += OUTCNT
                End If
                ' DR is still Nothing when the query call threw before returning a reader, so it
                ' is checked before disposing.
                If DR IsNot Nothing Then
                    ' Disposing the reader releases the database resources it holds on both the
                    ' success and the failure path.
                    DR.Dispose()
                End If
            End Try

        End With
    End Function

End Class
