' Builds one SQL SELECT for each of three print jobs and passes it to PrintExec under a per-report
' key. Each query reads one form table aliased tb1 and left-joins the insurer master, the
' prefecture master, a status subquery and three GENGO lookups. Rows are filtered by the fields
' gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, gikbn1 and gﾈﾝｹﾞﾂ, which are written into the SQL text as
' literals rather than bound as parameters. Those fields must therefore hold their values before
' any of the functions is called. Each function returns True only when PrintExec returns True for
' its query.
Partial Public Class ClsPrintk
    Inherits System.Web.UI.Page

    '基023印刷ﾃﾞｰﾀ設定
    Public Function 基023印_Print() As Boolean

        基023印_Print = False

        'SQL作成
        Dim SQLstr As String = ""
        ' 基023印_Print starts at False and turns True only if PrintExec returns True. Building the
        ' string happens outside the Try, so an exception thrown while computing wstuki reaches
        ' the caller unwrapped; only a PrintExec failure gets the report prefix.
        SQLstr = "select "

        ' Every output column is aliased as its table alias, an underscore and the column name.
        ' This keeps names unique across the joined tables: hm1.TNM and tm1.TNM come back as
        ' hm1_TNM and tm1_TNM instead of colliding.
        SQLstr &= " tb1.年度 as tb1_年度"

        SQLstr &= ",tb1.H056 as tb1_H056"
        SQLstr &= ",tb1.H057 as tb1_H057"
        SQLstr &= ",tb1.H058 as tb1_H058"
        SQLstr &= ",tb1.H059 as tb1_H059"
        SQLstr &= ",tb1.H022 as tb1_H022"    '2019/06/06追加
        SQLstr &= ",tb1.H041 as tb1_H041"    '2019/12/17追加

        SQLstr &= ",tb1.H011 as tb1_H011"
        SQLstr &= ",tb1.H012 as tb1_H012"
        SQLstr &= ",tb1.H013 as tb1_H013"
        SQLstr &= ",tb1.H014 as tb1_H014"
        SQLstr &= ",tb1.H015 as tb1_H015"
        SQLstr &= ",tb1.H016 as tb1_H016"
        SQLstr &= ",tb1.H017 as tb1_H017"
        SQLstr &= ",tb1.H018 as tb1_H018"
        SQLstr &= ",tb1.H019 as tb1_H019"
        SQLstr &= ",tb1.H020 as tb1_H020"
        SQLstr &= ",tb1.H071 as tb1_H071"
        SQLstr &= ",tb1.H078 as tb1_H078" '** 2019.7.24 ***
        SQLstr &= ",tb1.H079 as tb1_H079" '** 2019.7.24 ***
        SQLstr &= ",tb1.H080 as tb1_H080" '** 2019.7.24 ***
        SQLstr &= ",tb1.H081 as tb1_H081" '** 2019.7.24 ***
        SQLstr &= ",tb1.H088 as tb1_H088" '** 2019.7.24 ***
        SQLstr &= ",tb1.H089 as tb1_H089" '** 2019.7.24 ***
        SQLstr &= ",tb1.H090 as tb1_H090" '** 2019.7.24 ***
        SQLstr &= ",tb1.H091 as tb1_H091" '** 2019.7.24 ***
        SQLstr &= ",tb1.H092 as tb1_H092" '** 2019.7.24 ***
        SQLstr &= ",tb1.H093 as tb1_H093" '** 2019.7.24 ***
        SQLstr &= ",tb1.H094 as tb1_H094" '** 2019.7.24 ***
        SQLstr &= ",tb1.H095 as tb1_H095" '** 2019.7.24 ***
        SQLstr &= ",tb1.H096 as tb1_H096" '** 2019.7.24 ***
        SQLstr &= ",tb1.H097 as tb1_H097" '** 2019.7.24 ***
        SQLstr &= ",tb1.H098 as tb1_H098" '** 2019.7.24 ***
        SQLstr &= ",tb1.H099 as tb1_H099" '** 2019.7.24 ***
        SQLstr &= ",tb1.H100 as tb1_H100" '** 2019.7.24 ***

        ' The 都道府県番号 and 保険者番号 columns are returned as well as used in the joins and WHERE, so
        ' each printed row carries its own keys.
        SQLstr &= ",tb1.都道府県番号 as tb1_都道府県番号"
        SQLstr &= ",tb1.保険者番号 as tb1_保険者番号"
        SQLstr &= ",tb1.省令8条 as tb1_省令8条"
        SQLstr &= ",tb1.H060 as tb1_H060"

        '2021/06/25 以下追加
        SQLstr &= ",tb1.A114 as tb1_A114"
        ' 基023 returns the A114 to A120 columns as plain values, while 基024 also returns the
        ' A-suffixed and B-suffixed versions of some of them.
        SQLstr &= ",tb1.A115 as tb1_A115"
        SQLstr &= ",tb1.A116 as tb1_A116"
        SQLstr &= ",tb1.A117 as tb1_A117"
        SQLstr &= ",tb1.A118 as tb1_A118"
        SQLstr &= ",tb1.A119 as tb1_A119"
        SQLstr &= ",tb1.A120 as tb1_A120"

        SQLstr &= ",tb1.H023 as tb1_H023"
        SQLstr &= ",tb1.H024 as tb1_H024"
        SQLstr &= ",tb1.H025 as tb1_H025"
        SQLstr &= ",tb1.H026 as tb1_H026"
        SQLstr &= ",tb1.H027 as tb1_H027"
        SQLstr &= ",tb1.H028 as tb1_H028"
        SQLstr &= ",tb1.H029 as tb1_H029"
        SQLstr &= ",tb1.H030 as tb1_H030"

        SQLstr &= ",tb1.A111 as tb1_A111"
        SQLstr &= ",tb1.A112 as tb1_A112"
        SQLstr &= ",tb1.A113 as tb1_A113"

        ' These are left joins, so a tb1 row with no matching master row is still returned, with
        ' null in the hm1 and tm1 columns.
        SQLstr &= ", hm1.TNM as hm1_TNM"
        SQLstr &= ", hm1.HNM as hm1_HNM"
        SQLstr &= ", tm1.TNM as tm1_TNM"
        ' Uses oldhcd when it is positive and hcd otherwise, formatted with 'FM000' to three
        ' zero-padded digits. For example, oldhcd 12 gives "012", and oldhcd 0 with hcd 7 gives
        ' "007". With no hm1 match, the comparison with null is not true, so the else branch runs
        ' on a null hcd and the result is null.
        SQLstr &= ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        SQLstr &= ", jm1.印刷Ｆ as jm1_印刷F"
        SQLstr &= ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' 'HH24:MI:SS' renders the time on a 24-hour clock, so an afternoon check time reads
        ' 14:05:00 rather than 02:05:00.
        SQLstr &= ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        ' gm1, gm2 and gm3 give the GENGO row and its start date for three dates: gﾈﾝﾄﾞ, gﾈﾝｹﾞﾂ
        ' and wstuki, in that order.
        SQLstr &= ", gm1.GENGO as gm1_GENGO"
        SQLstr &= ", gm1.SDATE as gm1_SDATE"
        SQLstr &= ", gm2.GENGO as gm2_GENGO"
        SQLstr &= ", gm2.SDATE as gm2_SDATE"
        SQLstr &= ", gm3.GENGO as gm3_GENGO"
        SQLstr &= ", gm3.SDATE as gm3_SDATE"

        ' Moves gﾈﾝｹﾞﾂ back three months when gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is 0, 999 or in 1 to 299, and back two
        ' months otherwise. For example, 150 with gﾈﾝｹﾞﾂ in month 7 gives month 4, while 300 gives
        ' month 5. Values such as 1000 or negatives also take the two-month branch. IIf evaluates
        ' both DateAdd calls before picking one. DateAdd keeps the day where it can and clamps to
        ' the month's last day, so a 31st becomes a 30th when needed.
        Dim wstuki As Date = IIf(((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999), DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ)) '2019/11/15 H31年5月様式による
        ' wstuki is written into the SELECT list as a quoted literal, so every row carries the
        ' same stuki text. It uses VB's default Date-to-String conversion, not the yyyyMMdd format
        ' that the gm3 join uses.
        SQLstr &= ",'" & wstuki & "' as stuki"

        ' tb1 is the only source of rows; every other table is left-joined to it, so joins never
        ' remove tb1 rows.
        SQLstr &= " from 様式23H0 as tb1"
        SQLstr &= " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        SQLstr &= " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The GROUP BY lists every selected column, so identical status rows collapse to one and
        ' do not multiply tb1 rows. Rows that differ in 印刷Ｆ, ﾁｪｯｸ日付 or ﾁｪｯｸ時間 still stay separate.
        ' DIV='K' is in the ON clause, so a missing status row leaves the jm1 columns null instead
        ' of dropping the tb1 row.
        SQLstr &= " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' SDATE and EDATE are compared as yyyyMMdd strings; with eight fixed-width digits, string
        ' order matches date order. The join has no condition on tb1, so its result is attached to
        ' every row. No matching range gives null gm1 columns, and two overlapping ranges would
        ' double each row.
        SQLstr &= " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        SQLstr &= " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        SQLstr &= " left join GENGO as gm3 on gm3.SDATE <= '" & wstuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & wstuki.ToString("yyyyMMdd") & "'"

        ' gikbn1 is inlined, so each branch starts with a constant test such as "0 = 0". With
        ' gikbn1 0 and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ 12, only 保険者番号 12 qualifies. With gikbn1 1, every insurer in
        ' the prefecture whose 保険者マスタ.SEL is 1 qualifies. Any other value matches nothing. The
        ' scalar subqueries must yield at most one row each. A missing 基様式選択表 row gives null,
        ' which is not equal to 1, so that insurer is excluded. 年度 is compared with gﾈﾝﾄﾞ's
        ' default string conversion, not yyyyMMdd.
        SQLstr &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " _
                 & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " " _
                 & " and  (( " & gikbn1.ToString & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") " _
                 & " or  ( " & gikbn1.ToString & " = 1 " _
                 & " and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号 " _
                 & " and  HCD = tb1.保険者番号)  = 1)) " _
                 & " and   (select Y023 from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "'" _
                 & " and  TCD = tb1.都道府県番号 " _
                 & " and  HCD = tb1.保険者番号)  = 1"

        ' With 年度 and 都道府県番号 fixed by the WHERE clause, ordering effectively runs by 保険者番号. This
        ' matters when gikbn1 is 1 and several insurers are returned.
        SQLstr &= " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"
        SQLstr &= ";"

        Try
            ' The first argument is the report key that PrintExec receives with the SQL; the same
            ' text prefixes the error message below.
            If PrintExec("基023印", SQLstr) = True Then
                基023印_Print = True
            End If

        Catch ex As Exception
            ' Prepends the report key directly to the original message with no separator and keeps
            ' the original as the inner exception for its stack trace.
            Throw New Exception("基023印" & ex.Message, ex)
        End Try

    End Function

    ' データ設定
    Public Function 基024印_Print() As Boolean

        基024印_Print = False

        'SQL作成
        Dim SQLstr As String = ""
        ' 基024印_Print follows the same steps as 基023印_Print but reads 様式24H0 and gates rows on
        ' 基様式選択表.Y024. It selects many more columns, including A-suffixed and B-suffixed variants.
        ' Its return value and exception wrapping work the same way.
        SQLstr = "select "

        SQLstr &= " tb1.年度 as tb1_年度"

        SQLstr &= ",tb1.H056 as tb1_H056"
        SQLstr &= ",tb1.H057 as tb1_H057"
        SQLstr &= ",tb1.H058 as tb1_H058"
        SQLstr &= ",tb1.H059 as tb1_H059"
        SQLstr &= ",tb1.H022 as tb1_H022"
        SQLstr &= ",tb1.H041 as tb1_H041"

        SQLstr &= ",tb1.H011 as tb1_H011"
        SQLstr &= ",tb1.H012 as tb1_H012"
        SQLstr &= ",tb1.H013 as tb1_H013"
        SQLstr &= ",tb1.H014 as tb1_H014"
        SQLstr &= ",tb1.H015 as tb1_H015"
        SQLstr &= ",tb1.H016 as tb1_H016"
        SQLstr &= ",tb1.H017 as tb1_H017"
        SQLstr &= ",tb1.H018 as tb1_H018"
        SQLstr &= ",tb1.H019 as tb1_H019"
        SQLstr &= ",tb1.H020 as tb1_H020"
        SQLstr &= ",tb1.H071 as tb1_H071"
        SQLstr &= ",tb1.H078 as tb1_H078" '** 2019.7.24 ***
        SQLstr &= ",tb1.H079 as tb1_H079" '** 2019.7.24 ***
        SQLstr &= ",tb1.H080 as tb1_H080" '** 2019.7.24 ***
        SQLstr &= ",tb1.H081 as tb1_H081" '** 2019.7.24 ***
        SQLstr &= ",tb1.H088 as tb1_H088" '** 2019.7.24 ***
        SQLstr &= ",tb1.H089 as tb1_H089" '** 2019.7.24 ***
        SQLstr &= ",tb1.H090 as tb1_H090" '** 2019.7.24 ***
        SQLstr &= ",tb1.H091 as tb1_H091" '** 2019.7.24 ***
        SQLstr &= ",tb1.H092 as tb1_H092" '** 2019.7.24 ***
        SQLstr &= ",tb1.H093 as tb1_H093" '** 2019.7.24 ***
        SQLstr &= ",tb1.H094 as tb1_H094" '** 2019.7.24 ***
        SQLstr &= ",tb1.H095 as tb1_H095" '** 2019.7.24 ***
        SQLstr &= ",tb1.H096 as tb1_H096" '** 2019.7.24 ***
        SQLstr &= ",tb1.H097 as tb1_H097" '** 2019.7.24 ***
        SQLstr &= ",tb1.H098 as tb1_H098" '** 2019.7.24 ***
        SQLstr &= ",tb1.H099 as tb1_H099" '** 2019.7.24 ***
        SQLstr &= ",tb1.H100 as tb1_H100" '** 2019.7.24 ***

        SQLstr &= ",tb1.都道府県番号 as tb1_都道府県番号"
        SQLstr &= ",tb1.保険者番号 as tb1_保険者番号"
        SQLstr &= ",tb1.省令8条 as tb1_省令8条"
        SQLstr &= ",tb1.H060 as tb1_H060"

        ' The suffixed columns come from the same tb1 row as their base columns; the single-letter
        ' comments give the label each one is paired with.
        SQLstr &= ",tb1.H014A as tb1_H014A" 'A
        SQLstr &= ",tb1.H013A as tb1_H013A" 'B
        SQLstr &= ",tb1.H015A as tb1_H015A" 'C
        SQLstr &= ",tb1.H016A as tb1_H016A" 'D
        SQLstr &= ",tb1.H081A as tb1_H081A" 'E
        SQLstr &= ",tb1.H088A as tb1_H088A" 'F
        SQLstr &= ",tb1.H089A as tb1_H089A" 'G
        SQLstr &= ",tb1.H090A as tb1_H090A" 'H
        SQLstr &= ",tb1.H092A as tb1_H092A" 'I
        SQLstr &= ",tb1.H095A as tb1_H095A" 'J
        SQLstr &= ",tb1.H098A as tb1_H098A" 'K

        SQLstr &= ",tb1.A111 as tb1_A111" 'L
        SQLstr &= ",tb1.A112 as tb1_A112" 'M
        SQLstr &= ",tb1.A113 as tb1_A113" 'N

        SQLstr &= ",tb1.A114 as tb1_A114" 'O
        SQLstr &= ",tb1.A115 as tb1_A115" 'P
        SQLstr &= ",tb1.A116 as tb1_A116" 'Q
        SQLstr &= ",tb1.A117 as tb1_A117" 'R
        SQLstr &= ",tb1.A118 as tb1_A118" 'S
        SQLstr &= ",tb1.A119 as tb1_A119" 'T
        SQLstr &= ",tb1.A120 as tb1_A120" 'U

        ' Each of these three is fetched once, next to the groups of plain columns listed above.
        SQLstr &= ",tb1.A112A as tb1_A112A" 'B-D
        SQLstr &= ",tb1.A115A as tb1_A115A" 'G-I
        SQLstr &= ",tb1.A118A as tb1_A118A" 'L-N

        SQLstr &= ",tb1.H023 as tb1_H023"
        SQLstr &= ",tb1.H024 as tb1_H024"
        SQLstr &= ",tb1.H025 as tb1_H025"
        SQLstr &= ",tb1.H026 as tb1_H026"
        SQLstr &= ",tb1.H027 as tb1_H027"
        SQLstr &= ",tb1.H028 as tb1_H028"
        SQLstr &= ",tb1.H029 as tb1_H029"
        SQLstr &= ",tb1.H030 as tb1_H030"

        SQLstr &= ",tb1.H024A as tb1_H024A" 'V
        SQLstr &= ",tb1.H023A as tb1_H023A" 'W
        SQLstr &= ",tb1.H025A as tb1_H025A" 'X
        SQLstr &= ",tb1.H026A as tb1_H026A" 'Y

        SQLstr &= ",tb1.H092B as tb1_H092B" 'Z
        SQLstr &= ",tb1.H013B as tb1_H013B" 'AA
        SQLstr &= ",tb1.H014B as tb1_H014B" 'AB
        SQLstr &= ",tb1.H015B as tb1_H015B" 'AC
        SQLstr &= ",tb1.H016B as tb1_H016B" 'AD
        SQLstr &= ",tb1.H023B as tb1_H023B" 'AE
        SQLstr &= ",tb1.H024B as tb1_H024B" 'AF
        SQLstr &= ",tb1.H025B as tb1_H025B" 'AG
        SQLstr &= ",tb1.H026B as tb1_H026B" 'AH
        SQLstr &= ",tb1.H081B as tb1_H081B" 'AI
        SQLstr &= ",tb1.H088B as tb1_H088B" 'AJ
        SQLstr &= ",tb1.H089B as tb1_H089B" 'AK
        SQLstr &= ",tb1.H090B as tb1_H090B" 'AL
        SQLstr &= ",tb1.H095B as tb1_H095B" 'AM
        SQLstr &= ",tb1.H098B as tb1_H098B" 'AN
        SQLstr &= ",tb1.A112B as tb1_A112B" 'AO
        SQLstr &= ",tb1.A115B as tb1_A115B" 'AP
        SQLstr &= ",tb1.A118B as tb1_A118B" 'AQ

        SQLstr &= ",tb1.H091A as tb1_H091A" 'AR
        SQLstr &= ",tb1.H094A as tb1_H094A" 'AS
        SQLstr &= ",tb1.H097A as tb1_H097A" 'AT
        SQLstr &= ",tb1.A111A as tb1_A111A" 'AU
        SQLstr &= ",tb1.A114A as tb1_A114A" 'AV
        SQLstr &= ",tb1.A117A as tb1_A117A" 'AW

        SQLstr &= ",tb1.H071A as tb1_H071A" 'AX
        SQLstr &= ",tb1.H078A as tb1_H078A" 'AY
        SQLstr &= ",tb1.H079A as tb1_H079A" 'AZ
        SQLstr &= ",tb1.H080A as tb1_H080A" 'BA

        ' These four are selected only by 基024; 基023 does not return them.
        SQLstr &= ",tb1.H037 as tb1_H037" 'BC 2019.10.31
        SQLstr &= ",tb1.H038 as tb1_H038" 'BD 2019.10.31
        SQLstr &= ",tb1.H039 as tb1_H039" 'BE 2019.10.31
        SQLstr &= ",tb1.H040 as tb1_H040" 'BF 2019.10.31

        SQLstr &= ",tb1.H047 as tb1_H047" 'AX 2019.12.12
        SQLstr &= ",tb1.H048 as tb1_H048" 'AY 2019.12.12
        SQLstr &= ",tb1.H049 as tb1_H049" 'AZ 2019.12.12
        SQLstr &= ",tb1.H050 as tb1_H050" 'BA 2019.12.12

        SQLstr &= ",tb1.H056A as tb1_H056A" 'BB 2019.12.25A

        ' The master, status and GENGO columns match 基023 exactly, so any change to this block or
        ' its joins must be repeated in all three functions.
        SQLstr &= ", hm1.TNM as hm1_TNM"
        SQLstr &= ", hm1.HNM as hm1_HNM"
        SQLstr &= ", tm1.TNM as tm1_TNM"
        SQLstr &= ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        SQLstr &= ", jm1.印刷Ｆ as jm1_印刷F"
        SQLstr &= ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        SQLstr &= ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        SQLstr &= ", gm1.GENGO as gm1_GENGO"
        SQLstr &= ", gm1.SDATE as gm1_SDATE"
        SQLstr &= ", gm2.GENGO as gm2_GENGO"
        SQLstr &= ", gm2.SDATE as gm2_SDATE"
        SQLstr &= ", gm3.GENGO as gm3_GENGO"
        SQLstr &= ", gm3.SDATE as gm3_SDATE"

        ' Same three-or-two-month rule as in 基023, repeated here, so the 299, 0 and 999 limits
        ' must be changed in each function together.
        Dim wstuki As Date = IIf(((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999), DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ)) '2019/11/15 H31年5月様式による
        ' This is the same default-format literal as in 基023, giving one stuki value for all rows.
        SQLstr &= ",'" & wstuki & "' as stuki"

        ' 様式24H0 is the table here; 基025 reads a different table, 様式24H.
        SQLstr &= " from 様式24H0 as tb1"
        SQLstr &= " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        SQLstr &= " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The same grouped status subquery and DIV='K' condition as in 基023, so rows with no
        ' status record keep null jm1 columns.
        SQLstr &= " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        SQLstr &= " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        SQLstr &= " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        ' gm3 depends on wstuki, so it must be computed before this line is appended; here that
        ' happens at the wstuki declaration above.
        SQLstr &= " left join GENGO as gm3 on gm3.SDATE <= '" & wstuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & wstuki.ToString("yyyyMMdd") & "'"

        ' Only the selection column differs from 基023: Y024 instead of Y023. The gikbn1 branches,
        ' null handling and single-row subquery rule are the same.
        SQLstr &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " _
                 & "  and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " " _
                 & "  and   (( " & gikbn1.ToString & " = 0 " _
                 & "  and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") " _
                 & " or  ( " & gikbn1.ToString & " = 1 " _
                 & "  and    (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号 " _
                 & "  and   HCD = tb1.保険者番号)  = 1)) " _
                 & "  and    (select Y024 from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "'" _
                 & "  and   TCD = tb1.都道府県番号 " _
                 & "  and   HCD = tb1.保険者番号)  = 1"

        ' This orders only by 保険者番号. It gives the same sequence as the three-key ORDER BY in the
        ' other functions, because the WHERE clause already fixes 年度 and 都道府県番号.
        SQLstr &= " ORDER BY tb1.保険者番号 "
        SQLstr &= ";"

        Try
            ' Uses the key "基024印", which must match the key used in the exception message below.
            If PrintExec("基024印", SQLstr) = True Then
                基024印_Print = True
            End If

        Catch ex As Exception
            ' Wraps with the "基024印" prefix and keeps the original exception as the inner one.
            Throw New Exception("基024印" & ex.Message, ex)
        End Try

    End Function ' データ設定

    '基様式025印刷ﾃﾞｰﾀ設定
    Public Function 基025印_Print() As Boolean

        基025印_Print = False

        'SQL作成
        Dim SQLstr As String = ""
        ' 基025印_Print reads 様式24H and gates rows on 基様式選択表.Y025. It has its own column list but
        ' the same joins, wstuki rule, filter and return handling as the other two functions.
        SQLstr = "select "

        SQLstr &= " tb1.年度 as tb1_年度"
        SQLstr &= ",tb1.H017 as tb1_H017" '口座名

        SQLstr &= ",tb1.都道府県番号 as tb1_都道府県番号"
        SQLstr &= ",tb1.保険者番号 as tb1_保険者番号"
        SQLstr &= ",tb1.省令8条 as tb1_省令8条"
        SQLstr &= ",tb1.H018 as tb1_H018"
        SQLstr &= ",tb1.H019 as tb1_H019"

        SQLstr &= ",tb1.H014 as tb1_H014"   '印刷内容
        SQLstr &= ",tb1.H015 as tb1_H015"   '　　〃
        SQLstr &= ",tb1.H016 as tb1_H016"   '　　〃

        SQLstr &= ",tb1.H024 as tb1_H024"   '印刷内容
        SQLstr &= ",tb1.H025 as tb1_H025"   '　　〃
        SQLstr &= ",tb1.H026 as tb1_H026"   '　　〃

        ' The H columns from here on are selected in the listed order, which is not always
        ' numeric, for example H173 before H171, and H126 before H125. Aliases carry the column
        ' names, so a reader that looks columns up by alias does not depend on this order.
        SQLstr &= ",tb1.H034 as tb1_H034"
        SQLstr &= ",tb1.H036 as tb1_H036"
        SQLstr &= ",tb1.H047 as tb1_H047"
        SQLstr &= ",tb1.H048 as tb1_H048"
        SQLstr &= ",tb1.H049 as tb1_H049"
        SQLstr &= ",tb1.H044 as tb1_H044"
        SQLstr &= ",tb1.H045 as tb1_H045"
        SQLstr &= ",tb1.H046 as tb1_H046"
        SQLstr &= ",tb1.H054 as tb1_H054"
        SQLstr &= ",tb1.H055 as tb1_H055"

        SQLstr &= ",tb1.H056 as tb1_H056"
        SQLstr &= ",tb1.H064 as tb1_H064"
        SQLstr &= ",tb1.H066 as tb1_H066"

        SQLstr &= ",tb1.H071 as tb1_H071" '総賦課額
        SQLstr &= ",tb1.H072 as tb1_H072"
        SQLstr &= ",tb1.H073 as tb1_H073"
        SQLstr &= ",tb1.H074 as tb1_H074"

        SQLstr &= ",tb1.H087 as tb1_H087" '総賦課額
        SQLstr &= ",tb1.H088 as tb1_H088"
        SQLstr &= ",tb1.H089 as tb1_H089"

        SQLstr &= ",tb1.H084 as tb1_H084"
        SQLstr &= ",tb1.H085 as tb1_H085"
        SQLstr &= ",tb1.H086 as tb1_H086"

        SQLstr &= ",tb1.H094 as tb1_H094"
        SQLstr &= ",tb1.H095 as tb1_H095"
        SQLstr &= ",tb1.H096 as tb1_H096"

        SQLstr &= ",tb1.H104 as tb1_H104"
        SQLstr &= ",tb1.H106 as tb1_H106"
        SQLstr &= ",tb1.H114 as tb1_H114"
        SQLstr &= ",tb1.H124 as tb1_H124"
        SQLstr &= ",tb1.H134 as tb1_H134"
        SQLstr &= ",tb1.H144 as tb1_H144"
        SQLstr &= ",tb1.H154 as tb1_H154"
        SQLstr &= ",tb1.H164 as tb1_H164"
        SQLstr &= ",tb1.H173 as tb1_H173"
        SQLstr &= ",tb1.H171 as tb1_H171"
        SQLstr &= ",tb1.H172 as tb1_H172"

        SQLstr &= ",tb1.H115 as tb1_H115"
        SQLstr &= ",tb1.H116 as tb1_H116"
        SQLstr &= ",tb1.H126 as tb1_H126"
        SQLstr &= ",tb1.H125 as tb1_H125"
        SQLstr &= ",tb1.H135 as tb1_H135"
        SQLstr &= ",tb1.H136 as tb1_H136"
        SQLstr &= ",tb1.H146 as tb1_H146"
        SQLstr &= ",tb1.H145 as tb1_H145"
        SQLstr &= ",tb1.H155 as tb1_H155"
        SQLstr &= ",tb1.H156 as tb1_H156"
        SQLstr &= ",tb1.H166 as tb1_H166"
        SQLstr &= ",tb1.H165 as tb1_H165"
        SQLstr &= ",tb1.H174 as tb1_H174"
        SQLstr &= ",tb1.H175 as tb1_H175"
        SQLstr &= ",tb1.H176 as tb1_H176"
        SQLstr &= ",tb1.H184 as tb1_H184"
        SQLstr &= ",tb1.H185 as tb1_H185"
        SQLstr &= ",tb1.H186 as tb1_H186"
        SQLstr &= ",tb1.H194 as tb1_H194"
        SQLstr &= ",tb1.H195 as tb1_H195"
        SQLstr &= ",tb1.H196 as tb1_H196"
        SQLstr &= ",tb1.H204 as tb1_H204"
        SQLstr &= ",tb1.H205 as tb1_H205"
        SQLstr &= ",tb1.H206 as tb1_H206"
        SQLstr &= ",tb1.H214 as tb1_H214"
        SQLstr &= ",tb1.H215 as tb1_H215"
        SQLstr &= ",tb1.H216 as tb1_H216"
        SQLstr &= ",tb1.H224 as tb1_H224"
        SQLstr &= ",tb1.H225 as tb1_H225"
        SQLstr &= ",tb1.H226 as tb1_H226"
        SQLstr &= ",tb1.H237 as tb1_H237"
        SQLstr &= ",tb1.H238 as tb1_H238"
        SQLstr &= ",tb1.H239 as tb1_H239"
        SQLstr &= ",tb1.H234 as tb1_H234"
        SQLstr &= ",tb1.H244 as tb1_H244"
        SQLstr &= ",tb1.H254 as tb1_H254"
        SQLstr &= ",tb1.H264 as tb1_H264"
        SQLstr &= ",tb1.H274 as tb1_H274"
        SQLstr &= ",tb1.H284 as tb1_H284"
        SQLstr &= ",tb1.H294 as tb1_H294"
        SQLstr &= ",tb1.H275 as tb1_H275"
        SQLstr &= ",tb1.H285 as tb1_H285"
        SQLstr &= ",tb1.H265 as tb1_H265"
        SQLstr &= ",tb1.H255 as tb1_H255"
        SQLstr &= ",tb1.H245 as tb1_H245"
        SQLstr &= ",tb1.H235 as tb1_H235"
        SQLstr &= ",tb1.H246 as tb1_H246"
        SQLstr &= ",tb1.H236 as tb1_H236"
        SQLstr &= ",tb1.H256 as tb1_H256"
        SQLstr &= ",tb1.H266 as tb1_H266"
        SQLstr &= ",tb1.H276 as tb1_H276"
        SQLstr &= ",tb1.H286 as tb1_H286"
        SQLstr &= ",tb1.H296 as tb1_H296"

        ' The master, status and era block is the same as in the other two functions.
        SQLstr &= ", hm1.TNM as hm1_TNM"
        SQLstr &= ", hm1.HNM as hm1_HNM"
        SQLstr &= ", tm1.TNM as tm1_TNM"
        ' Same oldhcd-or-hcd choice with three-digit zero padding, giving null when no 保険者マスタ row
        ' matches.
        SQLstr &= ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        SQLstr &= ", jm1.印刷Ｆ as jm1_印刷F"
        SQLstr &= ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        SQLstr &= ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        SQLstr &= ", gm1.GENGO as gm1_GENGO"
        SQLstr &= ", gm1.SDATE as gm1_SDATE"
        SQLstr &= ", gm2.GENGO as gm2_GENGO"
        SQLstr &= ", gm2.SDATE as gm2_SDATE"
        SQLstr &= ", gm3.GENGO as gm3_GENGO"
        SQLstr &= ", gm3.SDATE as gm3_SDATE"

        ' Same month offset: three months back for 0, 999 and 1 to 299, and two months back
        ' otherwise.
        Dim wstuki As Date = IIf(((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999), DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ)) '2019/11/15 H31年5月様式による
        SQLstr &= ",'" & wstuki & "' as stuki"

        ' This reads 様式24H, which is a different table from 様式24H0 used by 基024.
        SQLstr &= " from 様式24H as tb1"
        SQLstr &= " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        SQLstr &= " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        SQLstr &= " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        SQLstr &= " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        SQLstr &= " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        ' As in the other joins, an unmatched wstuki date leaves gm3_GENGO and gm3_SDATE null
        ' rather than removing the row.
        SQLstr &= " left join GENGO as gm3 on gm3.SDATE <= '" & wstuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & wstuki.ToString("yyyyMMdd") & "'"

        ' Gated on Y025. The insurer filter works as in 基023: gikbn1 0 picks one insurer, 1 picks
        ' those with SEL 1, and any other value picks none.
        SQLstr &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " _
                 & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " " _
                 & " and  (( " & gikbn1.ToString & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") " _
                 & " or  ( " & gikbn1.ToString & " = 1 " _
                 & " and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号 " _
                 & " and  HCD = tb1.保険者番号)  = 1)) " _
                 & " and   (select Y025 from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "'" _
                 & " and  TCD = tb1.都道府県番号 " _
                 & " and  HCD = tb1.保険者番号)  = 1"

        ' Orders by the full three-key sequence; as noted for 基024, only 保険者番号 can vary here.
        SQLstr &= " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"
        SQLstr &= ";"

        Try
            ' Only a True from PrintExec sets the result; False or any other outcome leaves the
            ' initial False.
            If PrintExec("基025印", SQLstr) = True Then
                基025印_Print = True
            End If

        Catch ex As Exception
            ' Wraps the failure with the "基025印" prefix in the same way as the other two
            ' functions.
            Throw New Exception("基025印" & ex.Message, ex)
        End Try

    End Function ' データ設定

End Class
