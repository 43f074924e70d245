' Builds one SQL SELECT for the 基024F4印 report and passes it, with that report key, to PrintExec,
' returning True only when PrintExec reports success. The query takes three row sets that share a
' year, prefecture number and insurer number, and joins them. It adds insurer and prefecture
' names, a check-status row and three era (GENGO) rows. The filter uses the shared settings gﾈﾝﾄﾞ,
' gﾈﾝｹﾞﾂ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ and gikbn1, so these must be set before the call. A date
' computed here, date_s, is used twice: once as a selected column and once to pick the third era
' row.
Imports System.Data.OleDb

Partial Public Class ClsPrintk
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Returns False unless PrintExec returns True; any exception raised while printing is rethrown
    ''' with the report key put in front of its message and the original kept as the inner
    ''' exception.
    ''' </summary>
    Public Function 基024F4印_Print() As Boolean

        基024F4印_Print = False

        Dim strsql As String = ""
        ' Every selected column gets an alias that starts with its table alias (tb1_, hm1_, gm2_
        ' and so on). Columns with the same name, such as TNM in hm1 and tm1 or GENGO and SDATE in
        ' gm1 to gm3, therefore reach the result under different names.
        strsql = "select "
        strsql &= " tb1.年度 as tb1_年度"
        strsql &= ",tb1.都道府県番号 as tb1_都道府県番号"
        strsql &= ",tb1.保険者番号 as tb1_保険者番号"
        strsql &= ",tb1.省令8条 as tb1_省令8条"
        strsql &= ",tb1.H091I as tb1_H091I"
        strsql &= ",tb1.H092I as tb1_H092I"
        strsql &= ",tb1.H093I as tb1_H093I"
        strsql &= ",tb1.H094I as tb1_H094I"
        strsql &= ",tb1.H095I as tb1_H095I"
        strsql &= ",tb1.H096I as tb1_H096I"
        strsql &= ",tb1.H097I as tb1_H097I"
        strsql &= ",tb1.H098I as tb1_H098I"
        strsql &= ",tb1.H099I as tb1_H099I"
        strsql &= ",tb1.H100I as tb1_H100I"
        strsql &= ",tb1.H211I as tb1_H211I"
        strsql &= ",tb1.H212I as tb1_H212I"
        strsql &= ",tb1.H213I as tb1_H213I"
        strsql &= ",tb1.H09101 as tb1_H09101"
        strsql &= ",tb1.H09102 as tb1_H09102"
        strsql &= ",tb1.H09103 as tb1_H09103"
        strsql &= ",tb1.H09104 as tb1_H09104"
        strsql &= ",tb1.H09201 as tb1_H09201"
        strsql &= ",tb1.H09202 as tb1_H09202"
        strsql &= ",tb1.H09203 as tb1_H09203"
        strsql &= ",tb1.H09204 as tb1_H09204"
        strsql &= ",tb1.H09301 as tb1_H09301"
        strsql &= ",tb1.H09302 as tb1_H09302"
        strsql &= ",tb1.H09303 as tb1_H09303"
        strsql &= ",tb1.H09304 as tb1_H09304"
        strsql &= ",tb1.H09401 as tb1_H09401"
        strsql &= ",tb1.H09402 as tb1_H09402"
        strsql &= ",tb1.H09403 as tb1_H09403"
        strsql &= ",tb1.H09404 as tb1_H09404"
        strsql &= ",tb1.H09501 as tb1_H09501"
        strsql &= ",tb1.H09502 as tb1_H09502"
        strsql &= ",tb1.H09503 as tb1_H09503"
        strsql &= ",tb1.H09504 as tb1_H09504"
        strsql &= ",tb1.H09601 as tb1_H09601"
        strsql &= ",tb1.H09602 as tb1_H09602"
        strsql &= ",tb1.H09603 as tb1_H09603"
        strsql &= ",tb1.H09604 as tb1_H09604"
        strsql &= ",tb1.H09701 as tb1_H09701"
        strsql &= ",tb1.H09702 as tb1_H09702"
        strsql &= ",tb1.H09703 as tb1_H09703"
        strsql &= ",tb1.H09704 as tb1_H09704"
        strsql &= ",tb1.H09801 as tb1_H09801"
        strsql &= ",tb1.H09802 as tb1_H09802"
        strsql &= ",tb1.H09803 as tb1_H09803"
        strsql &= ",tb1.H09804 as tb1_H09804"
        strsql &= ",tb1.H09901 as tb1_H09901"
        strsql &= ",tb1.H09902 as tb1_H09902"
        strsql &= ",tb1.H09903 as tb1_H09903"
        strsql &= ",tb1.H09904 as tb1_H09904"
        strsql &= ",tb1.H10001 as tb1_H10001"
        strsql &= ",tb1.H10002 as tb1_H10002"
        strsql &= ",tb1.H10003 as tb1_H10003"
        strsql &= ",tb1.H10004 as tb1_H10004"
        strsql &= ",tb1.H01001 as tb1_H01001"
        strsql &= ",tb1.H01002 as tb1_H01002"
        strsql &= ",tb1.H01003 as tb1_H01003"
        strsql &= ",tb1.H01004 as tb1_H01004"
        strsql &= ",tb1.H21301 as tb1_H21301"
        strsql &= ",tb1.H21302 as tb1_H21302"
        strsql &= ",tb1.H21303 as tb1_H21303"
        strsql &= ",tb1.H21304 as tb1_H21304"
        strsql &= ",tb1.H21201 as tb1_H21201"
        strsql &= ",tb1.H21202 as tb1_H21202"
        strsql &= ",tb1.H21203 as tb1_H21203"
        strsql &= ",tb1.H21204 as tb1_H21204"
        strsql &= ",tb1.H21101 as tb1_H21101"
        strsql &= ",tb1.H21102 as tb1_H21102"
        strsql &= ",tb1.H21103 as tb1_H21103"
        strsql &= ",tb1.H21104 as tb1_H21104"
        ' These columns come from tb2, which is inner-joined on year, prefecture and insurer, so a
        ' tb1 row with no matching tb2 row is dropped from the result.
        strsql &= ",tb2.H112I as tb2_H112I"
        strsql &= ",tb2.H115I as tb2_H115I"
        strsql &= ",tb2.H118I as tb2_H118I"
        strsql &= ",tb2.H131I as tb2_H131I"
        strsql &= ",tb2.H132I as tb2_H132I"
        strsql &= ",tb2.H152I as tb2_H152I"
        strsql &= ",tb2.H133I as tb2_H133I"
        strsql &= ",tb2.H134I as tb2_H134I"
        strsql &= ",tb2.H136I as tb2_H136I"
        strsql &= ",tb2.H137I as tb2_H137I"
        strsql &= ",tb2.H139I as tb2_H139I"
        strsql &= ",tb2.H140I as tb2_H140I"
        strsql &= ",tb2.H158I as tb2_H158I"
        strsql &= ",tb2.H138I as tb2_H138I"
        strsql &= ",tb2.H135I as tb2_H135I"
        strsql &= ",tb2.H155I as tb2_H155I"
        strsql &= ",tb2.H221I as tb2_H221I"
        strsql &= ",tb2.H222I as tb2_H222I"
        strsql &= ",tb2.H223I as tb2_H223I"
        strsql &= ",tb2.H11201 as tb2_H11201"
        strsql &= ",tb2.H11202 as tb2_H11202"
        strsql &= ",tb2.H11203 as tb2_H11203"
        strsql &= ",tb2.H11204 as tb2_H11204"
        strsql &= ",tb2.H11501 as tb2_H11501"
        strsql &= ",tb2.H11502 as tb2_H11502"
        strsql &= ",tb2.H11503 as tb2_H11503"
        strsql &= ",tb2.H11504 as tb2_H11504"
        strsql &= ",tb2.H11801 as tb2_H11801"
        strsql &= ",tb2.H11802 as tb2_H11802"
        strsql &= ",tb2.H11803 as tb2_H11803"
        strsql &= ",tb2.H11804 as tb2_H11804"
        strsql &= ",tb2.H13201 as tb2_H13201"
        strsql &= ",tb2.H13202 as tb2_H13202"
        strsql &= ",tb2.H13203 as tb2_H13203"
        strsql &= ",tb2.H13204 as tb2_H13204"
        strsql &= ",tb2.H15201 as tb2_H15201"
        strsql &= ",tb2.H15202 as tb2_H15202"
        strsql &= ",tb2.H15203 as tb2_H15203"
        strsql &= ",tb2.H15204 as tb2_H15204"
        strsql &= ",tb2.H13501 as tb2_H13501"
        strsql &= ",tb2.H13502 as tb2_H13502"
        strsql &= ",tb2.H13503 as tb2_H13503"
        strsql &= ",tb2.H13504 as tb2_H13504"
        strsql &= ",tb2.H15501 as tb2_H15501"
        strsql &= ",tb2.H15502 as tb2_H15502"
        strsql &= ",tb2.H15503 as tb2_H15503"
        strsql &= ",tb2.H15504 as tb2_H15504"
        strsql &= ",tb2.H13801 as tb2_H13801"
        strsql &= ",tb2.H13802 as tb2_H13802"
        strsql &= ",tb2.H13803 as tb2_H13803"
        strsql &= ",tb2.H13804 as tb2_H13804"
        strsql &= ",tb2.H15801 as tb2_H15801"
        strsql &= ",tb2.H15802 as tb2_H15802"
        strsql &= ",tb2.H15803 as tb2_H15803"
        strsql &= ",tb2.H15804 as tb2_H15804"
        strsql &= ",tb2.H13101 as tb2_H13101"
        strsql &= ",tb2.H13102 as tb2_H13102"
        strsql &= ",tb2.H13103 as tb2_H13103"
        strsql &= ",tb2.H13104 as tb2_H13104"
        strsql &= ",tb2.H13301 as tb2_H13301"
        strsql &= ",tb2.H13302 as tb2_H13302"
        strsql &= ",tb2.H13303 as tb2_H13303"
        strsql &= ",tb2.H13304 as tb2_H13304"
        strsql &= ",tb2.H13401 as tb2_H13401"
        strsql &= ",tb2.H13402 as tb2_H13402"
        strsql &= ",tb2.H13403 as tb2_H13403"
        strsql &= ",tb2.H13404 as tb2_H13404"
        strsql &= ",tb2.H13601 as tb2_H13601"
        strsql &= ",tb2.H13602 as tb2_H13602"
        strsql &= ",tb2.H13603 as tb2_H13603"
        strsql &= ",tb2.H13604 as tb2_H13604"
        strsql &= ",tb2.H13701 as tb2_H13701"
        strsql &= ",tb2.H13702 as tb2_H13702"
        strsql &= ",tb2.H13703 as tb2_H13703"
        strsql &= ",tb2.H13704 as tb2_H13704"
        strsql &= ",tb2.H13901 as tb2_H13901"
        strsql &= ",tb2.H13902 as tb2_H13902"
        strsql &= ",tb2.H13903 as tb2_H13903"
        strsql &= ",tb2.H13904 as tb2_H13904"
        strsql &= ",tb2.H14001 as tb2_H14001"
        strsql &= ",tb2.H14002 as tb2_H14002"
        strsql &= ",tb2.H14003 as tb2_H14003"
        strsql &= ",tb2.H14004 as tb2_H14004"
        strsql &= ",tb2.H22101 as tb2_H22101"
        strsql &= ",tb2.H22102 as tb2_H22102"
        strsql &= ",tb2.H22103 as tb2_H22103"
        strsql &= ",tb2.H22104 as tb2_H22104"
        strsql &= ",tb2.H22201 as tb2_H22201"
        strsql &= ",tb2.H22202 as tb2_H22202"
        strsql &= ",tb2.H22203 as tb2_H22203"
        strsql &= ",tb2.H22204 as tb2_H22204"
        strsql &= ",tb2.H22301 as tb2_H22301"
        strsql &= ",tb2.H22302 as tb2_H22302"
        strsql &= ",tb2.H22303 as tb2_H22303"
        strsql &= ",tb2.H22304 as tb2_H22304"
        ' These columns come from tb3, which is also inner-joined, so a row needs matches in all
        ' three tables to appear.
        strsql &= ",tb3.H172I as tb3_H172I"
        strsql &= ",tb3.H192I as tb3_H192I"
        strsql &= ",tb3.H175I as tb3_H175I"
        strsql &= ",tb3.H178I as tb3_H178I"
        strsql &= ",tb3.H195I as tb3_H195I"
        strsql &= ",tb3.H198I as tb3_H198I"
        strsql &= ",tb3.H17201 as tb3_H17201"
        strsql &= ",tb3.H17202 as tb3_H17202"
        strsql &= ",tb3.H17203 as tb3_H17203"
        strsql &= ",tb3.H17204 as tb3_H17204"
        strsql &= ",tb3.H19201 as tb3_H19201"
        strsql &= ",tb3.H19202 as tb3_H19202"
        strsql &= ",tb3.H19203 as tb3_H19203"
        strsql &= ",tb3.H19204 as tb3_H19204"
        strsql &= ",tb3.H17501 as tb3_H17501"
        strsql &= ",tb3.H17502 as tb3_H17502"
        strsql &= ",tb3.H17503 as tb3_H17503"
        strsql &= ",tb3.H17504 as tb3_H17504"
        strsql &= ",tb3.H17801 as tb3_H17801"
        strsql &= ",tb3.H17802 as tb3_H17802"
        strsql &= ",tb3.H17803 as tb3_H17803"
        strsql &= ",tb3.H17804 as tb3_H17804"
        strsql &= ",tb3.H19501 as tb3_H19501"
        strsql &= ",tb3.H19502 as tb3_H19502"
        strsql &= ",tb3.H19503 as tb3_H19503"
        strsql &= ",tb3.H19504 as tb3_H19504"
        strsql &= ",tb3.H19801 as tb3_H19801"
        strsql &= ",tb3.H19802 as tb3_H19802"
        strsql &= ",tb3.H19803 as tb3_H19803"
        strsql &= ",tb3.H19804 as tb3_H19804"
        strsql &= ", hm1.TNM as hm1_TNM"
        strsql &= ", hm1.HNM as hm1_HNM"
        strsql &= ", tm1.TNM as tm1_TNM"
        ' The code uses oldhcd when it is greater than zero and hcd otherwise, formatted as three
        ' zero-padded digits. For example, oldhcd 0 and hcd 7 give "007", while oldhcd 12 gives
        ' "012" whatever hcd holds.
        strsql &= ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        ' The status columns are null when no matching status row with DIV 'K' exists, because jm1
        ' is left-joined.
        strsql &= ", jm1.印刷Ｆ as jm1_印刷F"
        strsql &= ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        strsql &= ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        ' Three era rows: gm1 is picked by gﾈﾝﾄﾞ, gm2 by gﾈﾝｹﾞﾂ and gm3 by date_s.
        strsql &= ", gm1.GENGO as gm1_GENGO"
        strsql &= ", gm1.SDATE as gm1_SDATE"
        strsql &= ", gm2.GENGO as gm2_GENGO"
        strsql &= ", gm2.SDATE as gm2_SDATE"
        strsql &= ", gm3.GENGO as gm3_GENGO"
        strsql &= ", gm3.SDATE as gm3_SDATE"

        ' In VB, And binds tighter than Or, so the test reads (1 to 299) Or 0 Or 999. Insurer 150,
        ' 0 or 999 steps back three months from gﾈﾝｹﾞﾂ; insurer 300 steps back two. IIf evaluates
        ' both DateAdd calls before it picks one.
        Dim date_s As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' date_s is turned into text by implicit conversion, which uses the current culture's date
        ' format, not the yyyyMMdd form used in the era joins below.
        strsql &= ",'" & date_s & "' as stuki"

        ' tb1 drives the query. tb2 and tb3 must match it on all three key columns.
        strsql &= " from 様式24HF04 as tb1"
        strsql &= " inner join 様式24HF042 as tb2 on tb1.年度 = " & " tb2.年度 and tb1.都道府県番号 = " & " tb2.都道府県番号 and tb1.保険者番号 = " & " tb2.保険者番号"
        strsql &= " inner join 様式24HF043 as tb3 on tb1.年度 = " & " tb3.年度 and tb1.都道府県番号 = " & " tb3.都道府県番号 and tb1.保険者番号 = " & " tb3.保険者番号"
        ' The master tables are left-joined, so a missing name row gives null names and an hm1_hcd
        ' of null instead of dropping the data row.
        strsql &= " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and " & " hm1.HCD = tb1.保険者番号"
        strsql &= " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' Grouping by every selected column removes duplicate status rows. DIV='K' sits in the
        ' join condition, not in WHERE, so it does not turn the left join into a filter. If
        ' several different status rows still match, the tb1 row appears once for each.
        strsql &= " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' The era lookup compares eight-digit yyyyMMdd strings, which sort in the same order as
        ' the dates, so SDATE <= d <= EDATE selects the era whose range contains the date.
        strsql &= " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strsql &= " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strsql &= " left join GENGO as gm3 on gm3.SDATE <= '" & date_s.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & date_s.ToString("yyyyMMdd") & "'"

        ' Rows are kept for the chosen year and prefecture. gikbn1 is written into the SQL as a
        ' literal, such as "0 = 0", so the database selects the branch. With 0, only insurer
        ' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ qualifies. With 1, every insurer whose 保険者マスタ.SEL is 1 qualifies. The
        ' insurer must also have Y024F = 1 in 基様式選択表 for that year; if the lookup finds no row,
        ' the comparison is null and the row is excluded. The closing tb3 equalities repeat the
        ' join condition.
        strsql &= "  where " & "tb1.年度 = " & " '" & gﾈﾝﾄﾞ & "' " & " " & _
                " and " & "  tb1.都道府県番号 = " & " " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "  " & _
                " and " & "  (" & _
                    "(" & " " & gikbn1.ToString & " = 0 " & "  and " & "  tb1.保険者番号 = " & " " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" & _
                "  or " & " " & _
                    "(" & " " & gikbn1.ToString & " = 1 " & "  and " & "   " & _
                    "(" & "select SEL from 保険者マスタ where " & " TCD = tb1.都道府県番号 " & "  and " & "  HCD = tb1.保険者番号" & ") " & " = 1" & "))" & _
                "   and " & " " & "  " & _
                "(" & "select Y024F from 基様式選択表 where " & " NENDO = " & " '" & gﾈﾝﾄﾞ & "' " & " and " & "  TCD = tb1.都道府県番号 " & "  and " & "  HCD = tb1.保険者番号" & ") " & " = 1" & _
                "   and " & "  tb1.年度 = " & "tb3.年度 " & "  and " & "  tb1.都道府県番号 = " & "tb3.都道府県番号 " & "  and " & "  tb1.保険者番号 = " & "tb3.保険者番号"

        ' Sorting by insurer number fixes the output order when gikbn1 selects several insurers.
        strsql &= " ORDER BY tb1.保険者番号 "
        strsql &= ";"

        ' PrintExec receives the report key and the finished SQL; only a True result changes the
        ' return value.
        Try
            If PrintExec("基024F4印", strsql) Then
                基024F4印_Print = True
            End If
        Catch ex As Exception
            ' Prefixing the report key shows which report failed when the exception surfaces
            ' higher up.
            Throw New Exception("基024F4印" & ex.Message, ex)
        End Try
    End Function
End Class
