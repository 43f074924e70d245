' Two print routines each build one SELECT statement and hand it to PrintExec with a report name.
' They return True only when PrintExec reports success. Each statement joins a pair of yearly
' tables and adds lookups for insurer and prefecture names, check status and era rows. Both read
' shared page state (gﾈﾝﾄﾞ, gﾈﾝｹﾞﾂ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, gikbn1), so those must be set
' before either is called. The routines differ only in source tables, selection column and report
' name, so a change to columns or joins must be made in both.
Option Explicit On

Partial Public Class ClsPrintk
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Returns False when PrintExec returns False. Any exception is rethrown with the report name
    ''' prefixed.
    ''' </summary>
    Public Function 基021F3印_Print() As Boolean
        Dim r As Boolean = False

        Dim Sql As String = ""

        '作成開始

        '各帳票用データテーブル「各帳票用データテーブル」
        Sql = "select "
        ' Each column is aliased with its table prefix, so same-named columns from tb1 and tb2
        ' stay distinct in the result set. Renaming an alias changes the column name the result
        ' carries.
        Sql += " tb1.年度 as tb1_年度"
        Sql += ",tb1.都道府県番号 as tb1_都道府県番号"
        Sql += ",tb1.保険者番号 as tb1_保険者番号"
        Sql += ",tb1.省令8条 as tb1_省令8条"
        Sql += ",tb1.H07101 as tb1_H07101"
        Sql += ",tb1.H07102 as tb1_H07102"
        Sql += ",tb1.H07103 as tb1_H07103"
        Sql += ",tb1.H07104 as tb1_H07104"
        Sql += ",tb1.H07801 as tb1_H07801"
        Sql += ",tb1.H07802 as tb1_H07802"
        Sql += ",tb1.H07803 as tb1_H07803"
        Sql += ",tb1.H07804 as tb1_H07804"
        Sql += ",tb1.H07901 as tb1_H07901"
        Sql += ",tb1.H07902 as tb1_H07902"
        Sql += ",tb1.H07903 as tb1_H07903"
        Sql += ",tb1.H07904 as tb1_H07904"
        Sql += ",tb1.H08001 as tb1_H08001"
        Sql += ",tb1.H08002 as tb1_H08002"
        Sql += ",tb1.H08003 as tb1_H08003"
        Sql += ",tb1.H08004 as tb1_H08004"
        Sql += ",tb1.H08101 as tb1_H08101"
        Sql += ",tb1.H08102 as tb1_H08102"
        Sql += ",tb1.H08103 as tb1_H08103"
        Sql += ",tb1.H08104 as tb1_H08104"
        Sql += ",tb1.H08801 as tb1_H08801"
        Sql += ",tb1.H08802 as tb1_H08802"
        Sql += ",tb1.H08803 as tb1_H08803"
        Sql += ",tb1.H08804 as tb1_H08804"
        Sql += ",tb1.H08901 as tb1_H08901"
        Sql += ",tb1.H08902 as tb1_H08902"
        Sql += ",tb1.H08903 as tb1_H08903"
        Sql += ",tb1.H08904 as tb1_H08904"
        Sql += ",tb1.H09001 as tb1_H09001"
        Sql += ",tb1.H09002 as tb1_H09002"
        Sql += ",tb1.H09003 as tb1_H09003"
        Sql += ",tb1.H09004 as tb1_H09004"
        Sql += ",tb1.H01001 as tb1_H01001"
        Sql += ",tb1.H01002 as tb1_H01002"
        Sql += ",tb1.H01003 as tb1_H01003"
        Sql += ",tb1.H01004 as tb1_H01004"
        Sql += ",tb2.H09101 as tb2_H09101"
        Sql += ",tb2.H09102 as tb2_H09102"
        Sql += ",tb2.H09103 as tb2_H09103"
        Sql += ",tb2.H09104 as tb2_H09104"
        Sql += ",tb2.H09801 as tb2_H09801"
        Sql += ",tb2.H09802 as tb2_H09802"
        Sql += ",tb2.H09803 as tb2_H09803"
        Sql += ",tb2.H09804 as tb2_H09804"
        Sql += ",tb2.H09901 as tb2_H09901"
        Sql += ",tb2.H09902 as tb2_H09902"
        Sql += ",tb2.H09903 as tb2_H09903"
        Sql += ",tb2.H09904 as tb2_H09904"
        Sql += ",tb2.H10001 as tb2_H10001"
        Sql += ",tb2.H10002 as tb2_H10002"
        Sql += ",tb2.H10003 as tb2_H10003"
        Sql += ",tb2.H10004 as tb2_H10004"
        Sql += ",tb2.H10101 as tb2_H10101"
        Sql += ",tb2.H10102 as tb2_H10102"
        Sql += ",tb2.H10103 as tb2_H10103"
        Sql += ",tb2.H10104 as tb2_H10104"
        Sql += ",tb2.H10801 as tb2_H10801"
        Sql += ",tb2.H10802 as tb2_H10802"
        Sql += ",tb2.H10803 as tb2_H10803"
        Sql += ",tb2.H10804 as tb2_H10804"
        Sql += ",tb2.H10901 as tb2_H10901"
        Sql += ",tb2.H10902 as tb2_H10902"
        Sql += ",tb2.H10903 as tb2_H10903"
        Sql += ",tb2.H10904 as tb2_H10904"
        Sql += ",tb2.H11001 as tb2_H11001"
        Sql += ",tb2.H11002 as tb2_H11002"
        Sql += ",tb2.H11003 as tb2_H11003"
        Sql += ",tb2.H11004 as tb2_H11004"
        Sql += ", hm1.TNM as hm1_TNM"
        Sql += ", hm1.HNM as hm1_HNM"
        Sql += ", tm1.TNM as tm1_TNM"
        ' Shows the old insurer code when it is positive and otherwise the current one,
        ' zero-padded to three digits with no leading blank. For example, oldhcd 0 and hcd 7 give
        ' "007". The value is null when no insurer master row matches.
        Sql += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        Sql += ", jm1.印刷Ｆ as jm1_印刷F"
        Sql += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' Only the time part is kept, as 24-hour text such as "14:05:09".
        Sql += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"

        ' gm1, gm2 and gm3 are the era rows covering the fiscal-year date, the year-month date and
        ' stuki, in that order.
        Sql += ", gm1.GENGO as gm1_GENGO"
        Sql += ", gm1.SDATE as gm1_SDATE"
        Sql += ", gm2.GENGO as gm2_GENGO"
        Sql += ", gm2.SDATE as gm2_SDATE"
        Sql += ", gm3.GENGO as gm3_GENGO"
        Sql += ", gm3.SDATE as gm3_SDATE"

        Dim stuki As Date
        ' And binds tighter than Or, so the test is "1 to 299, or 0, or 999". Those insurer
        ' numbers step back three months from gﾈﾝｹﾞﾂ and all others step back two. For example,
        ' 150 goes back three months and 300 goes back two. IIf evaluates both DateAdd calls
        ' before choosing one.
        stuki = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' stuki is inlined with the default Date-to-String conversion, so its text here follows
        ' the current culture. The GENGO join below uses the yyyyMMdd form instead.
        Sql += ",'" & stuki & "' as stuki"

        Sql += " from 様式21HF3 as tb1"
        ' The inner join keeps only keys present in both tables. A record missing from either
        ' table is not printed.
        Sql += " inner join 様式21HF32 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        Sql += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        Sql += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' Grouping by every selected column makes the subquery return distinct status rows. The
        ' DIV='K' filter sits in the join condition, so a missing status leaves nulls rather than
        ' dropping the row. Several distinct status rows for one key repeat that row.
        Sql += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' Era lookup by range: the row whose SDATE to EDATE span contains the date. The comparison
        ' is on eight-digit yyyyMMdd text, which sorts in date order. If no era covers the date,
        ' the gm columns are null.
        Sql += " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        Sql += " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        Sql += " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"
        ' gﾈﾝﾄﾞ is compared as quoted text from its default string conversion, not the yyyyMMdd
        ' form used in the joins above.
        Sql += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        Sql += " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()
        ' gikbn1 is inlined as a literal. With 0 only the single insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is selected.
        ' With 1 every insurer whose master SEL is 1 is selected. Any other value matches no rows.
        Sql += "  and  (( " & gikbn1.ToString() & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") "
        Sql += " or  ( " & gikbn1.ToString & " = 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1)) "
        ' The form must also be marked 1 in 基様式選択表 for this year and insurer. A missing selection
        ' row yields null and excludes the record. More than one matching row makes the scalar
        ' subquery fail.
        Sql += " and   (select Y021F from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1"
        ' Rows come back in year, prefecture, insurer order, so multi-insurer output follows
        ' insurer number.
        Sql += " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"
        Sql += ";"
        Try
            ' The first argument names the report that PrintExec produces from this query's rows.
            If PrintExec("基021F3印", Sql) Then
                r = True
            End If
        Catch ex As Exception
            ' The report name is prefixed directly to the message with no separator. The original
            ' exception is kept as the inner exception.
            Throw New Exception("基021F3印" & ex.Message, ex)
        End Try

        Return r
    End Function

    ''' <summary>
    ''' Same query shape as 基021F3印_Print but reads the N-suffixed tables, filters on Y021FN and
    ''' prints under 基021F3続印.
    ''' </summary>
    Public Function 基021F3続印_Print() As Boolean
        Dim r As Boolean = False

        Dim Sql As String = ""

        '作成開始

        '各帳票用データテーブル「各帳票用データテーブル」
        Sql = "select "
        Sql += " tb1.年度 as tb1_年度"
        Sql += ",tb1.都道府県番号 as tb1_都道府県番号"
        Sql += ",tb1.保険者番号 as tb1_保険者番号"
        Sql += ",tb1.省令8条 as tb1_省令8条"
        Sql += ",tb1.H07101 as tb1_H07101"
        Sql += ",tb1.H07102 as tb1_H07102"
        Sql += ",tb1.H07103 as tb1_H07103"
        Sql += ",tb1.H07104 as tb1_H07104"
        Sql += ",tb1.H07801 as tb1_H07801"
        Sql += ",tb1.H07802 as tb1_H07802"
        Sql += ",tb1.H07803 as tb1_H07803"
        Sql += ",tb1.H07804 as tb1_H07804"
        Sql += ",tb1.H07901 as tb1_H07901"
        Sql += ",tb1.H07902 as tb1_H07902"
        Sql += ",tb1.H07903 as tb1_H07903"
        Sql += ",tb1.H07904 as tb1_H07904"
        Sql += ",tb1.H08001 as tb1_H08001"
        Sql += ",tb1.H08002 as tb1_H08002"
        Sql += ",tb1.H08003 as tb1_H08003"
        Sql += ",tb1.H08004 as tb1_H08004"
        Sql += ",tb1.H08101 as tb1_H08101"
        Sql += ",tb1.H08102 as tb1_H08102"
        Sql += ",tb1.H08103 as tb1_H08103"
        Sql += ",tb1.H08104 as tb1_H08104"
        Sql += ",tb1.H08801 as tb1_H08801"
        Sql += ",tb1.H08802 as tb1_H08802"
        Sql += ",tb1.H08803 as tb1_H08803"
        Sql += ",tb1.H08804 as tb1_H08804"
        Sql += ",tb1.H08901 as tb1_H08901"
        Sql += ",tb1.H08902 as tb1_H08902"
        Sql += ",tb1.H08903 as tb1_H08903"
        Sql += ",tb1.H08904 as tb1_H08904"
        Sql += ",tb1.H09001 as tb1_H09001"
        Sql += ",tb1.H09002 as tb1_H09002"
        Sql += ",tb1.H09003 as tb1_H09003"
        Sql += ",tb1.H09004 as tb1_H09004"
        Sql += ",tb1.H01001 as tb1_H01001"
        Sql += ",tb1.H01002 as tb1_H01002"
        Sql += ",tb1.H01003 as tb1_H01003"
        Sql += ",tb1.H01004 as tb1_H01004"
        Sql += ",tb2.H09101 as tb2_H09101"
        Sql += ",tb2.H09102 as tb2_H09102"
        Sql += ",tb2.H09103 as tb2_H09103"
        Sql += ",tb2.H09104 as tb2_H09104"
        Sql += ",tb2.H09801 as tb2_H09801"
        Sql += ",tb2.H09802 as tb2_H09802"
        Sql += ",tb2.H09803 as tb2_H09803"
        Sql += ",tb2.H09804 as tb2_H09804"
        Sql += ",tb2.H09901 as tb2_H09901"
        Sql += ",tb2.H09902 as tb2_H09902"
        Sql += ",tb2.H09903 as tb2_H09903"
        Sql += ",tb2.H09904 as tb2_H09904"
        Sql += ",tb2.H10001 as tb2_H10001"
        Sql += ",tb2.H10002 as tb2_H10002"
        Sql += ",tb2.H10003 as tb2_H10003"
        Sql += ",tb2.H10004 as tb2_H10004"
        Sql += ",tb2.H10101 as tb2_H10101"
        Sql += ",tb2.H10102 as tb2_H10102"
        Sql += ",tb2.H10103 as tb2_H10103"
        Sql += ",tb2.H10104 as tb2_H10104"
        Sql += ",tb2.H10801 as tb2_H10801"
        Sql += ",tb2.H10802 as tb2_H10802"
        Sql += ",tb2.H10803 as tb2_H10803"
        Sql += ",tb2.H10804 as tb2_H10804"
        Sql += ",tb2.H10901 as tb2_H10901"
        Sql += ",tb2.H10902 as tb2_H10902"
        Sql += ",tb2.H10903 as tb2_H10903"
        Sql += ",tb2.H10904 as tb2_H10904"
        Sql += ",tb2.H11001 as tb2_H11001"
        Sql += ",tb2.H11002 as tb2_H11002"
        Sql += ",tb2.H11003 as tb2_H11003"
        Sql += ",tb2.H11004 as tb2_H11004"
        Sql += ", hm1.TNM as hm1_TNM"
        Sql += ", hm1.HNM as hm1_HNM"
        Sql += ", tm1.TNM as tm1_TNM"
        Sql += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        Sql += ", jm1.印刷Ｆ as jm1_印刷F"
        Sql += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        Sql += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"

        Sql += ", gm1.GENGO as gm1_GENGO"
        Sql += ", gm1.SDATE as gm1_SDATE"
        Sql += ", gm2.GENGO as gm2_GENGO"
        Sql += ", gm2.SDATE as gm2_SDATE"
        Sql += ", gm3.GENGO as gm3_GENGO"
        Sql += ", gm3.SDATE as gm3_SDATE"

        Dim stuki As Date
        ' Same three-or-two month rule as the first routine. For example, insurer 999 steps back
        ' three months.
        stuki = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        Sql += ",'" & stuki & "' as stuki"

        ' The N tables must share the year, prefecture and insurer key with their pair, because
        ' the inner join below matches on all three.
        Sql += " from 様式21HF3N as tb1"
        Sql += " inner join 様式21HF32N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        Sql += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        Sql += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        Sql += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        Sql += " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        Sql += " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        Sql += " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"
        Sql += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        Sql += " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()
        Sql += "  and  (( " & gikbn1.ToString() & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") "
        Sql += " or  ( " & gikbn1.ToString & " = 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1)) "
        ' Uses the continuation column Y021FN, so a form can be selected for the first report and
        ' not this one, or the reverse.
        Sql += " and   (select Y021FN from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1"
        Sql += " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"
        Sql += ";"
        Try
            If PrintExec("基021F3続印", Sql) Then
                r = True
            End If
        Catch ex As Exception
            ' The prefix names the continuation report, so a failure can be told apart from one in
            ' the first routine.
            Throw New Exception("基021F3続印" & ex.Message, ex)
        End Try

        Return r
    End Function
End Class
