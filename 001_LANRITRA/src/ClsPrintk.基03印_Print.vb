' Builds two report queries and hands each to PrintExec with a report name, returning whether
' PrintExec reported success. Both methods read the globals gﾈﾝﾄﾞ, gﾈﾝｹﾞﾂ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ,
' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ and gikbn1 when called, pasting their values straight into the SQL text, so those
' must be set first. Each query selects form rows keyed by year, prefecture number and insurer
' number. It adds insurer and prefecture master names, the 'K' status row and GENGO rows matched
' by date ranges, and keeps only insurers flagged for that form in 基様式選択表. Every column is aliased
' as table prefix, underscore, column name, so same-named columns from different tables stay
' distinct.
Imports Microsoft.Reporting.WebForms

Partial Public Class ClsPrintk
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Returns False unless PrintExec accepts the query for 基03印. The function name is the return
    ''' variable, so the False set first stands unless the True assignment is reached; exceptions
    ''' propagate wrapped instead of returning False.
    ''' </summary>
    Public Function 基03印_Print() As Boolean
        基03印_Print = False
        Dim SQLSTR1 As String
        SQLSTR1 = ""
        ' The select list grows by concatenation, and each piece after the first starts with a
        ' comma, so an inserted column needs that leading comma and an alias in the same prefix
        ' style.
        SQLSTR1 = "select "
        SQLSTR1 = SQLSTR1 & " tb1.年度 as tb1_年度"
        SQLSTR1 = SQLSTR1 & ",tb1.都道府県番号 as tb1_都道府県番号"
        SQLSTR1 = SQLSTR1 & ",tb1.保険者番号 as tb1_保険者番号"
        SQLSTR1 = SQLSTR1 & ",tb1.H011 as tb1_H011"
        SQLSTR1 = SQLSTR1 & ",tb1.H012A as tb1_H012A"
        SQLSTR1 = SQLSTR1 & ",tb1.H013 as tb1_H013"
        SQLSTR1 = SQLSTR1 & ",tb1.H016 as tb1_H016"
        SQLSTR1 = SQLSTR1 & ",tb1.H017 as tb1_H017"
        SQLSTR1 = SQLSTR1 & ",tb1.H018 as tb1_H018"
        SQLSTR1 = SQLSTR1 & ",tb1.H019 as tb1_H019"
        SQLSTR1 = SQLSTR1 & ",tb1.H020 as tb1_H020"
        SQLSTR1 = SQLSTR1 & ",tb1.H021 as tb1_H021"
        SQLSTR1 = SQLSTR1 & ",tb1.H034 as tb1_H034"
        SQLSTR1 = SQLSTR1 & ",tb1.H035 as tb1_H035"
        SQLSTR1 = SQLSTR1 & ",tb1.省令8条 as tb1_省令8条"
        SQLSTR1 = SQLSTR1 & ",tb1.H036 as tb1_H036"
        SQLSTR1 = SQLSTR1 & ",tb1.H037 as tb1_H037"
        SQLSTR1 = SQLSTR1 & ",tb1.H031 as tb1_H031"
        SQLSTR1 = SQLSTR1 & ",gm10.GENGO as gm10_GENGO"
        ' The year is H013's year minus the year in the first four characters of gm10.SDATE, plus
        ' one, formatted with FM99年, then month and day without leading zeros. H013 in 2020 with
        ' SDATE starting 2019 gives 2020 - 2019 + 1 = 2, and the fourth month, first day yields
        ' 2年4月1日. With no gm10 match the year part is null.
        SQLSTR1 = SQLSTR1 & ",to_char(to_number(to_char(tb1.H013,'YYYY'),'9999') - to_number(substr(gm10.SDATE,1,4),'9999') + 1,'FM99年') || to_char(tb1.H013,'FMMM月FMDD日') as gm10_WAREKI"

        SQLSTR1 = SQLSTR1 & ",gm11.GENGO as gm11_GENGO"
        ' Same year-offset formula, applied to H031 with the GENGO row matched for H031.
        SQLSTR1 = SQLSTR1 & ",to_char(to_number(to_char(tb1.H031,'YYYY'),'9999') - to_number(substr(gm11.SDATE,1,4),'9999') + 1,'FM99年') || to_char(tb1.H031,'FMMM月FMDD日') as gm11_WAREKI"

        '保険者マスター
        SQLSTR1 = SQLSTR1 & ", hm1.TNM as hm1_TNM"
        SQLSTR1 = SQLSTR1 & ", hm1.HNM as hm1_HNM"
        '都道府県マスター
        SQLSTR1 = SQLSTR1 & ", tm1.TNM as tm1_TNM"
        ' Prefers oldhcd when it is above zero, otherwise hcd, padded to three digits: oldhcd 0
        ' with hcd 7 gives 007, and oldhcd 12 gives 012. A null oldhcd fails the > 0 test and also
        ' falls back to hcd.
        SQLSTR1 = SQLSTR1 & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        '状況テーブル
        SQLSTR1 = SQLSTR1 & ", jm1.印刷Ｆ as jm1_印刷F"
        SQLSTR1 = SQLSTR1 & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' The check time is returned as 24-hour HH:MI:SS text, not as a time value.
        SQLSTR1 = SQLSTR1 & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        ' For gm1 to gm3 only GENGO and the raw SDATE are returned; no year offset is computed for
        ' them in the query.
        SQLSTR1 = SQLSTR1 & ", gm1.GENGO as gm1_GENGO"
        SQLSTR1 = SQLSTR1 & ", gm1.SDATE as gm1_SDATE"

        SQLSTR1 = SQLSTR1 & ", gm2.GENGO as gm2_GENGO"
        SQLSTR1 = SQLSTR1 & ", gm2.SDATE as gm2_SDATE"

        SQLSTR1 = SQLSTR1 & ", gm3.GENGO as gm3_GENGO"
        SQLSTR1 = SQLSTR1 & ", gm3.SDATE as gm3_SDATE"

        Dim stuki As Date
        ' gﾈﾝｹﾞﾂ moves back three months for insurer numbers 0, 999 and 1 to 299, and two months
        ' for any other number. With a sixth-month gﾈﾝｹﾞﾂ, insurer 150 gives the third month and
        ' insurer 300 the fourth. The value is computed once from the global insurer number, so
        ' every row gets it even when gikbn1 = 1 selects several insurers.
        stuki = IIf((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))

        ' stuki is embedded as a quoted literal using the default Date-to-String conversion, so
        ' this column follows the current culture's date format, not the yyyyMMdd form used for
        ' the gm3 join.
        SQLSTR1 = SQLSTR1 & ",'" & stuki & "' as stuki"

        ' tb1 drives the query and everything else is left-joined, so a 様式3H row still appears
        ' when a master, status or GENGO match is missing, with those columns null.
        SQLSTR1 = SQLSTR1 & " from 様式3H as tb1"
        '保険者マスター
        SQLSTR1 = SQLSTR1 & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        '都道府県マスター
        SQLSTR1 = SQLSTR1 & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"

        '状況テーブル
        SQLSTR1 = SQLSTR1 & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ"
        ' Grouping by every returned column keeps one copy of each distinct status row. DIV='K'
        ' sits in the join condition, not the WHERE clause, so rows without a K status survive
        ' with null jm1 fields. A key with several distinct K rows repeats the form row once per
        ' status row.
        SQLSTR1 = SQLSTR1 & " group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"

        ' gm1, gm2 and gm3 are not tied to tb1; each takes the GENGO rows whose SDATE..EDATE range
        ' contains gﾈﾝﾄﾞ, gﾈﾝｹﾞﾂ or stuki. Bounds compare as fixed-width yyyyMMdd strings, which
        ' sort like dates. A date covered by two rows multiplies the output, and an uncovered one
        ' leaves the columns null.
        SQLSTR1 = SQLSTR1 & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        SQLSTR1 = SQLSTR1 & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        SQLSTR1 = SQLSTR1 & " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"

        ' gm10 and gm11 are matched per row, with H013 and H031 turned into YYYYMMDD text so they
        ' compare with SDATE and EDATE like the fixed dates above; a null H013 or H031 matches
        ' nothing.
        SQLSTR1 = SQLSTR1 & " left join GENGO As gm10 On gm10.SDATE <= to_char(tb1.H013, 'YYYYMMDD') AND gm10.EDATE >= to_char(tb1.H013, 'YYYYMMDD')"
        SQLSTR1 = SQLSTR1 & " left join GENGO As gm11 On gm11.SDATE <= to_char(tb1.H031, 'YYYYMMDD') AND gm11.EDATE >= to_char(tb1.H031, 'YYYYMMDD')"

        ' The year is quoted using gﾈﾝﾄﾞ's default string conversion, while the prefecture number
        ' below goes in unquoted as a numeric literal.
        SQLSTR1 = SQLSTR1 & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        SQLSTR1 = SQLSTR1 & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " "
        ' gikbn1 is pasted in as a constant, so the database sees e.g. (( 0 = 0 and tb1.保険者番号 =
        ' 12) or ( 0 = 1 and ...)). With 0 only the insurer equal to gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ prints, with 1
        ' every insurer of the prefecture whose master SEL is 1, and other values match nothing.
        ' The SEL subquery must return at most one row per key, or the database raises an error.
        SQLSTR1 = SQLSTR1 & " and  (( " & gikbn1.ToString & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") " & " or  ( " & gikbn1.ToString & " = 1  and  " & " (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号 " & " and  HCD = tb1.保険者番号) " & " = 1))"

        ' Only insurers whose 基様式選択表 row for this year has Y03 = 1 are printed; a missing row
        ' yields null, which excludes the insurer just as 0 does.
        SQLSTR1 = SQLSTR1 & " " & " and  " & " (select Y03 from 基様式選択表 where " & " NENDO =  '" & gﾈﾝﾄﾞ & "' and " & " TCD = tb1.都道府県番号 " & " and " & " HCD = tb1.保険者番号) " & " = 1"

        ' Fixes the row order of the result set, so a multi-insurer print comes out by year,
        ' prefecture, then insurer number.
        SQLSTR1 = SQLSTR1 & " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"

        SQLSTR1 = SQLSTR1 & ";"
        Try
            ' PrintExec receives the report name and the finished SQL; only a True result flips
            ' this method to True.
            If PrintExec("基03印", SQLSTR1) Then
                基03印_Print = True
            End If
        Catch ex As Exception
            ' Rethrows with the report name prefixed directly to the message, with no separator,
            ' and keeps the original exception as InnerException so its stack trace survives.
            Throw New Exception("基03印" & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Prints 基021F1印 from three form tables joined on year, prefecture and insurer, with the same
    ''' masters, status join, global GENGO joins, filters and stuki rule as 基03印_Print; returns
    ''' False unless PrintExec returns True.
    ''' </summary>
    Public Function 基021F1印_Print() As Boolean
        基021F1印_Print = False
        Dim SQLSTR1 As String
        SQLSTR1 = ""
        SQLSTR1 = "select "
        SQLSTR1 = SQLSTR1 & " tb1.年度 as tb1_年度"
        SQLSTR1 = SQLSTR1 & ",tb1.都道府県番号 as tb1_都道府県番号"
        SQLSTR1 = SQLSTR1 & ",tb1.保険者番号 as tb1_保険者番号"
        SQLSTR1 = SQLSTR1 & ",tb1.省令8条 as tb1_省令8条"
        SQLSTR1 = SQLSTR1 & ",tb1.H011I as tb1_H011I"
        SQLSTR1 = SQLSTR1 & ",tb1.H012I as tb1_H012I"
        SQLSTR1 = SQLSTR1 & ",tb1.H013I as tb1_H013I"
        SQLSTR1 = SQLSTR1 & ",tb1.H014I as tb1_H014I"
        SQLSTR1 = SQLSTR1 & ",tb1.H015I as tb1_H015I"
        SQLSTR1 = SQLSTR1 & ",tb1.H016I as tb1_H016I"
        SQLSTR1 = SQLSTR1 & ",tb1.H017I as tb1_H017I"
        SQLSTR1 = SQLSTR1 & ",tb1.H018I as tb1_H018I"
        SQLSTR1 = SQLSTR1 & ",tb1.H019I as tb1_H019I"
        SQLSTR1 = SQLSTR1 & ",tb1.H020I as tb1_H020I"
        SQLSTR1 = SQLSTR1 & ",tb1.H022I as tb1_H022I"
        SQLSTR1 = SQLSTR1 & ",tb1.H02201 as tb1_H02201"
        SQLSTR1 = SQLSTR1 & ",tb1.H02202 as tb1_H02202"
        SQLSTR1 = SQLSTR1 & ",tb1.H02203 as tb1_H02203"
        SQLSTR1 = SQLSTR1 & ",tb1.H02204 as tb1_H02204"
        SQLSTR1 = SQLSTR1 & ",tb1.H04101 as tb1_H04101"
        SQLSTR1 = SQLSTR1 & ",tb1.H04102 as tb1_H04102"
        SQLSTR1 = SQLSTR1 & ",tb1.H04103 as tb1_H04103"
        SQLSTR1 = SQLSTR1 & ",tb1.H04104 as tb1_H04104"

        SQLSTR1 = SQLSTR1 & ",tb1.H01101 as tb1_H01101"
        SQLSTR1 = SQLSTR1 & ",tb1.H01102 as tb1_H01102"
        SQLSTR1 = SQLSTR1 & ",tb1.H01103 as tb1_H01103"
        SQLSTR1 = SQLSTR1 & ",tb1.H01104 as tb1_H01104"

        SQLSTR1 = SQLSTR1 & ",tb1.H01201 as tb1_H01201"
        SQLSTR1 = SQLSTR1 & ",tb1.H01202 as tb1_H01202"
        SQLSTR1 = SQLSTR1 & ",tb1.H01203 as tb1_H01203"
        SQLSTR1 = SQLSTR1 & ",tb1.H01204 as tb1_H01204"

        SQLSTR1 = SQLSTR1 & ",tb1.H01301 as tb1_H01301"
        SQLSTR1 = SQLSTR1 & ",tb1.H01302 as tb1_H01302"
        SQLSTR1 = SQLSTR1 & ",tb1.H01303 as tb1_H01303"
        SQLSTR1 = SQLSTR1 & ",tb1.H01304 as tb1_H01304"

        SQLSTR1 = SQLSTR1 & ",tb1.H01401 as tb1_H01401"
        SQLSTR1 = SQLSTR1 & ",tb1.H01402 as tb1_H01402"
        SQLSTR1 = SQLSTR1 & ",tb1.H01403 as tb1_H01403"
        SQLSTR1 = SQLSTR1 & ",tb1.H01404 as tb1_H01404"

        SQLSTR1 = SQLSTR1 & ",tb1.H01501 as tb1_H01501"
        SQLSTR1 = SQLSTR1 & ",tb1.H01502 as tb1_H01502"
        SQLSTR1 = SQLSTR1 & ",tb1.H01503 as tb1_H01503"
        SQLSTR1 = SQLSTR1 & ",tb1.H01504 as tb1_H01504"

        SQLSTR1 = SQLSTR1 & ",tb1.H01601 as tb1_H01601"
        SQLSTR1 = SQLSTR1 & ",tb1.H01602 as tb1_H01602"
        SQLSTR1 = SQLSTR1 & ",tb1.H01603 as tb1_H01603"
        SQLSTR1 = SQLSTR1 & ",tb1.H01604 as tb1_H01604"

        SQLSTR1 = SQLSTR1 & ",tb1.H01701 as tb1_H01701"
        SQLSTR1 = SQLSTR1 & ",tb1.H01702 as tb1_H01702"
        SQLSTR1 = SQLSTR1 & ",tb1.H01703 as tb1_H01703"
        SQLSTR1 = SQLSTR1 & ",tb1.H01704 as tb1_H01704"

        SQLSTR1 = SQLSTR1 & ",tb1.H01801 as tb1_H01801"
        SQLSTR1 = SQLSTR1 & ",tb1.H01802 as tb1_H01802"
        SQLSTR1 = SQLSTR1 & ",tb1.H01803 as tb1_H01803"
        SQLSTR1 = SQLSTR1 & ",tb1.H01804 as tb1_H01804"

        SQLSTR1 = SQLSTR1 & ",tb1.H01901 as tb1_H01901"
        SQLSTR1 = SQLSTR1 & ",tb1.H01902 as tb1_H01902"
        SQLSTR1 = SQLSTR1 & ",tb1.H01903 as tb1_H01903"
        SQLSTR1 = SQLSTR1 & ",tb1.H01904 as tb1_H01904"

        SQLSTR1 = SQLSTR1 & ",tb1.H02001 as tb1_H02001"
        SQLSTR1 = SQLSTR1 & ",tb1.H02002 as tb1_H02002"
        SQLSTR1 = SQLSTR1 & ",tb1.H02003 as tb1_H02003"
        SQLSTR1 = SQLSTR1 & ",tb1.H02004 as tb1_H02004"

        SQLSTR1 = SQLSTR1 & ",tb1.H01001 as tb1_H01001"
        SQLSTR1 = SQLSTR1 & ",tb1.H01002 as tb1_H01002"
        SQLSTR1 = SQLSTR1 & ",tb1.H01003 as tb1_H01003"
        SQLSTR1 = SQLSTR1 & ",tb1.H01004 as tb1_H01004"

        ' tb2 columns come from 様式21HF12; the tb2_ prefix keeps them apart from any same-named tb1
        ' column in the result.
        SQLSTR1 = SQLSTR1 & ",tb2.H024I as tb2_H024I"
        SQLSTR1 = SQLSTR1 & ",tb2.H023I as tb2_H023I"
        SQLSTR1 = SQLSTR1 & ",tb2.H025I as tb2_H025I"
        SQLSTR1 = SQLSTR1 & ",tb2.H026I as tb2_H026I"

        SQLSTR1 = SQLSTR1 & ",tb2.H053I as tb2_H053I"
        SQLSTR1 = SQLSTR1 & ",tb2.H063I as tb2_H063I"
        SQLSTR1 = SQLSTR1 & ",tb2.H064I as tb2_H064I"
        SQLSTR1 = SQLSTR1 & ",tb2.H054I as tb2_H054I"
        SQLSTR1 = SQLSTR1 & ",tb2.H055I as tb2_H055I"
        SQLSTR1 = SQLSTR1 & ",tb2.H065I as tb2_H065I"
        SQLSTR1 = SQLSTR1 & ",tb2.H066I as tb2_H066I"
        SQLSTR1 = SQLSTR1 & ",tb2.H056I as tb2_H056I"
        SQLSTR1 = SQLSTR1 & ",tb2.H057I as tb2_H057I"
        SQLSTR1 = SQLSTR1 & ",tb2.H058I as tb2_H058I"
        SQLSTR1 = SQLSTR1 & ",tb2.H059I as tb2_H059I"
        SQLSTR1 = SQLSTR1 & ",tb2.H060I as tb2_H060I"

        SQLSTR1 = SQLSTR1 & ",tb2.H02301 as tb2_H02301"
        SQLSTR1 = SQLSTR1 & ",tb2.H02302 as tb2_H02302"
        SQLSTR1 = SQLSTR1 & ",tb2.H02303 as tb2_H02303"
        SQLSTR1 = SQLSTR1 & ",tb2.H02304 as tb2_H02304"

        SQLSTR1 = SQLSTR1 & ",tb2.H02401 as tb2_H02401"
        SQLSTR1 = SQLSTR1 & ",tb2.H02402 as tb2_H02402"
        SQLSTR1 = SQLSTR1 & ",tb2.H02403 as tb2_H02403"
        SQLSTR1 = SQLSTR1 & ",tb2.H02404 as tb2_H02404"

        SQLSTR1 = SQLSTR1 & ",tb2.H02501 as tb2_H02501"
        SQLSTR1 = SQLSTR1 & ",tb2.H02502 as tb2_H02502"
        SQLSTR1 = SQLSTR1 & ",tb2.H02503 as tb2_H02503"
        SQLSTR1 = SQLSTR1 & ",tb2.H02504 as tb2_H02504"

        SQLSTR1 = SQLSTR1 & ",tb2.H02601 as tb2_H02601"
        SQLSTR1 = SQLSTR1 & ",tb2.H02602 as tb2_H02602"
        SQLSTR1 = SQLSTR1 & ",tb2.H02603 as tb2_H02603"
        SQLSTR1 = SQLSTR1 & ",tb2.H02604 as tb2_H02604"

        SQLSTR1 = SQLSTR1 & ",tb2.H05301 as tb2_H05301"
        SQLSTR1 = SQLSTR1 & ",tb2.H05302 as tb2_H05302"
        SQLSTR1 = SQLSTR1 & ",tb2.H05303 as tb2_H05303"
        SQLSTR1 = SQLSTR1 & ",tb2.H05304 as tb2_H05304"

        SQLSTR1 = SQLSTR1 & ",tb2.H06301 as tb2_H06301"
        SQLSTR1 = SQLSTR1 & ",tb2.H06302 as tb2_H06302"
        SQLSTR1 = SQLSTR1 & ",tb2.H06303 as tb2_H06303"
        SQLSTR1 = SQLSTR1 & ",tb2.H06304 as tb2_H06304"

        SQLSTR1 = SQLSTR1 & ",tb2.H05401 as tb2_H05401"
        SQLSTR1 = SQLSTR1 & ",tb2.H05402 as tb2_H05402"
        SQLSTR1 = SQLSTR1 & ",tb2.H05403 as tb2_H05403"
        SQLSTR1 = SQLSTR1 & ",tb2.H05404 as tb2_H05404"

        SQLSTR1 = SQLSTR1 & ",tb2.H06401 as tb2_H06401"
        SQLSTR1 = SQLSTR1 & ",tb2.H06402 as tb2_H06402"
        SQLSTR1 = SQLSTR1 & ",tb2.H06403 as tb2_H06403"
        SQLSTR1 = SQLSTR1 & ",tb2.H06404 as tb2_H06404"

        SQLSTR1 = SQLSTR1 & ",tb2.H05501 as tb2_H05501"
        SQLSTR1 = SQLSTR1 & ",tb2.H05502 as tb2_H05502"
        SQLSTR1 = SQLSTR1 & ",tb2.H05503 as tb2_H05503"
        SQLSTR1 = SQLSTR1 & ",tb2.H05504 as tb2_H05504"

        SQLSTR1 = SQLSTR1 & ",tb2.H06501 as tb2_H06501"
        SQLSTR1 = SQLSTR1 & ",tb2.H06502 as tb2_H06502"
        SQLSTR1 = SQLSTR1 & ",tb2.H06503 as tb2_H06503"
        SQLSTR1 = SQLSTR1 & ",tb2.H06504 as tb2_H06504"

        SQLSTR1 = SQLSTR1 & ",tb2.H05601 as tb2_H05601"
        SQLSTR1 = SQLSTR1 & ",tb2.H05602 as tb2_H05602"
        SQLSTR1 = SQLSTR1 & ",tb2.H05603 as tb2_H05603"
        SQLSTR1 = SQLSTR1 & ",tb2.H05604 as tb2_H05604"

        SQLSTR1 = SQLSTR1 & ",tb2.H06601 as tb2_H06601"
        SQLSTR1 = SQLSTR1 & ",tb2.H06602 as tb2_H06602"
        SQLSTR1 = SQLSTR1 & ",tb2.H06603 as tb2_H06603"
        SQLSTR1 = SQLSTR1 & ",tb2.H06604 as tb2_H06604"

        SQLSTR1 = SQLSTR1 & ",tb2.H05701 as tb2_H05701"
        SQLSTR1 = SQLSTR1 & ",tb2.H05702 as tb2_H05702"
        SQLSTR1 = SQLSTR1 & ",tb2.H05703 as tb2_H05703"
        SQLSTR1 = SQLSTR1 & ",tb2.H05704 as tb2_H05704"

        SQLSTR1 = SQLSTR1 & ",tb2.H05801 as tb2_H05801"
        SQLSTR1 = SQLSTR1 & ",tb2.H05802 as tb2_H05802"
        SQLSTR1 = SQLSTR1 & ",tb2.H05803 as tb2_H05803"
        SQLSTR1 = SQLSTR1 & ",tb2.H05804 as tb2_H05804"

        SQLSTR1 = SQLSTR1 & ",tb2.H05901 as tb2_H05901"
        SQLSTR1 = SQLSTR1 & ",tb2.H05902 as tb2_H05902"
        SQLSTR1 = SQLSTR1 & ",tb2.H05903 as tb2_H05903"
        SQLSTR1 = SQLSTR1 & ",tb2.H05904 as tb2_H05904"

        SQLSTR1 = SQLSTR1 & ",tb2.H06001 as tb2_H06001"
        SQLSTR1 = SQLSTR1 & ",tb2.H06002 as tb2_H06002"
        SQLSTR1 = SQLSTR1 & ",tb2.H06003 as tb2_H06003"
        SQLSTR1 = SQLSTR1 & ",tb2.H06004 as tb2_H06004"

        ' tb3 columns come from 様式21HF13 and follow the same prefix rule.
        SQLSTR1 = SQLSTR1 & ",tb3.H093I as tb3_H093I"
        SQLSTR1 = SQLSTR1 & ",tb3.H094I as tb3_H094I"
        SQLSTR1 = SQLSTR1 & ",tb3.H095I as tb3_H095I"
        SQLSTR1 = SQLSTR1 & ",tb3.H096I as tb3_H096I"

        SQLSTR1 = SQLSTR1 & ",tb3.H113I as tb3_H113I"
        SQLSTR1 = SQLSTR1 & ",tb3.H114I as tb3_H114I"
        SQLSTR1 = SQLSTR1 & ",tb3.H115I as tb3_H115I"
        SQLSTR1 = SQLSTR1 & ",tb3.H116I as tb3_H116I"

        SQLSTR1 = SQLSTR1 & ",tb3.H09301 as tb3_H09301"
        SQLSTR1 = SQLSTR1 & ",tb3.H09302 as tb3_H09302"
        SQLSTR1 = SQLSTR1 & ",tb3.H09303 as tb3_H09303"
        SQLSTR1 = SQLSTR1 & ",tb3.H09304 as tb3_H09304"

        SQLSTR1 = SQLSTR1 & ",tb3.H11301 as tb3_H11301"
        SQLSTR1 = SQLSTR1 & ",tb3.H11302 as tb3_H11302"
        SQLSTR1 = SQLSTR1 & ",tb3.H11303 as tb3_H11303"
        SQLSTR1 = SQLSTR1 & ",tb3.H11304 as tb3_H11304"

        SQLSTR1 = SQLSTR1 & ",tb3.H09401 as tb3_H09401"
        SQLSTR1 = SQLSTR1 & ",tb3.H09402 as tb3_H09402"
        SQLSTR1 = SQLSTR1 & ",tb3.H09403 as tb3_H09403"
        SQLSTR1 = SQLSTR1 & ",tb3.H09404 as tb3_H09404"

        SQLSTR1 = SQLSTR1 & ",tb3.H11401 as tb3_H11401"
        SQLSTR1 = SQLSTR1 & ",tb3.H11402 as tb3_H11402"
        SQLSTR1 = SQLSTR1 & ",tb3.H11403 as tb3_H11403"
        SQLSTR1 = SQLSTR1 & ",tb3.H11404 as tb3_H11404"

        SQLSTR1 = SQLSTR1 & ",tb3.H09501 as tb3_H09501"
        SQLSTR1 = SQLSTR1 & ",tb3.H09502 as tb3_H09502"
        SQLSTR1 = SQLSTR1 & ",tb3.H09503 as tb3_H09503"
        SQLSTR1 = SQLSTR1 & ",tb3.H09504 as tb3_H09504"

        SQLSTR1 = SQLSTR1 & ",tb3.H11501 as tb3_H11501"
        SQLSTR1 = SQLSTR1 & ",tb3.H11502 as tb3_H11502"
        SQLSTR1 = SQLSTR1 & ",tb3.H11503 as tb3_H11503"
        SQLSTR1 = SQLSTR1 & ",tb3.H11504 as tb3_H11504"

        SQLSTR1 = SQLSTR1 & ",tb3.H09601 as tb3_H09601"
        SQLSTR1 = SQLSTR1 & ",tb3.H09602 as tb3_H09602"
        SQLSTR1 = SQLSTR1 & ",tb3.H09603 as tb3_H09603"
        SQLSTR1 = SQLSTR1 & ",tb3.H09604 as tb3_H09604"

        SQLSTR1 = SQLSTR1 & ",tb3.H11601 as tb3_H11601"
        SQLSTR1 = SQLSTR1 & ",tb3.H11602 as tb3_H11602"
        SQLSTR1 = SQLSTR1 & ",tb3.H11603 as tb3_H11603"
        SQLSTR1 = SQLSTR1 & ",tb3.H11604 as tb3_H11604"

        '保険者マスター
        SQLSTR1 = SQLSTR1 & ", hm1.TNM as hm1_TNM"
        SQLSTR1 = SQLSTR1 & ", hm1.HNM as hm1_HNM"
        '都道府県マスター
        SQLSTR1 = SQLSTR1 & ", tm1.TNM as tm1_TNM"
        SQLSTR1 = SQLSTR1 & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        '状況テーブル
        SQLSTR1 = SQLSTR1 & ", jm1.印刷Ｆ as jm1_印刷F"
        SQLSTR1 = SQLSTR1 & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        SQLSTR1 = SQLSTR1 & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        SQLSTR1 = SQLSTR1 & ", gm1.GENGO as gm1_GENGO"
        SQLSTR1 = SQLSTR1 & ", gm1.SDATE as gm1_SDATE"

        SQLSTR1 = SQLSTR1 & ", gm2.GENGO as gm2_GENGO"
        SQLSTR1 = SQLSTR1 & ", gm2.SDATE as gm2_SDATE"

        SQLSTR1 = SQLSTR1 & ", gm3.GENGO as gm3_GENGO"
        SQLSTR1 = SQLSTR1 & ", gm3.SDATE as gm3_SDATE"

        Dim stuki As Date
        ' Same three-or-two-month rule as in 基03印_Print, decided once from gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ for the
        ' whole result.
        stuki = IIf((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))

        SQLSTR1 = SQLSTR1 & ",'" & stuki & "' as stuki"

        SQLSTR1 = SQLSTR1 & " from 様式21HF1 as tb1"
        ' tb2 and tb3 are inner joins, so a year, prefecture and insurer key prints only if it
        ' exists in all three form tables; a key missing from 様式21HF12 or 様式21HF13 drops out.
        ' Several rows for one key in either table repeat the tb1 row for each combination.
        SQLSTR1 = SQLSTR1 & " inner join 様式21HF12 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        SQLSTR1 = SQLSTR1 & " inner join 様式21HF13 as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"

        '保険者マスター
        SQLSTR1 = SQLSTR1 & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        '都道府県マスター
        SQLSTR1 = SQLSTR1 & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"

        '状況テーブル
        SQLSTR1 = SQLSTR1 & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ"
        ' Same distinct-status join as in 基03印_Print, keyed on tb1 from 様式21HF1.
        SQLSTR1 = SQLSTR1 & " group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"

        ' There are no gm10 or gm11 joins here, so unlike 基03印 this query returns no per-row
        ' WAREKI text.
        SQLSTR1 = SQLSTR1 & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        SQLSTR1 = SQLSTR1 & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        SQLSTR1 = SQLSTR1 & " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"

        SQLSTR1 = SQLSTR1 & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        SQLSTR1 = SQLSTR1 & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " "
        ' Insurer selection works as in 基03印_Print: gikbn1 picks a single insurer or all insurers
        ' with SEL = 1.
        SQLSTR1 = SQLSTR1 & " and  (( " & gikbn1.ToString & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") " & " or  ( " & gikbn1.ToString & " = 1  and  " & " (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号 " & " and  HCD = tb1.保険者番号) " & " = 1))"

        ' The per-form flag here is Y021F instead of Y03, so one 基様式選択表 row can enable one form
        ' and not the other.
        SQLSTR1 = SQLSTR1 & " " & " and  " & " (select Y021F from 基様式選択表 where " & " NENDO =  '" & gﾈﾝﾄﾞ & "' and " & " TCD = tb1.都道府県番号 " & " and " & " HCD = tb1.保険者番号) " & " = 1"

        SQLSTR1 = SQLSTR1 & " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"

        SQLSTR1 = SQLSTR1 & ";"
        Try
            ' The same literal names the report for PrintExec and prefixes the error message
            ' below; changing one alone makes errors name a different report.
            If PrintExec("基021F1印", SQLSTR1) Then
                基021F1印_Print = True
            End If
        Catch ex As Exception
            ' Wrapped the same way as in 基03印_Print, with the original exception kept as
            ' InnerException.
            Throw New Exception("基021F1印" & ex.Message, ex)
        End Try
    End Function

End Class
