' Rolls up monthly GETUE0 counters for one year (gﾈﾝﾄﾞ) and one prefecture (gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ). For
' each month, it sums the rows of every insurer whose 保険者マスタ entry maps through NEWHCD to gikbn1,
' then writes the totals onto the GETUE0 row keyed by hcd = gikbn1. First cm.Data_Insert is called
' once per month from gskbn1 to gskbn2. A single grouped SELECT then yields one row per month, and
' each row drives an UPDATE that copies every summed column plus three derived rates, RITU01 to
' RITU03. The SELECT list and the UPDATE list are linked only through the tb1_ aliases, so a
' column added to one must be added to the other. The read and all updates run between
' db.BeginTransaction and db.CommitTransaction, and any exception is rethrown with the method name
' prefixed.
Imports System.Data.Odbc

Partial Public Class ClsSummGpig


    ''' <summary>
    ''' Returns True whenever it returns at all: the Catch always rethrows, so a caller sees either
    ''' True or an exception, never False.
    ''' </summary>
    Public Function 合_GE合() As Boolean

        ' Declared outside the Try so the Finally block can dispose it; it stays Nothing if a
        ' failure occurs before ExecuteSql2 returns.
        Dim Reader As OdbcDataReader = Nothing
        ' Becomes True only after CommitTransaction has been called.
        Dim flg As Boolean = False

        Dim sel As String
        ' sel_key holds the WHERE and GROUP BY tail of the SELECT, while upd_key holds the per-row
        ' WHERE of each UPDATE.
        Dim sel_key As String
        Dim upd_key As String
        Dim upd As String
        ' Three rate slots, indexes 0 to 2, feeding RITU01, RITU02 and RITU03 in that order.
        Dim ritu(2) As Decimal
        Dim a_skbn1 As String
        Dim a_skbn2 As String

        ' Working copies: a_skbn1 is advanced month by month in the loop below, while gskbn1 and
        ' gskbn2 stay unchanged for the SELECT's between range.
        a_skbn1 = gskbn1
        a_skbn2 = gskbn2

        ' Do ... Loop Until tests at the bottom, so the body runs at least once, even when gskbn1
        ' is already past gskbn2.
        Do

            ' Called with the table name GETUE0, the year, the current month, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ,
            ' gikbn1 and gdiv; the UPDATE further down addresses GETUE0 rows by the same year,
            ' month, prefecture and hcd = gikbn1.
            cm.Data_Insert("GETUE0", gﾈﾝﾄﾞ, a_skbn1, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() _
                                    , gikbn1.ToString() _
                                    , gdiv.ToString())
            ' DateAdd reads the month text and returns a Date one month later; assigning it to the
            ' String variable turns it back into text, so the Loop Until test compares two
            ' Strings.
            a_skbn1 = DateAdd("m", 1, a_skbn1)

        Loop Until a_skbn1 > a_skbn2

        ' Single quotes in the year are doubled so the value stays inside its SQL string literal;
        ' the prefecture number goes in unquoted and is compared as a number.
        sel_key = " where tb1.nendo = '" & Replace(CStr(gﾈﾝﾄﾞ), "'", "''") & "' and tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()
        ' The month range is inclusive at both ends; the trailing "and" joins the insurer-mapping
        ' condition appended on the next line.
        sel_key = sel_key & " and tb1.tuki between '" & Replace(gskbn1, "'", "''") & "' and '" & Replace(gskbn2, "'", "''") & "' and "
        ' Correlated subquery: for each GETUE0 row it looks up NEWHCD in 保険者マスタ by that row's TCD
        ' and HCD, and keeps the row only when NEWHCD equals gikbn1. A row with no master entry
        ' gets NULL, which never compares equal, so it is left out of the sums.
        sel_key = sel_key & " (select NEWHCD from 保険者マスタ where  TCD = tb1.TCD and HCD = tb1.HCD) = " & gikbn1.ToString()
        ' Grouping by year, month and prefecture while leaving hcd out makes each result row the
        ' total over all insurers mapped to gikbn1 for one month. With year and prefecture fixed,
        ' that gives one row per month that has matching data.
        sel_key = sel_key & " group by nendo, tuki, tcd;"

        ' Every summed column gets a tb1_ alias, and the update loop reads values back only
        ' through these aliases, so each alias here must match a Reader lookup below.
        sel = "select "
        sel = sel & " NENDO"          '年度
        sel = sel & ",TUKI"           '月
        sel = sel & ",TCD"            '都道府県No
        sel = sel & ",sum(G0E001) as tb1_G0E001"      '①年間診療数計　　被保険者総数
        sel = sel & ",sum(G0E002) as tb1_G0E002"      '①①　　　　　　　うちﾀｰｹﾞｯﾄ集団(保険者ｶｯﾄをかける前)
        sel = sel & ",sum(G0E003) as tb1_G0E003"      '①②　　　　　　　上の内　40歳以上75歳未満(ﾀｰｹﾞｯﾄ対象者)
        sel = sel & ",sum(G0E004) as tb1_G0E004"      '②年間診療のないもの
        sel = sel & ",sum(G0E005) as tb1_G0E005"      '②②　　　　　　　うちﾀｰｹﾞｯﾄ集団(保険者ｶｯﾄをかける前)
        sel = sel & ",sum(G0E006) as tb1_G0E006"      '②③　　　　　　　上の内　40歳以上75歳未満(ﾀｰｹﾞｯﾄ対象者)
        sel = sel & ",sum(G0E007) as tb1_G0E007"      '③年間診療　男
        sel = sel & ",sum(G0E008) as tb1_G0E008"      '③③　　　　　　　うちﾀｰｹﾞｯﾄ集団(保険者ｶｯﾄをかける前)
        sel = sel & ",sum(G0E009) as tb1_G0E009"      '③②　　　　　　　上の内　40歳以上75歳未満(ﾀｰｹﾞｯﾄ対象者)
        sel = sel & ",sum(G0E010) as tb1_G0E010"      '④年間診療　女
        sel = sel & ",sum(G0E011) as tb1_G0E011"      '④④　　　　　　　うちﾀｰｹﾞｯﾄ集団(保険者ｶｯﾄをかける前)
        sel = sel & ",sum(G0E012) as tb1_G0E012"      '④②　　　　　　　上の内　40歳以上75歳未満(ﾀｰｹﾞｯﾄ対象者)
        sel = sel & ",sum(G0E013) as tb1_G0E013"      '⑤歯科について
        sel = sel & ",sum(G0E014) as tb1_G0E014"      '⑤①　　　　　　　(保険者ｶｯﾄをかける前)
        sel = sel & ",sum(G0E015) as tb1_G0E015"      '⑤②　　　　　　　ﾀｰｹﾞｯﾄ集団の内帝利子（40-74）｛ｸ｝
        sel = sel & ",sum(G0E016) as tb1_G0E016"      '(1)健診受診対象者数　被保険者
        sel = sel & ",sum(G0E017) as tb1_G0E017"      '(1) 　　うちﾀｰｹﾞｯﾄ集団の内　40-74
        sel = sel & ",sum(G0E018) as tb1_G0E018"      '　①動機付け支援　対象者（終了者＋中断者）
        sel = sel & ",sum(G0E019) as tb1_G0E019"      '　　 　　　　　　　ｳﾁﾀｰｹﾞｯﾄ集団の内　40-74
        sel = sel & ",sum(G0E020) as tb1_G0E020"      '　　②積極的支援　男、女対象者（終了者＋中断者）
        sel = sel & ",sum(G0E021) as tb1_G0E021"      '　　 　　　　　　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74
        sel = sel & ",sum(G0E022) as tb1_G0E022"      '②-1) 動機付け支援の終了者数（完了者数+3月時点の中断者数）
        sel = sel & ",sum(G0E023) as tb1_G0E023"      '　　　〃　　        ｳﾁﾀｰｹﾞｯﾄ集団の内　40-74
        sel = sel & ",sum(G0E024) as tb1_G0E024"      '②-2) 積極的支援の終了者数（完了者数+3月時点の中断者数）
        sel = sel & ",sum(G0E025) as tb1_G0E025"      '　　　〃　　        ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74
        sel = sel & ",sum(G0E026) as tb1_G0E026"      '②-3) 動機付け支援終了者数のうち、評価期間での実績に基づく評価が行われた人数 
        sel = sel & ",sum(G0E027) as tb1_G0E027"      '　　　〃　　        ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74
        sel = sel & ",sum(G0E028) as tb1_G0E028"      '②-4) 積極的支援終了者数のうち、評価期間での実績に基づく評価が行われた人数 
        sel = sel & ",sum(G0E029) as tb1_G0E029"      '　　　〃　　        ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74
        sel = sel & ",sum(G0E030) as tb1_G0E030"      '②-5) 動機付け支援終了者の内、積極的支援となったもの 
        sel = sel & ",sum(G0E031) as tb1_G0E031"      '　　　〃　　        ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74
        sel = sel & ",sum(G0E032) as tb1_G0E032"      '②-6) 積極的支援終了者の内、動機付け支援となったもの 
        sel = sel & ",sum(G0E033) as tb1_G0E033"      '　　　〃　　        ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74
        sel = sel & ",sum(G0E034) as tb1_G0E034"      '②-7) 終了者から次年度への対象者の継続数（終了者のうち、再度健診・特定保健指導の対象となった数）
        sel = sel & ",sum(G0E035) as tb1_G0E035"      '　　　〃　　        ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74
        sel = sel & ",sum(G0E036) as tb1_G0E036"      '　 特定保健指導対象者数 
        sel = sel & ",sum(G0E037) as tb1_G0E037"      '　　　〃　　        ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74
        sel = sel & ",sum(G0E038) as tb1_G0E038"      '①動機支D
        sel = sel & ",sum(G0E039) as tb1_G0E039"      '　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E040) as tb1_G0E040"      '②積極的D
        sel = sel & ",sum(G0E041) as tb1_G0E041"      '　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E042) as tb1_G0E042"      '(2)保健指導未利用者
        sel = sel & ",sum(G0E043) as tb1_G0E043"      '　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E044) as tb1_G0E044"      '(3)特定保健指導対象者辞加者数　　IF-(3)
        sel = sel & ",sum(G0E045) as tb1_G0E045"      '(3)特定保健指導対象者辞加者数　　EF-(3)
        sel = sel & ",sum(G0E046) as tb1_G0E046"      '　  　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 " 
        sel = sel & ",sum(G0E047) as tb1_G0E047"      '  1.労災，船員，会社員　　　若葉 
        sel = sel & ",sum(G0E048) as tb1_G0E048"      '(4)　特定保健指導利用者数　初回面談
        sel = sel & ",sum(G0E049) as tb1_G0E049"      ' 　　　　　　　　　　　　期間中に実施した者
        sel = sel & ",sum(G0E050) as tb1_G0E050"      '　　⑤　　"利用率 ｾｿｳ 「①/＊＊」100.0%"
        sel = sel & ",sum(G0E051) as tb1_G0E051"      '　　⑥　　"ｸｼｶﾂ 「②/＊＊」100.0%"
        sel = sel & ",sum(G0E052) as tb1_G0E052"      '　　⑦　　"ｺｾｲﾛ ARE1 「③/＊＊」100.0%"
        ' Column numbers are not contiguous: G0E053, G0E059, G0E065, G0E091 to G0E134, G0E145,
        ' G0E146, G0E158, G0E159 and G0E168 to G0E176 are neither summed nor written, so on the
        ' target row they keep whatever value they already hold.
        sel = sel & ",sum(G0E054) as tb1_G0E054"      'ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E055) as tb1_G0E055"      '　　　　　　　　　　　　期間中に実施した者
        sel = sel & ",sum(G0E056) as tb1_G0E056"      '　　　　　"利用率 ｾｿｳ 「(2)/(IF-(3))」100.0%"
        sel = sel & ",sum(G0E057) as tb1_G0E057"      '　　　　　"ｸｼｶﾂ 「(5)/(IF-(3))」100.0%"
        sel = sel & ",sum(G0E058) as tb1_G0E058"      '　　　　　"ｺｾｲﾛ「(6)/(IF-(3))」100.0%"
        sel = sel & ",sum(G0E060) as tb1_G0E060"      'ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E061) as tb1_G0E061"      '　　　　　　　　　　　　期間中に実施した者
        sel = sel & ",sum(G0E062) as tb1_G0E062"      '　　　　　"利用率 ｾｿｳ 「(2)/(EF-(3))」100.0%"
        sel = sel & ",sum(G0E063) as tb1_G0E063"      '　　　　　"ｸｼｶﾂ 「(5)/(EF-(3))」100.0%"
        sel = sel & ",sum(G0E064) as tb1_G0E064"      '　　　　　"ｺｾｲﾛ「(6)/(EF-(3))」100.0%"
        sel = sel & ",sum(G0E066) as tb1_G0E066"      'ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E067) as tb1_G0E067"      '　　　　　　　　　　　　期間中に実施した者
        sel = sel & ",sum(G0E068) as tb1_G0E068"      '　　　　　"利用率 ｾｿｳ 「(2)/(EF-(3))」100.0%"
        sel = sel & ",sum(G0E069) as tb1_G0E069"      '　　　　　"ｸｼｶﾂ 「(5)/(EF-(3))」100.0%"
        sel = sel & ",sum(G0E070) as tb1_G0E070"      '　　　　　"ｺｾｲﾛ「(6)/(EF-(3))」100.0%"
        sel = sel & ",sum(G0E071) as tb1_G0E071"      '②特保（初回面談分）終了者数　　被保険者総数
        sel = sel & ",sum(G0E072) as tb1_G0E072"      '　　　　　　　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E073) as tb1_G0E073"      '　　　　　特定保健指導の実施率の向上　人数「(71)/(2)+(48)」
        sel = sel & ",sum(G0E074) as tb1_G0E074"      '　　　　　　　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E075) as tb1_G0E075"      '　　　　　特定保健指導の実施率の向上　人数「(73)/(48)」
        sel = sel & ",sum(G0E076) as tb1_G0E076"      '　　　　　　　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E077) as tb1_G0E077"      '　　　　　特定保健指導の実施率の向上　人数「(73)/(48)」
        sel = sel & ",sum(G0E078) as tb1_G0E078"      '　　　　　　　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E079) as tb1_G0E079"      '特保（初回面談分）脱落人数
        sel = sel & ",sum(G0E080) as tb1_G0E080"      '　□　　　　　　脱落したもの
        sel = sel & ",sum(G0E081) as tb1_G0E081"      '　　　　　　　　　　（ウチ減量効果が
        sel = sel & ",sum(G0E082) as tb1_G0E082"      '　　　　　　　　　　認められる人数「(萩)」
        sel = sel & ",sum(G0E083) as tb1_G0E083"      '　　　　　　　　　　脱落したもの
        sel = sel & ",sum(G0E084) as tb1_G0E084"      '　　　　　　　　　　（ウチ減量効果が
        sel = sel & ",sum(G0E085) as tb1_G0E085"      '　　　　　　　　　　認められる人数「(萩)」
        sel = sel & ",sum(G0E086) as tb1_G0E086"      '　　　　　　　　　　脱落したもの
        sel = sel & ",sum(G0E087) as tb1_G0E087"      '　　　　　　　　　　（ウチ減量効果が
        sel = sel & ",sum(G0E088) as tb1_G0E088"      '　　　　　　　　　　認められる人数「(萩)」
        sel = sel & ",sum(G0E089) as tb1_G0E089"      '　　　　　　　　　　脱落したもの
        sel = sel & ",sum(G0E090) as tb1_G0E090"      '　　　　　　　　　　（ウチ減量効果が
        sel = sel & ",sum(G0E135) as tb1_G0E135"      ' っｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E136) as tb1_G0E136"      'っ　①利用率 ｾｿｳ 「(2)/(IF-(3))」100.0%
        sel = sel & ",sum(G0E137) as tb1_G0E137"      '　　　　　　　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E138) as tb1_G0E138"      'っ　②ｸｼｶﾂ 「(5)/(12-(3))」100.0%
        sel = sel & ",sum(G0E139) as tb1_G0E139"      '　　　　　　　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E140) as tb1_G0E140"      'っ　③ｺｾｲﾛ「(6)/(12-(3))」100.0%
        sel = sel & ",sum(G0E141) as tb1_G0E141"      '　　　　　　　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E142) as tb1_G0E142"      '　　　　　　　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E143) as tb1_G0E143"      '　　　　　　　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E144) as tb1_G0E144"      '　　　　　　　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E147) as tb1_G0E147"      '　　　　　　　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E148) as tb1_G0E148"      '　　　　　　　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E149) as tb1_G0E149"      '　　　　　　　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E150) as tb1_G0E150"      '　　　　　　　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        ' G0E150_A is the one suffixed column; it follows the same sum-and-alias pattern and is
        ' written back under the same name.
        sel = sel & ",sum(G0E150_A) as tb1_G0E150_A"      '　　　　　　　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E151) as tb1_G0E151"      '　　　　　　　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E152) as tb1_G0E152"      '　　　　　　　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E153) as tb1_G0E153"      '　　　　　　　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E154) as tb1_G0E154"      '　　　　　　　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E155) as tb1_G0E155"      '　　　　　　　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E156) as tb1_G0E156"      '　　　　　　　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E157) as tb1_G0E157"      '　　　　　　　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E160) as tb1_G0E160"      '　　　　2.一般国保＊＊
        sel = sel & ",sum(G0E161) as tb1_G0E161"      '　　　　3.その他の健康保険（　　　）
        sel = sel & ",sum(G0E162) as tb1_G0E162"      '       　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内
        sel = sel & ",sum(G0E163) as tb1_G0E163"      '　　　　4.一般国保＊＊
        sel = sel & ",sum(G0E164) as tb1_G0E164"      '　　　　5.その他の健康保険（　　　）
        sel = sel & ",sum(G0E165) as tb1_G0E165"      '　　　　　　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E166) as tb1_G0E166"      '特保（初回面談分）終了者数
        sel = sel & ",sum(G0E167) as tb1_G0E167"      '　　　　2.一般国保＊＊
        sel = sel & ",sum(G0E177) as tb1_G0E177"      '　　　　　　ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内
        sel = sel & ",sum(G0E178) as tb1_G0E178"      ' ９特保（2年目） 終了者数　被保険者総数
        sel = sel & ",sum(G0E179) as tb1_G0E179"      '　　　　　    ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内
        sel = sel & ",sum(G0E180) as tb1_G0E180"      '　　　　　    ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E181) as tb1_G0E181"      '　　　　　    ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E182) as tb1_G0E182"      '　　　　　    ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内 
        sel = sel & ",sum(G0E183) as tb1_G0E183"      '　　　　　    ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内
        sel = sel & ",sum(G0E184) as tb1_G0E184"      '　　　　　    ｳﾁﾀｰｹﾞｯﾄ集団の内  40-74の内

        ' The WHERE clause, the GROUP BY and the closing semicolon all come from sel_key, built
        ' above.
        sel = sel & " from GETUE0 as tb1"
        sel = sel & sel_key

        Try
            ' The SELECT and every UPDATE are issued after this call and before CommitTransaction,
            ' so a failure on any month reaches the Catch before CommitTransaction is called.
            db.BeginTransaction()

            ' The grouped result is read through this OdbcDataReader, and the UPDATE statements
            ' are issued on the same db object while the reader is still open.
            Reader = db.ExecuteSql2(sel, -1)

            ' With no matching rows the loop is skipped, and the method still reaches
            ' CommitTransaction and returns True without issuing any UPDATE.
            If Reader.HasRows = True Then
                Do While Reader.Read()

                    ' The key values come from the grouped row itself, so each UPDATE hits the
                    ' month that was just summed. Year and month are quoted text with quotes
                    ' doubled, while prefecture and hcd are appended as unquoted numbers.
                    upd_key = " where nendo = '" & Replace(Reader("nendo").ToString(), "'", "''") & "'"
                    upd_key = upd_key & " and tuki =  " & "'" & Replace(Reader("tuki").ToString(), "'", "''") & "'"

                    upd_key = upd_key & " and tcd = " & Reader("tcd")
                    ' hcd is gikbn1, the same code the SELECT matched against NEWHCD, so each
                    ' month's totals are written to the row for that mapped code.
                    upd_key = upd_key & " and hcd = " & gikbn1.ToString()

                    ' SET items are appended in the same column order as the SELECT, then the
                    ' three rates, then upd_key last.
                    upd = "update GETUE0 set "

                    ' Each sum is concatenated as the Reader value's text, so the SQL receives the
                    ' number in its string form; a column added to the SELECT also needs a line
                    ' here.
                    upd = upd & " G0E001 = " & Reader("tb1_G0E001")
                    upd = upd & ",G0E002 = " & Reader("tb1_G0E002")
                    upd = upd & ",G0E003 = " & Reader("tb1_G0E003")
                    upd = upd & ",G0E004 = " & Reader("tb1_G0E004")
                    upd = upd & ",G0E005 = " & Reader("tb1_G0E005")
                    upd = upd & ",G0E006 = " & Reader("tb1_G0E006")
                    upd = upd & ",G0E007 = " & Reader("tb1_G0E007")
                    upd = upd & ",G0E008 = " & Reader("tb1_G0E008")
                    upd = upd & ",G0E009 = " & Reader("tb1_G0E009")
                    upd = upd & ",G0E010 = " & Reader("tb1_G0E010")
                    upd = upd & ",G0E011 = " & Reader("tb1_G0E011")
                    upd = upd & ",G0E012 = " & Reader("tb1_G0E012")
                    upd = upd & ",G0E013 = " & Reader("tb1_G0E013")
                    upd = upd & ",G0E014 = " & Reader("tb1_G0E014")
                    upd = upd & ",G0E015 = " & Reader("tb1_G0E015")
                    upd = upd & ",G0E016 = " & Reader("tb1_G0E016")
                    upd = upd & ",G0E017 = " & Reader("tb1_G0E017")
                    upd = upd & ",G0E018 = " & Reader("tb1_G0E018")
                    upd = upd & ",G0E019 = " & Reader("tb1_G0E019")
                    upd = upd & ",G0E020 = " & Reader("tb1_G0E020")
                    upd = upd & ",G0E021 = " & Reader("tb1_G0E021")
                    upd = upd & ",G0E022 = " & Reader("tb1_G0E022")
                    upd = upd & ",G0E023 = " & Reader("tb1_G0E023")
                    upd = upd & ",G0E024 = " & Reader("tb1_G0E024")
                    upd = upd & ",G0E025 = " & Reader("tb1_G0E025")
                    upd = upd & ",G0E026 = " & Reader("tb1_G0E026")
                    upd = upd & ",G0E027 = " & Reader("tb1_G0E027")
                    upd = upd & ",G0E028 = " & Reader("tb1_G0E028")
                    upd = upd & ",G0E029 = " & Reader("tb1_G0E029")
                    upd = upd & ",G0E030 = " & Reader("tb1_G0E030")
                    upd = upd & ",G0E031 = " & Reader("tb1_G0E031")
                    upd = upd & ",G0E032 = " & Reader("tb1_G0E032")
                    upd = upd & ",G0E033 = " & Reader("tb1_G0E033")
                    upd = upd & ",G0E034 = " & Reader("tb1_G0E034")
                    upd = upd & ",G0E035 = " & Reader("tb1_G0E035")
                    upd = upd & ",G0E036 = " & Reader("tb1_G0E036")
                    upd = upd & ",G0E037 = " & Reader("tb1_G0E037")
                    upd = upd & ",G0E038 = " & Reader("tb1_G0E038")
                    upd = upd & ",G0E039 = " & Reader("tb1_G0E039")
                    upd = upd & ",G0E040 = " & Reader("tb1_G0E040")
                    upd = upd & ",G0E041 = " & Reader("tb1_G0E041")
                    upd = upd & ",G0E042 = " & Reader("tb1_G0E042")
                    upd = upd & ",G0E043 = " & Reader("tb1_G0E043")
                    upd = upd & ",G0E044 = " & Reader("tb1_G0E044")
                    upd = upd & ",G0E045 = " & Reader("tb1_G0E045")
                    upd = upd & ",G0E046 = " & Reader("tb1_G0E046")
                    upd = upd & ",G0E047 = " & Reader("tb1_G0E047")
                    upd = upd & ",G0E048 = " & Reader("tb1_G0E048")
                    upd = upd & ",G0E049 = " & Reader("tb1_G0E049")
                    upd = upd & ",G0E050 = " & Reader("tb1_G0E050")
                    upd = upd & ",G0E051 = " & Reader("tb1_G0E051")
                    upd = upd & ",G0E052 = " & Reader("tb1_G0E052")
                    ' G0E053 has no line here, matching its absence from the SELECT.
                    upd = upd & ",G0E054 = " & Reader("tb1_G0E054")
                    upd = upd & ",G0E055 = " & Reader("tb1_G0E055")
                    upd = upd & ",G0E056 = " & Reader("tb1_G0E056")
                    upd = upd & ",G0E057 = " & Reader("tb1_G0E057")
                    upd = upd & ",G0E058 = " & Reader("tb1_G0E058")
                    upd = upd & ",G0E060 = " & Reader("tb1_G0E060")
                    upd = upd & ",G0E061 = " & Reader("tb1_G0E061")
                    upd = upd & ",G0E062 = " & Reader("tb1_G0E062")
                    upd = upd & ",G0E063 = " & Reader("tb1_G0E063")
                    upd = upd & ",G0E064 = " & Reader("tb1_G0E064")
                    upd = upd & ",G0E066 = " & Reader("tb1_G0E066")
                    upd = upd & ",G0E067 = " & Reader("tb1_G0E067")
                    upd = upd & ",G0E068 = " & Reader("tb1_G0E068")
                    upd = upd & ",G0E069 = " & Reader("tb1_G0E069")
                    upd = upd & ",G0E070 = " & Reader("tb1_G0E070")
                    upd = upd & ",G0E071 = " & Reader("tb1_G0E071")
                    upd = upd & ",G0E072 = " & Reader("tb1_G0E072")
                    upd = upd & ",G0E073 = " & Reader("tb1_G0E073")
                    upd = upd & ",G0E074 = " & Reader("tb1_G0E074")
                    upd = upd & ",G0E075 = " & Reader("tb1_G0E075")
                    upd = upd & ",G0E076 = " & Reader("tb1_G0E076")
                    upd = upd & ",G0E077 = " & Reader("tb1_G0E077")
                    upd = upd & ",G0E078 = " & Reader("tb1_G0E078")
                    upd = upd & ",G0E079 = " & Reader("tb1_G0E079")
                    upd = upd & ",G0E080 = " & Reader("tb1_G0E080")
                    upd = upd & ",G0E081 = " & Reader("tb1_G0E081")
                    upd = upd & ",G0E082 = " & Reader("tb1_G0E082")
                    upd = upd & ",G0E083 = " & Reader("tb1_G0E083")
                    upd = upd & ",G0E084 = " & Reader("tb1_G0E084")
                    upd = upd & ",G0E085 = " & Reader("tb1_G0E085")
                    upd = upd & ",G0E086 = " & Reader("tb1_G0E086")
                    upd = upd & ",G0E087 = " & Reader("tb1_G0E087")
                    upd = upd & ",G0E088 = " & Reader("tb1_G0E088")
                    upd = upd & ",G0E089 = " & Reader("tb1_G0E089")
                    upd = upd & ",G0E090 = " & Reader("tb1_G0E090")
                    upd = upd & ",G0E135 = " & Reader("tb1_G0E135")
                    upd = upd & ",G0E136 = " & Reader("tb1_G0E136")
                    upd = upd & ",G0E137 = " & Reader("tb1_G0E137")
                    upd = upd & ",G0E138 = " & Reader("tb1_G0E138")
                    upd = upd & ",G0E139 = " & Reader("tb1_G0E139")
                    upd = upd & ",G0E140 = " & Reader("tb1_G0E140")
                    upd = upd & ",G0E141 = " & Reader("tb1_G0E141")
                    upd = upd & ",G0E142 = " & Reader("tb1_G0E142")
                    upd = upd & ",G0E143 = " & Reader("tb1_G0E143")
                    upd = upd & ",G0E144 = " & Reader("tb1_G0E144")
                    upd = upd & ",G0E147 = " & Reader("tb1_G0E147")
                    upd = upd & ",G0E148 = " & Reader("tb1_G0E148")
                    upd = upd & ",G0E149 = " & Reader("tb1_G0E149")
                    upd = upd & ",G0E150 = " & Reader("tb1_G0E150")
                    'PG集計で含まれていないため要注意
                    upd = upd & ",G0E150_A = " & Reader("tb1_G0E150_A")
                    upd = upd & ",G0E151 = " & Reader("tb1_G0E151")
                    upd = upd & ",G0E152 = " & Reader("tb1_G0E152")
                    upd = upd & ",G0E153 = " & Reader("tb1_G0E153")
                    upd = upd & ",G0E154 = " & Reader("tb1_G0E154")
                    upd = upd & ",G0E155 = " & Reader("tb1_G0E155")
                    upd = upd & ",G0E156 = " & Reader("tb1_G0E156")
                    upd = upd & ",G0E157 = " & Reader("tb1_G0E157")
                    upd = upd & ",G0E160 = " & Reader("tb1_G0E160")
                    upd = upd & ",G0E161 = " & Reader("tb1_G0E161")
                    upd = upd & ",G0E162 = " & Reader("tb1_G0E162")
                    upd = upd & ",G0E163 = " & Reader("tb1_G0E163")
                    upd = upd & ",G0E164 = " & Reader("tb1_G0E164")
                    upd = upd & ",G0E165 = " & Reader("tb1_G0E165")
                    upd = upd & ",G0E166 = " & Reader("tb1_G0E166")
                    upd = upd & ",G0E167 = " & Reader("tb1_G0E167")
                    upd = upd & ",G0E177 = " & Reader("tb1_G0E177")
                    upd = upd & ",G0E178 = " & Reader("tb1_G0E178")
                    upd = upd & ",G0E179 = " & Reader("tb1_G0E179")
                    upd = upd & ",G0E180 = " & Reader("tb1_G0E180")
                    upd = upd & ",G0E181 = " & Reader("tb1_G0E181")
                    upd = upd & ",G0E182 = " & Reader("tb1_G0E182")
                    upd = upd & ",G0E183 = " & Reader("tb1_G0E183")
                    upd = upd & ",G0E184 = " & Reader("tb1_G0E184")

                    ' First rate: G0E049 / (G0E048 − G0E137) × 100. When the denominator is 0 the
                    ' chosen value is 0. Otherwise the ratio is formatted with two decimals, and
                    ' VB turns that text back into a number for the > test; above 999.99 it is
                    ' capped at 999.99, else the raw ratio is kept, and the result goes to
                    ' cm.Round with 2 and 0. Example: 30 / (50 − 10) × 100 = 75, formatted as
                    ' 000000000075.00, which is under the cap, so 75.
                    ritu(0) = cm.Round(IIf(Val(Reader("tb1_G0E048")) - Val(Reader("tb1_G0E137")) = 0, 0, _
                          IIf(String.Format("{0:000000000000.00}", Reader("tb1_G0E049") / _
                                                (Val(Reader("tb1_G0E048")) - Val(Reader("tb1_G0E137"))) * 100) > 999.99, 999.99, _
                                   Reader("tb1_G0E049") / (Val(Reader("tb1_G0E048")) - Val(Reader("tb1_G0E137"))) * 100)), 2, 0)


                    ' Second rate, same scheme: G0E055 / (G0E054 − G0E138) × 100, giving 0 for a
                    ' zero denominator and capped at 999.99 from above. Example: 12 / (40 − 16) ×
                    ' 100 = 50.
                    ritu(1) = cm.Round(IIf(Val(Reader("tb1_G0E054")) - Val(Reader("tb1_G0E138")) = 0, 0, _
                          IIf(String.Format("{0:000000000000.00}", Reader("tb1_G0E055") / _
                                                (Val(Reader("tb1_G0E054")) - Val(Reader("tb1_G0E138"))) * 100) > 999.99, 999.99, _
                                   Reader("tb1_G0E055") / (Val(Reader("tb1_G0E054")) - Val(Reader("tb1_G0E138"))) * 100)), 2, 0)


                    ' Third rate, same scheme: G0E061 / (G0E060 − G0E139) × 100. The cap applies
                    ' only from above, so a negative denominator yields a negative rate that
                    ' passes through here unchanged. Example: 9 / (20 − 2) × 100 = 50.
                    ritu(2) = cm.Round(IIf(Val(Reader("tb1_G0E060")) - Val(Reader("tb1_G0E139")) = 0, 0, _
                          IIf(String.Format("{0:000000000000.00}", Reader("tb1_G0E061") / _
                                                (Val(Reader("tb1_G0E060")) - Val(Reader("tb1_G0E139"))) * 100) > 999.99, 999.99, _
                                   Reader("tb1_G0E061") / (Val(Reader("tb1_G0E060")) - Val(Reader("tb1_G0E139"))) * 100)), 2, 0)

                    '小数点以降制御追加
                    upd = upd & ",RITU01 = " & IIf(
                                Convert.ToDouble(Math.Abs(ritu(0))) > 999.99, "999.99", ritu(0).ToString())
                    ' Each RITU value gets a second check, this time on the absolute value: beyond
                    ' ±999.99 the text 999.99 is written, otherwise the rounded rate's ToString.
                    ' Example: −1200 has Abs 1200 > 999.99, so 999.99 is written, while −50.25 is
                    ' written as −50.25.
                    upd = upd & ",RITU02 = " & IIf(
                                Convert.ToDouble(Math.Abs(ritu(1))) > 999.99, "999.99", ritu(1).ToString())
                    upd = upd & ",RITU03 = " & IIf(
                                Convert.ToDouble(Math.Abs(ritu(2))) > 999.99, "999.99", ritu(2).ToString())

                    ' The WHERE clause is appended last, after every SET item including the three
                    ' rates.
                    upd = upd & upd_key

                    ' One UPDATE is issued per grouped month, each separately, inside the read
                    ' loop.
                    db.ExecuteSql(upd, -1)


                Loop
            End If

            ' Reached only after every month's UPDATE has run without an exception.
            db.CommitTransaction()

            ' Set after the commit call, so True is returned only when the whole run completed.
            flg = True
            ' Exit Try jumps straight to Finally, so the reader is disposed on the success path as
            ' well.
            Exit Try

        Catch ex As Exception
            ' db.RollbackTransaction is called only when ConFlg is True; with ConFlg False the
            ' exception is still rethrown on the next line.
            If ConFlg = True Then db.RollbackTransaction()
            ' Prefixes the method name to the message and keeps the original exception as
            ' InnerException, so the caller receives every failure as an exception.
            Throw New Exception("合_GE合 " & ex.Message, ex)
        Finally
            ' Runs on both success and failure; the Nothing check covers a failure that occurs
            ' before ExecuteSql2 returns a reader.
            If Reader IsNot Nothing Then Reader.Dispose()
        End Try

        合_GE合 = flg

    End Function

End Class
